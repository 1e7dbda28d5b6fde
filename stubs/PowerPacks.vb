' Stand-in for Microsoft.VisualBasic.PowerPacks, which no package registry serves: the
' ShapeContainer and RectangleShape members the form uses. The container paints its rectangles on
' the form it sits on, so what the form draws itself (the BATTERY and SIGNAL letters) stays visible.
Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D

Namespace Microsoft.VisualBasic.PowerPacks

    ''' <summary>
    ''' Only Transparent and Solid exist in this stub, whereas the PowerPacks FillStyle also has
    ''' hatch patterns; Draw fills only for Solid.
    ''' </summary>
    Public Enum FillStyle
        Transparent
        Solid
    End Enum

    ''' <summary>
    ''' PowerPacks also offers Horizontal and Central gradients; this stub has only Vertical, which
    ''' Draw turns into a LinearGradientBrush.
    ''' </summary>
    Public Enum FillGradientStyle
        None
        Vertical
    End Enum

    Public MustInherit Class Shape
        Friend Container As ShapeContainer

        Public Property Name As String
        Public Property Anchor As AnchorStyles
        Public Property BackColor As Color
        Public Property SelectionColor As Color
        Public Property BorderColor As Color = SystemColors.WindowText

        Friend MustOverride Sub Draw(ByVal g As Graphics)
    End Class

    Public Class RectangleShape
        Inherits Shape

        Private shapeLocation As Point
        Private shapeSize As Size

        Public Property FillColor As Color
        Public Property FillGradientColor As Color
        Public Property FillStyle As FillStyle
        Public Property FillGradientStyle As FillGradientStyle

        Public Property Location As Point
            Get
                Return shapeLocation
            End Get
            Set(ByVal value As Point)
                Repaint()
                shapeLocation = value
                Repaint()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return shapeSize
            End Get
            Set(ByVal value As Size)
                Repaint()
                shapeSize = value
                Repaint()
            End Set
        End Property

        ''' <summary>
        ''' Has the parent repaint the area the rectangle covers, border included.
        ''' </summary>
        Private Sub Repaint()
            Dim bounds As New Rectangle(shapeLocation, shapeSize)
            bounds.Inflate(1, 1)
            If Container IsNot Nothing AndAlso Container.Parent IsNot Nothing Then Container.Parent.Invalidate(bounds)
        End Sub

        Friend Overrides Sub Draw(ByVal g As Graphics)
            Dim bounds As New Rectangle(shapeLocation, shapeSize)
            If FillStyle = FillStyle.Solid AndAlso bounds.Width > 0 AndAlso bounds.Height > 0 Then
                If FillGradientStyle = FillGradientStyle.Vertical Then
                    Using brush As New LinearGradientBrush(bounds, FillColor, FillGradientColor, LinearGradientMode.Vertical)
                        g.FillRectangle(brush, bounds)
                    End Using
                Else
                    Using brush As New SolidBrush(FillColor)
                        g.FillRectangle(brush, bounds)
                    End Using
                End If
            End If
            Using pen As New Pen(BorderColor)
                g.DrawRectangle(pen, bounds)
            End Using
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits Collection(Of Shape)

        Private ReadOnly owner As ShapeContainer

        Friend Sub New(ByVal owner As ShapeContainer)
            Me.owner = owner
        End Sub

        Public Sub AddRange(ByVal shapes() As Shape)
            For Each member In shapes
                Add(member)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Shape)
            item.Container = owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    ''' <summary>
    ''' Holds the shapes and paints them, the first one on top, whenever its parent paints.
    ''' </summary>
    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As ShapeCollection

        ''' <summary>
        ''' The stub container stays hidden and paints through its parent's Paint event, whereas the
        ''' PowerPacks container is a visible control that draws the shapes on its own surface.
        ''' </summary>
        Public Sub New()
            Shapes = New ShapeCollection(Me)
            Visible = False
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If Parent IsNot Nothing Then AddHandler Parent.Paint, AddressOf PaintShapes
        End Sub

        Private Sub PaintShapes(ByVal sender As Object, ByVal e As PaintEventArgs)
            For index = Shapes.Count - 1 To 0 Step -1
                Shapes(index).Draw(e.Graphics)
            Next
        End Sub
    End Class

End Namespace
