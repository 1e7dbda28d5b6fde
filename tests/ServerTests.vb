Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Microsoft.VisualBasic.PowerPacks

''' <summary>
''' SERVER, START and STOP: the status lines a client sends over TCP.
''' </summary>
Public Class ServerTests

    Private ReadOnly form As GARVEVEL_APP = Ui.Form
    ''' <summary>
    ''' netlink.kml in the work folder; the form shows its path in TextBox_net_link.
    ''' </summary>
    Private ReadOnly netlink As String = Path.Combine(Ui.WorkDir, "netlink.kml")

    ''' <summary>
    ''' Returns the bar's whole rectangle, so position as well as size is compared.
    ''' </summary>
    Private Function Bar(ByVal name As String) As Rectangle
        Dim shape = CType(form.Controls("ShapeContainer1"), ShapeContainer).Shapes.OfType(Of RectangleShape)().First(Function(member) member.Name = name)
        Return New Rectangle(shape.Location, shape.Size)
    End Function

    ''' <summary>
    ''' Splits on both CRLF and LF, so either line ending in the KML works.
    ''' </summary>
    Private Function Points() As String()
        Dim kml = File.ReadAllText(netlink)
        Dim start = kml.IndexOf("<coordinates>") + "<coordinates>".Length
        Return kml.Substring(start, kml.IndexOf("</coordinates>") - start).Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(point) point.Trim()).Where(Function(point) point <> "").ToArray()
    End Function

    ''' <summary>
    ''' Sends one line with its CRLF and waits until the form has written it to the box.
    ''' </summary>
    Private Sub Send(ByVal client As TcpClient, ByVal line As String)
        Dim data = Encoding.ASCII.GetBytes(line & vbCrLf)
        client.GetStream().Write(data, 0, data.Length)
        Assert.True(Ui.WaitFor(Function() form.TextBox_INPUT.Text.Contains(line)))
    End Sub

    <Fact>
    Public Sub ServerTakesAClientsStatusLinesUntilItCloses()
        ' A listener on port 0 gets a free port from the system and is stopped at once, so the
        ' form can bind that port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()

        ' Yes empties netlink.kml, so it has no points before START.
        Ui.Answer("Yes")
        Ui.Act(Sub() form.RadioButton_server.Checked = True)
        Assert.Equal({"Empty netlink.kml file?"}, Ui.Messages)
        Assert.Empty(Points())
        Assert.EndsWith("netlink.kml", Ui.Read(Function() form.TextBox_net_link.Text))

        ' START replays the 83 lines of 1.txt, about a second each, before it returns.
        Ui.Act(Sub() form.TextBox_TCP_Port.Text = port.ToString())
        ' BeginInvoke then EndInvoke runs the click on the form's thread and blocks this one until
        ' START returns.
        form.EndInvoke(form.BeginInvoke(New Action(Sub() form.Button_server.PerformClick())))
        Assert.Contains("'Local Port: " & port & vbCrLf & "'WinSock Server open", Ui.Read(Function() form.TextBox_INPUT.Text))
        Dim replayed = Points().Length
        Assert.Equal(79, replayed)

        Using client As New TcpClient("127.0.0.1", port)
            Assert.True(Ui.WaitFor(Function() form.TextBox_INPUT.Text.Contains("'New connection established" & vbCrLf & "'Remote IP: 127.0.0.1")))
            Send(client, "'FIX V,UTC:123519,LAT:4807.0380,N,LONG:01131.0000,E,ALT:545.40,0,0,BAT:4.10,SIQ:-75dBm")
            Assert.True(Ui.WaitFor(Function() Points().Length = replayed + 1))
            ' For BAT:4.10 and SIQ:-75dBm the battery bar is 181 high and the signal bar 222; the
            ' expected tops are 210 - 181 and 584 - 222, so their bottom edges sit at y = 210 and
            ' y = 584.
            Assert.Equal({New Rectangle(583, 210 - 181, 32, 181), New Rectangle(583, 584 - 222, 32, 222)}, Ui.Read(Function() {Bar("RectangleShape10"), Bar("RectangleShape12")}))

            ' A cut-off line and one with a malformed SIQ give no point; only the third line adds
            ' one, hence replayed + 2.
            Send(client, "'FIX V,UTC:123520,LAT:4807.0400")
            Send(client, "'FIX V,UTC:123521,LAT:4807.0420,N,LONG:01131.0020,E,ALT:545.50,0,0,BAT:4.10,SIQ:-7x5dBm")
            Send(client, "'FIX V,UTC:123522,LAT:4807.0440,N,LONG:01131.0040,E,ALT:545.60,0,0,BAT:4.10,SIQ:-75dBm")
            Assert.True(Ui.WaitFor(Function() Points().Length = replayed + 2))
            ' Degrees and minutes become decimal degrees: LAT 4807.0380 is 48 + 7.0380 / 60 =
            ' 48.1173, and LONG 01131.0000 is 11 + 31 / 60 = 11.516666667, written longitude first
            ' with nine decimals and altitude with two.
            Assert.Equal({"11.516666667,48.117300000,545.40", "11.516733333,48.117400000,545.60"}, Points().Skip(replayed))

            ' Two lines that wait while the form is busy: the second is taken while the first
            ' one's bars are redrawn, and each still gives its own point.
            form.BeginInvoke(New Action(Sub() Thread.Sleep(500)))
            For Each line In {"'FIX V,UTC:123523,LAT:4807.0460,N,LONG:01131.0060,E,ALT:545.70,0,0,BAT:4.10,SIQ:-75dBm",
                              "'FIX V,UTC:123524,LAT:4807.0480,N,LONG:01131.0080,E,ALT:545.80,0,0,BAT:4.10,SIQ:-75dBm"}
                ' line.Length + 2 covers the CRLF; the two writes are 100 ms apart while the form
                ' is still sleeping.
                client.GetStream().Write(Encoding.ASCII.GetBytes(line & vbCrLf), 0, line.Length + 2)
                Thread.Sleep(100)
            Next
            Assert.True(Ui.WaitFor(Function() Points().Length = replayed + 4))
            ' OrderBy is used because the order in which the two points are written is not
            ' asserted.
            Assert.Equal({"11.516766667,48.117433333,545.70", "11.516800000,48.117466667,545.80"}, Points().Skip(replayed + 2).OrderBy(Function(point) point))
        End Using
        ' Leaving the Using closes the client, which the form reports.
        Assert.True(Ui.WaitFor(Function() form.TextBox_INPUT.Text.EndsWith("'Remote client closed connection" & vbCrLf)))

        ' A second click on the same button stops the server and empties both bars.
        Ui.Act(Sub() form.Button_server.PerformClick())
        Assert.EndsWith("'WinSock Server closed" & vbCrLf, Ui.Read(Function() form.TextBox_INPUT.Text))
        Assert.Equal({0, 0}, Ui.Read(Function() {Bar("RectangleShape10").Height, Bar("RectangleShape12").Height}))
        Ui.Act(Sub() form.RadioButton1.Checked = True)
    End Sub

End Class
