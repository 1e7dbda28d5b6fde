' Stand-in for the Winsock ActiveX control (AxMSWinsockLib.AxWinsock), which needs COM: a TCP server
' on System.Net.Sockets with the members the form uses. Its events are raised on the thread that
' called Listen, the form's UI thread, and it is invisible at run time as the ActiveX control is.
Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace AxMSWinsockLib

    Public Class DMSWinsockControlEvents_ConnectionRequestEvent
        Public requestID As Integer

        Public Sub New(ByVal requestID As Integer)
            Me.requestID = requestID
        End Sub
    End Class

    ''' <summary>
    ''' The event object has no fields here, unlike the ActiveX control's DataArrival event, which
    ''' reports bytesTotal, the number of bytes waiting.
    ''' </summary>
    Public Class DMSWinsockControlEvents_DataArrivalEvent
    End Class

    Public Class AxWinsock
        Inherits Control
        Implements ISupportInitialize

        ' CtlState values of the control: closed, listening, connected, and closing once the peer
        ' has closed.
        Private Const sckClosed As Short = 0
        Private Const sckListening As Short = 2
        Private Const sckConnected As Short = 7
        Private Const sckClosing As Short = 8

        Public Event ConnectionRequest(ByVal sender As Object, ByVal e As DMSWinsockControlEvents_ConnectionRequestEvent)
        Public Event DataArrival(ByVal sender As Object, ByVal e As DMSWinsockControlEvents_DataArrivalEvent)

        Private listener As TcpListener
        Private client As TcpClient
        Private context As SynchronizationContext
        Private lastRequestID As Integer
        Private ReadOnly requests As New Dictionary(Of Integer, TcpClient)
        Private ReadOnly received As New StringBuilder()

        Public Property OcxState As AxHost.State
        Public Property LocalPort As Integer
        ''' <summary>
        ''' CtlState can be set from outside in this stub, while the ActiveX control's CtlState is
        ''' read-only.
        ''' </summary>
        Public Property CtlState As Short

        Public Sub New()
            Visible = False
        End Sub

        Public ReadOnly Property LocalIP As String
            Get
                For Each address In Dns.GetHostAddresses(Dns.GetHostName())
                    If address.AddressFamily = AddressFamily.InterNetwork Then Return address.ToString()
                Next
                Return IPAddress.Loopback.ToString()
            End Get
        End Property

        Public ReadOnly Property RemoteHostIP As String
            Get
                Return CType(client.Client.RemoteEndPoint, IPEndPoint).Address.ToString()
            End Get
        End Property

        Public Sub Listen()
            context = SynchronizationContext.Current
            listener = New TcpListener(IPAddress.Any, LocalPort)
            listener.Start()
            CtlState = sckListening
            listener.BeginAcceptTcpClient(AddressOf Accepted, listener)
        End Sub

        Private Sub Accepted(ByVal result As IAsyncResult)
            Dim source = CType(result.AsyncState, TcpListener)
            Dim requestID As Integer
            Try
                Dim incoming = source.EndAcceptTcpClient(result)
                SyncLock requests
                    lastRequestID += 1
                    requestID = lastRequestID
                    requests(requestID) = incoming
                End SyncLock
                source.BeginAcceptTcpClient(AddressOf Accepted, source)
            Catch ex As ObjectDisposedException
                Return ' the listener was closed
            Catch ex As SocketException
                Return
            End Try
            context.Post(Sub() RaiseEvent ConnectionRequest(Me, New DMSWinsockControlEvents_ConnectionRequestEvent(requestID)), Nothing)
        End Sub

        Public Sub Accept(ByVal requestID As Integer)
            SyncLock requests
                client = requests(requestID)
                requests.Remove(requestID)
            End SyncLock
            CtlState = sckConnected
            Dim connection = client
            Dim reader As New Thread(Sub() Receive(connection)) With {.IsBackground = True}
            reader.Start()
        End Sub

        Private Sub Receive(ByVal connection As TcpClient)
            Dim buffer(1023) As Byte
            Try
                Dim count = connection.GetStream().Read(buffer, 0, buffer.Length)
                Do While count > 0
                    Dim text = Encoding.ASCII.GetString(buffer, 0, count)
                    context.Post(Sub() Arrived(connection, text), Nothing)
                    count = connection.GetStream().Read(buffer, 0, buffer.Length)
                Loop
            Catch ex As IOException
            Catch ex As ObjectDisposedException
            End Try
            context.Post(Sub() If connection Is client Then CtlState = sckClosing, Nothing)
        End Sub

        Private Sub Arrived(ByVal connection As TcpClient, ByVal text As String)
            If connection IsNot client Then Return
            received.Append(text)
            RaiseEvent DataArrival(Me, New DMSWinsockControlEvents_DataArrivalEvent())
        End Sub

        ''' <summary>
        ''' Hands over everything received since the last call.
        ''' </summary>
        Public Sub GetData(ByRef data As String)
            ' Here GetData takes only the data argument and always hands over all buffered text,
            ' whereas the ActiveX control's GetData also accepts an optional type and maximum
            ' length.
            data = received.ToString()
            received.Clear()
        End Sub

        Public Sub Close()
            If listener IsNot Nothing Then listener.Stop()
            If client IsNot Nothing Then client.Close()
            listener = Nothing
            client = Nothing
            CtlState = sckClosed
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit do nothing in this stub, so an OcxState set by the designer is
        ''' stored but never applied.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
