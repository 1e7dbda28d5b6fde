Partial Public Class GARVEVEL_APP
    Inherits System.Windows.Forms.Form

    Private WithEvents RectangleShape10 As Microsoft.VisualBasic.PowerPacks.RectangleShape

    Private Sub Button_server_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_server.Click
        If Button_server.Text = "START" Then
            ' The port text must be a whole number, or the server does not start.
            If Not Integer.TryParse(TextBox_TCP_Port.Text, Nothing) Then
                MsgBox("ENTER TCP PORT", vbExclamation + vbOKOnly, "MESSAGE")
                Exit Sub
            End If

            ' Listen needs the control closed, so any earlier listen or connection is dropped
            ' first.
            Winsock1.Close()            ' make sure the current connection is closed
            temp_string = Winsock1.LocalIP
            TextBox_INPUT.AppendText("'Local IP: " & temp_string & vbNewLine)
            Winsock1.LocalPort = CType(TextBox_TCP_Port.Text, Integer)
            TextBox_INPUT.AppendText("'Local Port: " & TextBox_TCP_Port.Text & vbNewLine)
            Winsock1.Listen()       ' Set it in Listen mode

            TextBox_INPUT.AppendText("'WinSock Server open" & vbNewLine)
            ' Change the text on the button to "STOP"
            Button_server.Text = "STOP"

            ResizeBattery(0)        ' Ask GARVEVEL to resize the Battery bar to 0%
            ResizeSignal(0)         ' Ask GARVEVEL to resize the Signal bar to 0%

            '===================================================================================
            ' Here we read the information from a file
            '===================================================================================

            ' GET THE NUMBER OF LINES
            lineCount = System.IO.File.ReadAllLines(System.IO.Directory.GetCurrentDirectory() & "\1.txt").Length

            ' OPEN THE FILE TO START THE READING
            Dim objReader As New System.IO.StreamReader(System.IO.Directory.GetCurrentDirectory() & "\1.txt")

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'READ THE FILE LINE BY LINE, WRITE THE LINE AT THE RECEIVED TEXT BOX
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            data = "''''"
            ' Pauses about 6 s (601 × 10 ms) before the file is read.
            sleep(600)
            ' Processes exactly the first 83 lines, about 1 s apart, since sleep(100) is 101 × 10
            ' ms. DoEvents lets TCP data and a STOP click be handled mid-loop, and those handlers
            ' share data with this loop. Each line is split into an array of its own, as the
            ' redraws pump messages mid-line; GPGGA_to_GPRMC is handed that array.
            For j As Integer = 0 To 82
                Application.DoEvents()                      ' wait

                ' Trim removes only spaces, so the added CrLf survives and ends the line in the
                ' text box.
                data = objReader.ReadLine() & VbCrLf
                data = Trim(data)
                TextBox_INPUT.AppendText(data)
                Dim parse_GPS As String() = data.Split(GPS_parse_separator, StringSplitOptions.None)
                ' VERIFY IF BATTERY OR SIGNAL STRENGTH SHOULD BE UPDATED AND IF THE GPRMC STRING SHOULD BE CREATED
                If (parse_GPS(0) = "'NO FIX") Or (parse_GPS(0) = "'FIX NV") Then
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("'", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("SIQ:", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("=", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace(">", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("<", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("-", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("dBm", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("N/A", "113")
                    ' After the strip above, a field such as SIQ:-75dBm leaves 75, so the bar
                    ' height is 5.85 × (113 − 75) = 222.3, stored as 222. "N/A" becomes 113 and
                    ' gives 0, and values of 50 or less hit the 363 cap.
                    temp = 5.85 * (113 - Int16.Parse(parse_GPS(10)))
                    If temp > 363 Then temp = 363
                    If temp < 0 Then temp = 0

                    ' Assigning the Double to an Integer rounds to the nearest whole number, with
                    ' halves going to the even neighbour.
                    temp_uint = temp
                    ResizeSignal(temp_uint)            ' Ask GARVEVEL to resize the Signal bar 
                    RedrawTextSignal()

                    parse_GPS(9) = parse_GPS(9).Trim.Replace("'", "")
                    parse_GPS(9) = parse_GPS(9).Trim.Replace("BAT:", "")
                    ' Battery height is 113 × (volts − 2.5), so 4.1 V gives 180.8, stored as 181.
                    ' 2.5 V or less shows an empty bar, and about 4.31 V or more shows the full
                    ' 205.
                    temp = 113 * (Double.Parse(parse_GPS(9)) - 2.5)
                    If temp > 205 Then temp = 205
                    If temp < 0 Then temp = 0
                    temp_uint = temp
                    ResizeBattery(temp_uint)            ' Ask GARVEVEL to resize the Battery bar 
                    RedrawTextBattery()
                End If

                If parse_GPS(0) = "'FIX V" Then
                    ' This strips the UTC:, LAT: and LONG: prefixes from fields 1, 2 and 4 in
                    ' place, so the replacements below find them already gone.
                    Me.parse_GPS = parse_GPS
                    GPGGA_to_GPRMC()
                    If CheckBox_COM.Checked Then
                        If SerialPort1.IsOpen Then
                            ' The sentence ends with a carriage return only.
                            SerialPort1.Write(GPRMC & Chr(13))
                            TextBox_INPUT.AppendText(GPRMC & vbNewLine)
                        End If
                    End If

                    parse_GPS(10) = parse_GPS(10).Trim.Replace("'", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("SIQ:", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("=", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace(">", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("<", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("-", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("dBm", "")
                    parse_GPS(10) = parse_GPS(10).Trim.Replace("N/A", "113")
                    temp = 5.85 * (113 - Int16.Parse(parse_GPS(10)))
                    If temp > 363 Then temp = 363
                    If temp < 0 Then temp = 0

                    temp_uint = temp
                    ResizeSignal(temp_uint)            ' Ask GARVEVEL to resize the Signal bar 
                    RedrawTextSignal()

                    parse_GPS(9) = parse_GPS(9).Trim.Replace("'", "")
                    parse_GPS(9) = parse_GPS(9).Trim.Replace("BAT:", "")
                    temp_uint = 10 * Double.Parse(parse_GPS(9))
                    temp = 113 * (Double.Parse(parse_GPS(9)) - 2.5)
                    If temp > 205 Then temp = 205
                    If temp < 0 Then temp = 0
                    temp_uint = temp
                    ResizeBattery(temp_uint)            ' Ask GARVEVEL to resize the Battery bar 
                    RedrawTextBattery()

                    parse_GPS(2) = parse_GPS(2).Trim.Replace("LAT:", "")
                    parse_GPS(4) = parse_GPS(4).Trim.Replace("LONG:", "")
                    parse_GPS(6) = parse_GPS(6).Trim.Replace("ALT:", "")

                    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
                    ' This code guarantees that either if the GPS signal is lost and then returns,
                    ' then the GPS coordinates are sent to the KML file again. Also, before sending
                    ' the coordinates to the KML file, it verifies if latitude, longitude and altitude
                    ' are different than zero.
                    '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

                    lat_degrees_string = Mid(parse_GPS(2), 1, 2)
                    lat_minutes_string = Mid(parse_GPS(2), 3, 7)
                    lon_degrees_string = Mid(parse_GPS(4), 1, 3)
                    lon_minutes_string = Mid(parse_GPS(4), 4, 7)
                    ' On the all-zero value the latitude from the previous fix is kept, since
                    ' latitude is a class field.
                    If parse_GPS(2) <> "" And parse_GPS(2) <> "0000.0000" Then
                        lat_degrees_string = Mid(parse_GPS(2), 1, 2)
                        lat_minutes_string = Mid(parse_GPS(2), 3, 7)

                        lat1 = Double.Parse(lat_degrees_string)
                        lat2 = Double.Parse(lat_minutes_string)
                        ' The field is ddmm.mmmm, so "4807.0380" gives 48 + 7.038 / 60 = 48.1173
                        ' degrees.
                        latitude = lat1 + lat2 / 60

                        ' Any hemisphere letter other than "N", an empty one included, makes the
                        ' latitude negative.
                        If parse_GPS(3) = "N" Then
                            latitude = latitude
                        Else
                            latitude = -latitude
                        End If
                    End If

                    If parse_GPS(4) <> "" And parse_GPS(4) <> "00000.0000" Then
                        lon_degrees_string = Mid(parse_GPS(4), 1, 3)
                        lon_minutes_string = Mid(parse_GPS(4), 4, 7)

                        lon1 = Double.Parse(lon_degrees_string)
                        lon2 = Double.Parse(lon_minutes_string)
                        ' Longitude has three degree digits, so "01131.0000" gives 11 + 31 / 60 =
                        ' 11.516667 degrees.
                        longitude = lon1 + lon2 / 60

                        ' Any letter other than "E", an empty one included, makes the longitude
                        ' negative.
                        If parse_GPS(5) = "E" Then
                            longitude = longitude
                        Else
                            longitude = -longitude
                        End If
                    End If

                    ' When this parse is skipped, altitude keeps its previous value in the same
                    ' way.
                    If (parse_GPS(6) <> "") And (parse_GPS(6) <> "00.00") And (parse_GPS(4) <> "00000.0000") And (parse_GPS(2) <> "0000.0000") Then altitude = Double.Parse(parse_GPS(6))

                    ' Only if the altitude is different than zero
                    If (parse_GPS(6) <> "00.00") And (parse_GPS(4) <> "00000.0000") And (parse_GPS(2) <> "0000.0000") Then
                        ' A point is written only when altitude is not "00.00" and neither
                        ' coordinate is the all-zero value. KML wants longitude, latitude,
                        ' altitude in that order, and the invariant culture keeps a dot as the
                        ' decimal separator.
                        SaveString1 = "          " & longitude.ToString("0.000000000", System.Globalization.CultureInfo.InvariantCulture) & ","
                        SaveString1 = SaveString1 + latitude.ToString("0.000000000", System.Globalization.CultureInfo.InvariantCulture) & ","
                        SaveString1 = SaveString1 + altitude.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture) & vbNewLine
                        SaveString1 = SaveString1 & "        </coordinates>"

                        ' The whole file is read and rewritten for each point. The new point lands
                        ' only if the file holds the closing tag with exactly eight leading
                        ' spaces, and every such tag gets it.
                        temp_string = System.IO.File.ReadAllText(System.IO.Directory.GetCurrentDirectory() & "\netlink.kml")

                        ' insert the new coordinates before the closing coordinates tag
                        temp_string = temp_string.Replace("        </coordinates>", SaveString1)
                        ' WRITE THE KML FILE
                        Try
                            ' False overwrites the file. WriteLine adds one more line break at the
                            ' end on each rewrite.
                            sw = My.Computer.FileSystem.OpenTextFileWriter(System.IO.Directory.GetCurrentDirectory() & "\netlink.kml", False)
                            sw.WriteLine(temp_string)
                            sw.Close()
                        Catch ex As Exception
                            MsgBox("THE netlink.kml FILE CAN NOT BE OPENED." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "MESSAGE")
                        End Try
                    End If
                End If
                sleep(100)
            Next j
            objReader.Close()
        Else
            ' Button_server is set to STOP
            Timer3.Stop()           ' Disconnect TCP/IP
            Winsock1.Close()        ' Close the WinSock Server
            tcp_connected = 0
            TextBox_INPUT.AppendText("'WinSock Server closed" & vbNewLine)
            Button_server.Text = "START"
            ResizeBattery(0)        ' Resize the Battery bar to 0%
            ResizeSignal(0)         ' Resize the Signal bar to 0%
        End If
    End Sub

    Private Sub Winsock1_ConnectionRequest(ByVal sender As Object, ByVal e As AxMSWinsockLib.DMSWinsockControlEvents_ConnectionRequestEvent) Handles Winsock1.ConnectionRequest
        ' Closing the listening socket and accepting on the same control leaves one client
        ' connected and no listener until the server is started again.
        Winsock1.Close()
        Winsock1.Accept(e.requestID) ' Creates a connection when a client tries to connect to the server

        'Show some information on the GPS_data_INPUT, as browsing times, time of connections, etc
        TextBox_INPUT.AppendText("'New connection established" & vbNewLine)

        'Wrte on the screen the IP address of the client
        temp_string = Winsock1.RemoteHostIP
        TextBox_INPUT.AppendText("'Remote IP: " & temp_string & vbNewLine)

        tcp_connected = 1
        ' Timer3 polls for the client disconnecting.
        Timer3.Start()
    End Sub

    Private Sub Winsock1_DataArrival(ByVal sender As System.Object, ByVal e As AxMSWinsockLib.DMSWinsockControlEvents_DataArrivalEvent) Handles Winsock1.DataArrival

        'PROCESS DATA ARRIVING FROM TCP/IP

        data = ""
        ' TCP keeps no message boundaries, so each arrival is parsed as one status line, even if
        ' it holds part of a line or several lines.
        Winsock1.GetData(data)                              ' Read the string that arrived 

        ' OK, Now we process the TCP_IP INPUT
        data = Trim(data)
        TextBox_INPUT.AppendText(data)
        ' The line's own array: the redraws below pump messages, and a line arriving meanwhile
        ' must not change this one's fields. GPGGA_to_GPRMC is handed this array.
        Dim parse_GPS As String() = data.Split(GPS_parse_separator, StringSplitOptions.None)
        ' A status line carries at least 11 fields; shorter lines are not processed
        If parse_GPS.Length < 11 Then Exit Sub
        Try
        If (parse_GPS(0) = "'NO FIX") Or (parse_GPS(0) = "'FIX NV") Then
            parse_GPS(10) = parse_GPS(10).Trim.Replace("'", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("SIQ:", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("=", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace(">", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("<", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("-", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("dBm", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("N/A", "113")
            temp = 5.85 * (113 - Int16.Parse(parse_GPS(10)))
            If temp > 363 Then temp = 363
            If temp < 0 Then temp = 0

            temp_uint = temp
            ResizeSignal(temp_uint)            ' Ask GARVEVEL to resize the Signal bar 
            RedrawTextSignal()

            parse_GPS(9) = parse_GPS(9).Trim.Replace("'", "")
            parse_GPS(9) = parse_GPS(9).Trim.Replace("BAT:", "")
            temp = 113 * (Double.Parse(parse_GPS(9)) - 2.5)
            If temp > 205 Then temp = 205
            If temp < 0 Then temp = 0
            temp_uint = temp
            ResizeBattery(temp_uint)            ' Ask GARVEVEL to resize the Battery bar 
            RedrawTextBattery()
        End If

        If parse_GPS(0) = "'FIX V" Then
            Me.parse_GPS = parse_GPS
            GPGGA_to_GPRMC()
            If CheckBox_COM.Checked Then
                If SerialPort1.IsOpen Then
                    SerialPort1.Write(GPRMC & Chr(13))
                    TextBox_INPUT.AppendText(GPRMC & vbNewLine)
                End If
            End If

            'Parsing for signal strength
            parse_GPS(10) = parse_GPS(10).Trim.Replace("'", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("SIQ:", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("=", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace(">", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("<", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("-", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("dBm", "")
            parse_GPS(10) = parse_GPS(10).Trim.Replace("N/A", "113")

            temp = 5.85 * (113 - Int16.Parse(parse_GPS(10)))
            If temp > 363 Then temp = 363
            If temp < 0 Then temp = 0

            temp_uint = temp
            ResizeSignal(temp_uint)            ' Ask GARVEVEL to resize the Signal bar 
            RedrawTextSignal()

            'Parsing for battery voltage
            parse_GPS(9) = parse_GPS(9).Trim.Replace("'", "")
            parse_GPS(9) = parse_GPS(9).Trim.Replace("BAT:", "")
            temp_uint = 10 * Double.Parse(parse_GPS(9))
            temp = 113 * (Double.Parse(parse_GPS(9)) - 2.5)
            If temp > 205 Then temp = 205
            If temp < 0 Then temp = 0
            temp_uint = temp
            ResizeBattery(temp_uint)            ' Ask GARVEVEL to resize the Battery bar 
            RedrawTextBattery()

            parse_GPS(2) = parse_GPS(2).Trim.Replace("LAT:", "")
            parse_GPS(4) = parse_GPS(4).Trim.Replace("LONG:", "")
            parse_GPS(6) = parse_GPS(6).Trim.Replace("ALT:", "")

            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            ' This code guarantees that either if the GPS signal is lost and then returns,
            ' then the GPS coordinates are sent to the KML file again. Also, before sending
            ' the coordinates to the KML file, it verifies if latitude, longitude and altitude
            ' are different than zero.
            '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~

            lat_degrees_string = Mid(parse_GPS(2), 1, 2)
            lat_minutes_string = Mid(parse_GPS(2), 3, 7)
            lon_degrees_string = Mid(parse_GPS(4), 1, 3)
            lon_minutes_string = Mid(parse_GPS(4), 4, 7)
            If parse_GPS(2) <> "" And parse_GPS(2) <> "0000.0000" Then
                lat_degrees_string = Mid(parse_GPS(2), 1, 2)
                lat_minutes_string = Mid(parse_GPS(2), 3, 7)

                lat1 = Double.Parse(lat_degrees_string)
                lat2 = Double.Parse(lat_minutes_string)
                latitude = lat1 + lat2 / 60

                If parse_GPS(3) = "N" Then
                    latitude = latitude
                Else
                    latitude = -latitude
                End If
            End If

            If parse_GPS(4) <> "" And parse_GPS(4) <> "00000.0000" Then
                lon_degrees_string = Mid(parse_GPS(4), 1, 3)
                lon_minutes_string = Mid(parse_GPS(4), 4, 7)

                lon1 = Double.Parse(lon_degrees_string)
                lon2 = Double.Parse(lon_minutes_string)
                longitude = lon1 + lon2 / 60

                If parse_GPS(5) = "E" Then
                    longitude = longitude
                Else
                    longitude = -longitude
                End If
            End If

            If (parse_GPS(6) <> "") And (parse_GPS(6) <> "00.00") And (parse_GPS(4) <> "00000.0000") And (parse_GPS(2) <> "0000.0000") Then altitude = Double.Parse(parse_GPS(6))

            ' Only if the altitude is different than zero
            If (parse_GPS(6) <> "00.00") And (parse_GPS(4) <> "00000.0000") And (parse_GPS(2) <> "0000.0000") Then
                SaveString1 = "          " & longitude.ToString("0.000000000", System.Globalization.CultureInfo.InvariantCulture) & ","
                SaveString1 = SaveString1 + latitude.ToString("0.000000000", System.Globalization.CultureInfo.InvariantCulture) & ","
                SaveString1 = SaveString1 + altitude.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture) & vbNewLine
                SaveString1 = SaveString1 & "        </coordinates>"

                temp_string = System.IO.File.ReadAllText(System.IO.Directory.GetCurrentDirectory() & "\netlink.kml")

                ' insert the new coordinates before the closing coordinates tag
                temp_string = temp_string.Replace("        </coordinates>", SaveString1)
                ' WRITE THE KML FILE
                Try
                    sw = My.Computer.FileSystem.OpenTextFileWriter(System.IO.Directory.GetCurrentDirectory() & "\netlink.kml", False)
                    sw.WriteLine(temp_string)
                    sw.Close()
                Catch ex As Exception
                    MsgBox("THE netlink.kml FILE CAN NOT BE OPENED." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "MESSAGE")
                End Try
            End If
        End If
        Catch ex As FormatException
            ' a status line with malformed numeric fields is skipped
        Catch ex As OverflowException
            ' a status line with out-of-range numeric fields is skipped
        End Try
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick

        ' verifying if some WinSock client has been disconnected

        If (Winsock1.CtlState = 8) And (tcp_connected = 1) Then
            TextBox_INPUT.AppendText("'Remote client closed connection" & vbNewLine)
            Timer3.Stop()
            tcp_connected = 0
        End If

    End Sub

    Private Sub CheckBox_COM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_COM.CheckedChanged
        If CheckBox_COM.Checked Then
            If ComboBox_COM.SelectedItem Is Nothing Then
                If MsgBox("Select COM Port", MsgBoxStyle.Exclamation, "MESSAGE") = MsgBoxResult.Ok Then
                    ' Setting Checked to False raises this handler again. That call takes the Else
                    ' branch, closes the port if open and logs "Serial Port closed". An
                    ' Exclamation box offers only OK, so this always runs.
                    CheckBox_COM.Checked = False
                    Exit Sub
                End If
            End If
            If ComboBox_Baud.SelectedItem Is Nothing Then
                If MsgBox("Select Baud Rate", MsgBoxStyle.Exclamation, "MESSAGE") = MsgBoxResult.Ok Then
                    CheckBox_COM.Checked = False
                    Exit Sub
                End If
            End If

            'Set Serial Port before opening
            SerialPort1.PortName = ComboBox_COM.SelectedItem
            SerialPort1.BaudRate = CType(ComboBox_Baud.SelectedItem, Integer)
            SerialPort1.ReadTimeout = 2000

            'Try to open Serial Port; a port in use or gone leaves it closed
            Try
                If SerialPort1.IsOpen = False Then SerialPort1.Open()
            Catch ex As System.IO.IOException
            Catch ex As UnauthorizedAccessException
            End Try

            If SerialPort1.IsOpen = True Then
                TextBox_INPUT.AppendText("'" & SerialPort1.PortName & vbNewLine)
                TextBox_INPUT.AppendText("'" & SerialPort1.BaudRate & vbNewLine)
                TextBox_INPUT.AppendText("'Serial Port open" & vbNewLine)
            Else
                TextBox_INPUT.AppendText("'Can't open Serial Port" & vbNewLine)
            End If
        Else
            If SerialPort1.IsOpen Then SerialPort1.Close()
            TextBox_INPUT.AppendText("'Serial Port closed" & vbNewLine)
        End If
    End Sub

    Private Sub GARVEVEL_APP_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If SerialPort1.IsOpen Then SerialPort1.Close()
        'Turn GARVEVEL ORANGE LED ON: 
        BufferOut(0) = 0                                            'Byte 0 is always 0
        BufferOut(1) = &H1F                                         'Command to turn ON lights (Option 2: (&H3C for OFF))
        HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        ' About 1 s (101 × 10 ms) passes between the write and the disconnect.
        sleep(100)
        'Disconnect from GARVEVEL
        HIDDLLInterface.DisconnectFromHID()
        sw.Close()
    End Sub

    ''' <summary>
    ''' Builds an NMEA RMC sentence from the status fields in parse_GPS, changing fields 1, 2 and 4
    ''' in place.
    ''' </summary>
    Public Sub GPGGA_to_GPRMC()
        parse_GPS(1) = parse_GPS(1).Trim.Replace("UTC:", "")
        parse_GPS(2) = parse_GPS(2).Trim.Replace("LAT:", "")
        parse_GPS(4) = parse_GPS(4).Trim.Replace("LONG:", "")
        'FRAME: 
        'GPRMC,184806.000,A,????.????,?,?????.????,?,000.0,000.0,DDMMYY,001.0,W*CS       
        If parse_GPS(0) = "'FIX V" Then
            GPRMC = "GPRMC,"
            GPRMC = GPRMC + parse_GPS(1) + ","

            GPRMC = GPRMC + "A,"
            GPRMC = GPRMC + parse_GPS(2) + ","
            GPRMC = GPRMC + parse_GPS(3) + ","
            GPRMC = GPRMC + parse_GPS(4) + ","
            GPRMC = GPRMC + parse_GPS(5) + ","
            ' Speed, course, date and variation are fixed values, not taken from the device.
            GPRMC = GPRMC + "1,1,010101,1,W"
        Else
            GPRMC = "GPRMC,,,,,,,,,,,"
        End If

        'Calculate the Checksum:
        checksum = 0
        For Each c As Char In GPRMC          ' Need to loop through every character   
            ' The checksum is the XOR of every character between "$" and "*", which are added
            ' afterward. For example, "AB" gives &H41 Xor &H42 = 3, written "03". Convert.ToByte
            ' throws on a character above 255.
            checksum = checksum Xor Convert.ToByte(c)  ' XOR it with the previous
        Next c

        ' Convert the checksum value to 2 Digit Hexadecimal    
        strChecksum = checksum.ToString("X2")

        GPRMC = "$" & GPRMC & "*" & strChecksum
    End Sub

    ''' <summary>
    ''' Waits about (time + 1) × 10 ms while pumping messages, so other handlers can run meanwhile.
    ''' The counter i is a class field shared with any sleep running in such a handler.
    ''' </summary>
    Public Sub sleep(ByVal time As Integer)
        For i = 0 To time
            My.Application.DoEvents()
            System.Threading.Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>
    ''' Returns only after DataReceived is set to True elsewhere, and clears it for the next
    ''' command.
    ''' </summary>
    Public Sub WaitForData()
        Do Until (DataReceived = True)
            Windows.Forms.Application.DoEvents()            ' to avoid program to be done when no data received
            sleep(1)
        Loop                                                ' wait until all data is received
        DataReceived = False                                ' reset variable datareceive until new command is sent
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' reset battery and signal bars
        ResizeBattery(0)            ' Ask GARVEVEL to resize the Battery bar to 0%
        ResizeSignal(0)             ' Ask GARVEVEL to resize the Signal bar to 0%
    End Sub

    ''' <summary>
    ''' Draws BATTERY one letter per row at x = 591, 20 px apart starting at y = 39.
    ''' </summary>
    Public Sub RedrawTextBattery()
        Dim gfx As Graphics = CreateGraphics()
        Dim char1 As String = "B"
        Dim char2 As String = "A"
        Dim char3 As String = "T"
        Dim char4 As String = "T"
        Dim char5 As String = "E"
        Dim char6 As String = "R"
        Dim char7 As String = "Y"
        Dim format1 As New StringFormat()
        Dim drawfont1 As New Font("Courier New", 14, FontStyle.Bold)
        Dim drawBrush1 As New SolidBrush(Color.DarkGray)
        Dim startoffset As Integer = 39
        Dim startwidth As Integer = 591

        Dim drawPoint1 As New Point(startwidth, startoffset + 0)
        Dim drawPoint2 As New Point(startwidth, startoffset + 20)
        Dim drawPoint3 As New Point(startwidth, startoffset + 40)
        Dim drawPoint4 As New Point(startwidth, startoffset + 60)
        Dim drawPoint5 As New Point(startwidth, startoffset + 80)
        Dim drawPoint6 As New Point(startwidth, startoffset + 100)
        Dim drawPoint7 As New Point(startwidth, startoffset + 120)

        gfx.DrawString(char1, drawfont1, drawBrush1, drawPoint1, format1)
        gfx.DrawString(char2, drawfont1, drawBrush1, drawPoint2, format1)
        gfx.DrawString(char3, drawfont1, drawBrush1, drawPoint3, format1)
        gfx.DrawString(char4, drawfont1, drawBrush1, drawPoint4, format1)
        gfx.DrawString(char5, drawfont1, drawBrush1, drawPoint5, format1)
        gfx.DrawString(char6, drawfont1, drawBrush1, drawPoint6, format1)
        gfx.DrawString(char7, drawfont1, drawBrush1, drawPoint7, format1)
        gfx.Dispose()
        drawfont1.Dispose()
        drawBrush1.Dispose()
        format1.Dispose()
        Application.DoEvents()            ' Allow window to refresh
    End Sub

    Public Sub RedrawTextSignal()
        Dim gfx As Graphics = CreateGraphics()
        Dim char1 As String = "S"
        Dim char2 As String = "I"
        Dim char3 As String = "G"
        Dim char4 As String = "N"
        Dim char5 As String = "A"
        Dim char6 As String = "L"
        Dim char7 As String = "S"
        Dim char8 As String = "T"
        Dim char9 As String = "R"
        Dim char10 As String = "E"
        Dim char11 As String = "N"
        Dim char12 As String = "G"
        Dim char13 As String = "T"
        Dim char14 As String = "H"
        Dim format1 As New StringFormat()
        Dim drawfont1 As New Font("Courier New", 14, FontStyle.Bold)
        Dim drawBrush1 As New SolidBrush(Color.DarkGray)
        Dim startoffset As Integer = 253
        Dim startwidth As Integer = 591
        Dim drawPoint1 As New Point(startwidth, startoffset + 0)
        Dim drawPoint2 As New Point(startwidth, startoffset + 20)
        Dim drawPoint3 As New Point(startwidth, startoffset + 40)
        Dim drawPoint4 As New Point(startwidth, startoffset + 60)
        Dim drawPoint5 As New Point(startwidth, startoffset + 80)
        Dim drawPoint6 As New Point(startwidth, startoffset + 100)
        ' A 40 px step here leaves an empty row between SIGNAL and STRENGTH.
        Dim drawPoint7 As New Point(startwidth, startoffset + 140)
        Dim drawPoint8 As New Point(startwidth, startoffset + 160)
        Dim drawPoint9 As New Point(startwidth, startoffset + 180)
        Dim drawPoint10 As New Point(startwidth, startoffset + 200)
        Dim drawPoint11 As New Point(startwidth, startoffset + 220)
        Dim drawPoint12 As New Point(startwidth, startoffset + 240)
        Dim drawPoint13 As New Point(startwidth, startoffset + 260)
        Dim drawPoint14 As New Point(startwidth, startoffset + 280)

        gfx.DrawString(char1, drawfont1, drawBrush1, drawPoint1, format1)
        gfx.DrawString(char2, drawfont1, drawBrush1, drawPoint2, format1)
        gfx.DrawString(char3, drawfont1, drawBrush1, drawPoint3, format1)
        gfx.DrawString(char4, drawfont1, drawBrush1, drawPoint4, format1)
        gfx.DrawString(char5, drawfont1, drawBrush1, drawPoint5, format1)
        gfx.DrawString(char6, drawfont1, drawBrush1, drawPoint6, format1)
        gfx.DrawString(char7, drawfont1, drawBrush1, drawPoint7, format1)
        gfx.DrawString(char8, drawfont1, drawBrush1, drawPoint8, format1)
        gfx.DrawString(char9, drawfont1, drawBrush1, drawPoint9, format1)
        gfx.DrawString(char10, drawfont1, drawBrush1, drawPoint10, format1)
        gfx.DrawString(char11, drawfont1, drawBrush1, drawPoint11, format1)
        gfx.DrawString(char12, drawfont1, drawBrush1, drawPoint12, format1)
        gfx.DrawString(char13, drawfont1, drawBrush1, drawPoint13, format1)
        gfx.DrawString(char14, drawfont1, drawBrush1, drawPoint14, format1)
        gfx.Dispose()
        drawfont1.Dispose()
        drawBrush1.Dispose()
        format1.Dispose()
        Application.DoEvents()            ' Allow window to refresh
    End Sub

    ''' <summary>
    ''' Drawing done through CreateGraphics is erased by a repaint, so both labels are redrawn here.
    ''' </summary>
    Private Sub GARVEVEL_APP_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        RedrawTextBattery()
        RedrawTextSignal()
    End Sub

    ''' <summary>
    ''' tempheight must stay between 0 and 210 for the bar to stay on the form. The bottom edge
    ''' stays at y = 210 and the bar grows upward, so the 205 cap keeps the top at y = 5 or lower.
    ''' </summary>
    Public Sub ResizeBattery(ByVal tempheight As Integer)
        Dim temp_position As Point
        Dim temp_size As Size

        ' Change the battery bar
        temp_position = New Point(RectangleShape10.Location.X, 210 - tempheight)
        temp_size = New Size(RectangleShape10.Size.Width, tempheight)
        RectangleShape10.Location = temp_position
        RectangleShape10.Size = temp_size

        Application.DoEvents()            ' Allow window to refresh
        RedrawTextBattery()
    End Sub
End Class
