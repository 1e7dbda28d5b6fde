''' <summary>
''' Joins the form to the USB HID library. The library's notices reach the form the way window
''' messages do: posted to its UI thread, never run inside the call that caused them.
''' </summary>
Public Module HIDDLLInterface

    ''' <summary>
    ''' The form that receives every notice; ConnectToHID must set it before the library delivers
    ''' any notice, since OnNotice reaches the form only through this field.
    ''' </summary>
    Private HostForm As GARVEVEL_APP

    Public Sub ConnectToHID(ByVal form As GARVEVEL_APP)
        HostForm = form
        UsbHid.hidConnect(AddressOf OnNotice)
    End Sub

    Public Sub DisconnectFromHID()
        UsbHid.hidDisconnect()
    End Sub

    ''' <summary>
    ''' Each notice becomes a BeginInvoke on the form, so OnNotice returns at once and the matching
    ''' handler runs later on the UI thread; Plugged, Unplugged and Read pass pHandle along, Changed
    ''' passes nothing, and any other notice is dropped.
    ''' </summary>
    Private Sub OnNotice(ByVal notice As UsbHid.Notice, ByVal pHandle As Integer)
        Select Case notice
            Case UsbHid.Notice.Plugged
                ' BeginInvoke needs the form's window handle to exist already, and it queues the
                ' call behind any messages the UI thread has still to process.
                HostForm.BeginInvoke(New Action(Of Integer)(AddressOf HostForm.OnPlugged), pHandle)
            Case UsbHid.Notice.Unplugged
                HostForm.BeginInvoke(New Action(Of Integer)(AddressOf HostForm.OnUnplugged), pHandle)
            Case UsbHid.Notice.Changed
                HostForm.BeginInvoke(New Action(AddressOf HostForm.OnChanged))
            Case UsbHid.Notice.Read
                HostForm.BeginInvoke(New Action(Of Integer)(AddressOf HostForm.OnRead), pHandle)
        End Select
    End Sub

    Public Function hidGetHandle(ByVal VendorID As Integer, ByVal ProductID As Integer) As Integer
        Return UsbHid.hidGetHandle(VendorID, ProductID)
    End Function

    Public Function hidGetVendorID(ByVal pHandle As Integer) As Integer
        Return UsbHid.hidGetVendorID(pHandle)
    End Function

    Public Function hidGetProductID(ByVal pHandle As Integer) As Integer
        Return UsbHid.hidGetProductID(pHandle)
    End Function

    Public Sub hidSetReadNotify(ByVal pHandle As Integer, ByVal pValue As Boolean)
        UsbHid.hidSetReadNotify(pHandle, pValue)
    End Sub

    Public Function hidRead(ByVal pHandle As Integer, ByRef pData As Byte) As Boolean
        Return UsbHid.hidRead(pHandle, pData)
    End Function

    Public Function hidWriteEx(ByVal VendorID As Integer, ByVal ProductID As Integer, ByRef pData As Byte) As Boolean
        Return UsbHid.hidWriteEx(VendorID, ProductID, pData)
    End Function

End Module
