' Resizes a bar shape so its bottom edge stays fixed while its height changes, then redraws the
' signal text; disposal frees designer components.
Partial Public Class GARVEVEL_APP
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private WithEvents RectangleShape12 As Microsoft.VisualBasic.PowerPacks.RectangleShape

    Public Sub ResizeSignal(ByVal tempheight As Integer)
        ' Top is 584 minus the height, so height 100 puts the top at 484.
        Dim temp_position As Point = New Point(RectangleShape12.Location.X, 584 - tempheight)
        Dim temp_size As Size = New Size(RectangleShape12.Size.Width, tempheight)
        RectangleShape12.Location = temp_position
        RectangleShape12.Size = temp_size
        ' Handles pending window messages so the resized shape can repaint before the text redraw.
        Application.DoEvents()

        RedrawTextSignal()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
