' Stand-in for the USB HID library, a native DLL on the machines the tool was made for, which can't
' be had here. The tracking unit (TrackingUnit.vb) is attached to it from hidConnect on. Reports
' are 65 bytes, handed over by their first byte as the native library takes them.
Imports System.Runtime.CompilerServices
Imports System.Text

Public NotInheritable Class UsbHid

    Public Enum Notice
        Plugged
        Unplugged
        Changed
        Read
    End Enum

    Private Const ReportSize As Integer = 65
    Private Const UnitHandle As Integer = 1

    Private Shared notify As Action(Of Notice, Integer)
    Private Shared readNotify As Boolean
    Private Shared unit As TrackingUnit
    Private Shared ReadOnly reports As New Queue(Of Byte())()

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Connects and reports the unit as plugged, then the device list as changed.
    ''' </summary>
    Public Shared Sub hidConnect(ByVal callback As Action(Of Notice, Integer))
        notify = callback
        unit = New TrackingUnit()
        reports.Clear()
        notify(Notice.Plugged, UnitHandle)
        notify(Notice.Changed, UnitHandle)
    End Sub

    Public Shared Sub hidDisconnect()
        notify = Nothing
        readNotify = False
    End Sub

    Public Shared Function hidGetHandle(ByVal vendorID As Integer, ByVal productID As Integer) As Integer
        If notify IsNot Nothing AndAlso vendorID = TrackingUnit.VendorID AndAlso productID = TrackingUnit.ProductID Then Return UnitHandle
        Return 0
    End Function

    Public Shared Function hidGetVendorID(ByVal handle As Integer) As Integer
        Return If(handle = UnitHandle, TrackingUnit.VendorID, 0)
    End Function

    Public Shared Function hidGetProductID(ByVal handle As Integer) As Integer
        Return If(handle = UnitHandle, TrackingUnit.ProductID, 0)
    End Function

    Public Shared Sub hidSetReadNotify(ByVal handle As Integer, ByVal value As Boolean)
        If handle = UnitHandle Then readNotify = value
    End Sub

    ''' <summary>
    ''' Copies the oldest report the unit sent into the 65 bytes that start at buffer.
    ''' </summary>
    Public Shared Function hidRead(ByVal handle As Integer, ByRef buffer As Byte) As Boolean
        If handle <> UnitHandle OrElse reports.Count = 0 Then Return False
        Dim report = reports.Dequeue()
        Unsafe.CopyBlock(buffer, report(0), ReportSize)
        Return True
    End Function

    ''' <summary>
    ''' Hands the 65 bytes that start at buffer to the unit and queues its answer, text from byte 1
    ''' on; text longer than 64 characters goes in pieces, each but the last starting with "@".
    ''' </summary>
    Public Shared Function hidWriteEx(ByVal vendorID As Integer, ByVal productID As Integer, ByRef buffer As Byte) As Boolean
        If hidGetHandle(vendorID, productID) = 0 Then Return False
        Dim report(ReportSize - 1) As Byte
        Unsafe.CopyBlock(report(0), buffer, ReportSize)
        Dim answer = unit.Answer(report(1))
        Do While answer.Length > ReportSize - 1
            Send("@" & answer.Substring(0, ReportSize - 2))
            answer = answer.Substring(ReportSize - 2)
        Loop
        Send(answer)
        Return True
    End Function

    Private Shared Sub Send(ByVal text As String)
        Dim report(ReportSize - 1) As Byte
        Encoding.ASCII.GetBytes(text, 0, text.Length, report, 1)
        reports.Enqueue(report)
        If readNotify Then notify(Notice.Read, UnitHandle)
    End Sub

End Class
