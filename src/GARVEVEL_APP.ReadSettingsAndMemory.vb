' Reads a connected device's settings into the form, pulls its stored memory, and sets up the
' network-link controls and KML file. Each exchange clears DataReceived, then writes a report
' through HIDDLLInterface.hidWriteEx with byte 0 held at 0 and byte 1 as the command code. The
' reply is then taken from the shared line string once WaitForData or a DoEvents polling loop
' returns. Settings reads run strictly one command after another: each reply must arrive before
' the next command goes out, and every step overwrites line. Both device handlers treat a green
' Button_BREO_M as the sign that a device is connected.
Imports System.IO
Imports System.Threading

Partial Public Class GARVEVEL_APP
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sends twenty read commands in a fixed order, cleaning each reply and keeping it in a local
    ''' or a form field. Only after the last reply does it fill the SMS, output, memory, radius,
    ''' data-mode, APN and port controls.
    ''' </summary>
    Private Sub Button_READ_SETTINGS_Click(sender As System.Object, _
                                           e As System.EventArgs) _
                                 Handles Button_READ_SETTINGS.Click
        ' The phone and SMS-center replies are kept as text and shown unchanged; SMS_CENTER_EN
        ' holds the enable reply, which is compared with "1" further down.
        Dim SMS_NUMBER As String
        Dim SMS_CENTER As String
        Dim SMS_CENTER_EN As String


        ' Only a green Button_BREO_M counts as connected; any other colour goes straight to the
        ' message box and nothing is sent.
        If (Button_BREO_M.BackColor = Color.Green) Then


            ' read_bt stays True for the whole exchange and goes back to False only at the end of
            ' a read that gets through every step.
            read_bt = True
            ' DataReceived is cleared before each write so that a flag left from an earlier reply
            ' is not taken as the answer to this command.
            DataReceived = False

            sleep(10)
            ' Byte 0 is left at 0 and byte 1 carries the command code; the log line written next
            ' to it names the setting that the code asks for.
            BufferOut(0) = 0
            BufferOut(1) = 99
            TextBox_INPUT.AppendText("'S:READ SETTINGS" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)


            ' This first reply is cleaned but never kept: the next step overwrites line before
            ' anything reads it.
            WaitForData()
            ' Cleaning trims spaces, removes every apostrophe and every "R:" marker wherever they
            ' appear, then trims again, so "'R: 12 " becomes "12".
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)


            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 3
            TextBox_INPUT.AppendText("'S:READ SMS PHONE NUMBER" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            ' The phone number is stored as cleaned text with no checks, so whatever the device
            ' returns, including an empty string, reaches the text box.
            SMS_NUMBER = line

            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 5
            TextBox_INPUT.AppendText("'S:READ SMS CENTER NUMBER" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            SMS_CENTER = line


            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 7
            TextBox_INPUT.AppendText("'S:READ SMS CENTER NUMBER EN/DIS" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            SMS_CENTER_EN = line


            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 9
            TextBox_INPUT.AppendText("'S:READ SMS FREQUENCY BYTE0" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            ' Convert.ToUInt16 accepts only a plain decimal number from 0 to 65535. An empty or
            ' non-numeric reply throws FormatException and a larger one throws OverflowException,
            ' either of which ends the handler before any control is filled.
            SMS_FRQ_BYTE0 = Convert.ToUInt16(line)


            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 10
            TextBox_INPUT.AppendText("'S:READ SMS FREQUENCY BYTE1" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            SMS_FRQ_BYTE1 = Convert.ToUInt16(line)

            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 17
            TextBox_INPUT.AppendText("'S:READ OUTPUT MODE" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            ' Output mode is parsed as a signed 16-bit value; a negative reply parses without
            ' error but matches none of the combo indexes below.
            PRIMARY_BYTE0 = Convert.ToInt16(line)


            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 19
            TextBox_INPUT.AppendText("'S:READ ON TIME" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            PRIMARY_BYTE1 = Convert.ToUInt16(line)

            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 21
            TextBox_INPUT.AppendText("'S:READ MEMORY REC INTERVAL" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            MEM_INTERVAL = Convert.ToInt16(line)

            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 23 'BORDER RADIUS BYTE0
            TextBox_INPUT.AppendText("'S:READ BORDER RADIUS BYTE0" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            ' The four radius replies are kept as separate bytes, lowest first, and are only
            ' joined into one number when the text box is filled.
            RADIUS_B0 = Convert.ToUInt16(line)

            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 24 'BORDER RADIUS BYTE1
            TextBox_INPUT.AppendText("'S:READ BORDER RADIUS BYTE1" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            RADIUS_B1 = Convert.ToUInt16(line)

            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 25 'BORDER RADIUS BYTE2
            TextBox_INPUT.AppendText("'S:READ BORDER RADIUS BYTE2" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            RADIUS_B2 = Convert.ToUInt16(line)

            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 26 'BORDER RADIUS BYTE3
            TextBox_INPUT.AppendText("'S:READ BORDER RADIUS BYTE3" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            RADIUS_B3 = Convert.ToUInt16(line)

            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 31  'READ DATA MODE
            TextBox_INPUT.AppendText("'S:READ DATA MODE" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            ' The data mode stays text because it is only ever compared with "0".
            Dim DATA_MODE As String = line


            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 33   'READ APN PASSWORD
            TextBox_INPUT.AppendText("'S:READ APN PASSWORD" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            Dim APN_PASS As String = line

            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 35   'READ APN user id
            TextBox_INPUT.AppendText("'S:READ APN USER ID" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            Dim APN_USER As String = line


            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 37   'READ IP ADDRESS
            TextBox_INPUT.AppendText("'S:READ IP ADDRESS" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            Dim IP_ADDRESS As String = line


            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 39
            TextBox_INPUT.AppendText("'S:READ APN" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            Dim APN As String = line


            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 41
            TextBox_INPUT.AppendText("'S:READ TCP PORT BYTE0" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            ' The port arrives as two one-byte replies, low byte first, and they are joined the
            ' same way as the SMS frequency.
            PORT_B0 = Convert.ToUInt16(line)

            DataReceived = False
            sleep(10)
            BufferOut(0) = 0
            BufferOut(1) = 42
            TextBox_INPUT.AppendText("'S:READ TCP PORT BYTE1" + vbCrLf)
            Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
            sleep(10)
            WaitForData()
            line = Trim$(line)
            line = Replace(line, "'", "")
            line = Replace(line, "R:", "")
            line = Trim$(line)
            PORT_B1 = Convert.ToUInt16(line) 'El pot se fabrica con los bytes 0 y 1
            ' The flag is cleared once more after the last reply, so it is left False for the next
            ' exchange.
            DataReceived = False
            sleep(10)


            ' Controls are written only after every reply has been read, so a reply that fails to
            ' parse leaves all of them as they were.
            TextBox_SMS_NUMBER.Text = SMS_NUMBER
            TextBox_SMS_CENTER.Text = SMS_CENTER

            ' Only the exact text "1" ticks the box. Setting Checked fires
            ' CheckBox_SMS_CENTER_CheckedChanged when the state changes, which enables or disables
            ' the SMS-center text box to match.
            If (SMS_CENTER_EN = "1") Then
                CheckBox_SMS_CENTER.Checked = True ' CHECK 
            Else
                CheckBox_SMS_CENTER.Checked = False 'UNCHECK
            End If
            ' BitConverter reads the bytes in machine order, little-endian on usual Windows
            ' hardware, so byte 0 is the low byte: 16 and 39 give 39 × 256 + 16 = 10000.
            TextBox_SMS_FRQ.Text = BitConverter.ToUInt16( _
                New Byte() {SMS_FRQ_BYTE0, SMS_FRQ_BYTE1}, 0).ToString()

            ' Mode values 0 to 6 select the entry with the same index; any other value leaves the
            ' current selection as it was.
            If (PRIMARY_BYTE0 = 0) Then
                ComboBox_OUT1.SelectedIndex = 0
            ElseIf (PRIMARY_BYTE0 = 1) Then
                ComboBox_OUT1.SelectedIndex = 1
            ElseIf (PRIMARY_BYTE0 = 2) Then
                ComboBox_OUT1.SelectedIndex = 2
            ElseIf (PRIMARY_BYTE0 = 3) Then
                ComboBox_OUT1.SelectedIndex = 3
            ElseIf (PRIMARY_BYTE0 = 4) Then
                ComboBox_OUT1.SelectedIndex = 4
            ElseIf (PRIMARY_BYTE0 = 5) Then
                ComboBox_OUT1.SelectedIndex = 5
            ElseIf (PRIMARY_BYTE0 = 6) Then
                ComboBox_OUT1.SelectedIndex = 6
            End If

            ' On-time values 0 to 12 select the matching entry; outside that range the combo keeps
            ' its earlier choice.
            If (PRIMARY_BYTE1 = 0) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 0
            ElseIf (PRIMARY_BYTE1 = 1) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 1
            ElseIf (PRIMARY_BYTE1 = 2) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 2
            ElseIf (PRIMARY_BYTE1 = 3) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 3
            ElseIf (PRIMARY_BYTE1 = 4) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 4
            ElseIf (PRIMARY_BYTE1 = 5) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 5
            ElseIf (PRIMARY_BYTE1 = 6) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 6
            ElseIf (PRIMARY_BYTE1 = 7) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 7
            ElseIf (PRIMARY_BYTE1 = 8) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 8
            ElseIf (PRIMARY_BYTE1 = 9) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 9
            ElseIf (PRIMARY_BYTE1 = 10) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 10
            ElseIf (PRIMARY_BYTE1 = 11) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 11
            ElseIf (PRIMARY_BYTE1 = 12) Then
                ComboBox_ONTIME_OUT1.SelectedIndex = 12
            End If

            ' Memory-interval values 0 to 12 map to the same index; any other value leaves
            ' ComboBox_MEM unchanged.
            If (MEM_INTERVAL = 0) Then
                ComboBox_MEM.SelectedIndex = 0
            ElseIf (MEM_INTERVAL = 1) Then
                ComboBox_MEM.SelectedIndex = 1
            ElseIf (MEM_INTERVAL = 2) Then
                ComboBox_MEM.SelectedIndex = 2
            ElseIf (MEM_INTERVAL = 3) Then
                ComboBox_MEM.SelectedIndex = 3
            ElseIf (MEM_INTERVAL = 4) Then
                ComboBox_MEM.SelectedIndex = 4
            ElseIf (MEM_INTERVAL = 5) Then
                ComboBox_MEM.SelectedIndex = 5
            ElseIf (MEM_INTERVAL = 6) Then
                ComboBox_MEM.SelectedIndex = 6
            ElseIf (MEM_INTERVAL = 7) Then
                ComboBox_MEM.SelectedIndex = 7
            ElseIf (MEM_INTERVAL = 8) Then
                ComboBox_MEM.SelectedIndex = 8
            ElseIf (MEM_INTERVAL = 9) Then
                ComboBox_MEM.SelectedIndex = 9
            ElseIf (MEM_INTERVAL = 10) Then
                ComboBox_MEM.SelectedIndex = 10
            ElseIf (MEM_INTERVAL = 11) Then
                ComboBox_MEM.SelectedIndex = 11
            ElseIf (MEM_INTERVAL = 12) Then
                ComboBox_MEM.SelectedIndex = 12
            End If

            ' Four bytes, lowest first on a little-endian machine, so 232, 3, 0, 0 give 3 × 256 +
            ' 232 = 1000, and the full range reaches 4294967295.
            TextBox_RADIUS.Text = BitConverter.ToUInt32( _
                 New Byte() {RADIUS_B0, RADIUS_B1, RADIUS_B2, RADIUS_B3}, 0).ToString()

            ' Only "0" picks index 0; every other reply, including empty text, picks index 1.
            If (DATA_MODE = "0") Then
                ComboBox_DATA_MODE.SelectedIndex = 0
            Else
                ComboBox_DATA_MODE.SelectedIndex = 1
            End If
            TextBox_Pass.Text = APN_PASS
            TextBox_User.Text = APN_USER
            TextBox_IP.Text = IP_ADDRESS
            TextBox_APN.Text = APN
            ' 144 and 31 give 31 × 256 + 144 = 8080.
            TextBox_APN_Port.Text = BitConverter.ToUInt16( _
               New Byte() {PORT_B0, PORT_B1}, 0).ToString()


            ' read_bt is lowered only after the controls are filled, so it stays raised while the
            ' form is being updated.
            read_bt = False

            TextBox_INPUT.AppendText("'READ DONE" + vbCrLf)
            sleep(500)

        Else
            ' The box has only an OK button, so Exit Sub always runs; the handler would end there
            ' in any case.
            If (MsgBox("USB NOT CONNECTED", _
                       MsgBoxStyle.Exclamation, "MESSAGE") = vbOK) Then
                Exit Sub
            End If

        End If


    End Sub

    ''' <summary>
    ''' Runs on both check and uncheck, but only the checked case does anything. After a confirm it
    ''' sends &amp;H2 and waits for one reply, then sends &amp;H63 repeatedly and waits for each
    ''' reply in turn.
    ''' </summary>
    Private Sub RadioButton_DOWNLOAD_MEMORY_CheckedChanged(sender As System.Object, _
                                             e As System.EventArgs) _
                                             Handles RadioButton_DOWNLOAD_MEMORY.CheckedChanged
        ' The deadline is set again before each wait, so every request gets its own 5-second
        ' limit.
        Dim deadline As Date


        If (RadioButton_DOWNLOAD_MEMORY.Checked = True) Then
            If (Button_BREO_M.BackColor = Color.Green) Then


                ' Cancel moves the selection to RadioButton1 and sends nothing to the device.
                If (MsgBox("DOWNLOAD MEMORY", _
                             MsgBoxStyle.OkCancel Or _
                             MsgBoxStyle.Exclamation, "MESSAGE") = _
                                         MsgBoxResult.Cancel) Then
                    RadioButton1.Checked = True
                    Exit Sub
                End If


                ' read_bt is raised for the length of the download and lowered once the request
                ' loop ends, by whatever route.
                read_bt = True
                DataReceived = False

                BufferOut(0) = 0
                ' &H2 is sent once, and its reply or a 5 s timeout is awaited before the first
                ' &H63 request.
                BufferOut(1) = &H2
                TextBox_INPUT.AppendText("'S: 2" + vbCrLf)
                Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))

                ' DoEvents keeps the form responsive and lets the receive path set DataReceived.
                ' The loop spins until a reply comes, or 5 s pass with none from a unit that was
                ' unplugged or stopped answering. Other controls stay clickable while it waits.
                deadline = Now.AddSeconds(5)
                Do Until (DataReceived = True) Or (Now > deadline)
                    Application.DoEvents()
                Loop
                ' The flag is cleared whether or not the first reply came, so a timeout here does
                ' not stop the loop from starting. Thread.Sleep then blocks the form for 100 ms.
                DataReceived = False
                Thread.Sleep(100)


                ' The count starts from zero on every download.
                d = 0
                ' Sends at most &HD1D (3357) requests, one reply each, unless a reply starting
                ' with "'255", or a request left 5 s without a reply, ends it sooner.
                Do Until (d = &HD1D)
                    BufferOut(0) = 0
                    ' &H63 is 99, the same code READ SETTINGS sends first; here it is sent once
                    ' for each reply wanted.
                    BufferOut(1) = &H63
                    TextBox_INPUT.AppendText("'S: 99" + vbCrLf)
                    Call HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
                    deadline = Now.AddSeconds(5)
                    Do Until (DataReceived = True) Or (Now > deadline)
                        Application.DoEvents()
                    Loop
                    ' A timeout leaves DataReceived False and ends the download without raising
                    ' the count for that request.
                    If DataReceived = False Then Exit Do
                    DataReceived = False
                    ' The count rises before the "'255" test, so the reply that ends the loop is
                    ' counted too. line is compared before any cleaning, so the match depends on
                    ' the leading apostrophe still being there.
                    d = d + 1
                    If (Strings.Left(line, Len("'255")) = "'255") Then
                        ''MEMORY FULL 
                        Exit Do
                    End If
                Loop

                ' Both flags are reset on every way out of the loop: full count, timeout or the
                ' "'255" reply.
                DataReceived = False
                read_bt = False

            Else
                ' With only an OK button this branch always returns the selection to RadioButton1.
                If (MsgBox("USB NOT CONNECTED", _
                           MsgBoxStyle.Exclamation, "MESSAGE") = vbOK) Then
                    RadioButton1.Checked = True
                    Exit Sub
                Else

                End If

            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Keeps the SMS-center text box editable only while the box is ticked; it also runs when the
    ''' read handler sets Checked from the device's reply.
    ''' </summary>
    Private Sub CheckBox_SMS_CENTER_CheckedChanged(sender As System.Object, _
                                     e As System.EventArgs) _
                                     Handles CheckBox_SMS_CENTER.CheckedChanged
        If (CheckBox_SMS_CENTER.Checked = True) Then
            TextBox_SMS_CENTER.Enabled = True
        Else
            TextBox_SMS_CENTER.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unchecking takes the server panel down: its controls are disabled and cleared, Timer3 stops,
    ''' the battery and signal displays are called with 0, and the log font goes back to 10 pt.
    ''' Checking re-enables the panel, resets tcp_connected and prepares netlink.kml, whose path
    ''' then appears in TextBox_net_link.
    ''' </summary>
    Private Sub RadioButton_server_CheckedChanged(sender As System.Object, _
                                     e As System.EventArgs) _
                                     Handles RadioButton_server.CheckedChanged

        If (RadioButton_server.Checked = False) Then

            TextBox_TCP_Port.Enabled = False
            Button_server.Enabled = False
            Button_server.Text = "START"
            TextBox_net_link.Enabled = False
            TextBox_TCP_Port.Text = ""
            TextBox_net_link.Text = ""
            Timer3.Stop()
            ResizeBattery(0)
            ResizeSignal(0)
            ' The log font switches between 10 pt here and 7 pt while the server option is
            ' selected.
            TextBox_INPUT.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        Else

            TextBox_INPUT.Font = New Font("Microsoft Sans Serif", 7, FontStyle.Regular)
            ' tcp_connected goes back to 0 each time the option is selected, before any server
            ' start.
            tcp_connected = 0
            TextBox_TCP_Port.Enabled = True
            Button_server.Enabled = True
            Button_server.Text = "START"
            TextBox_net_link.Enabled = True

            'net_link.kml
            Try

                ' Opening in append mode and closing at once creates netlink.kml if it is missing
                ' and leaves an existing file's contents untouched. The path is built from the
                ' current working directory, which need not be the program's folder.
                sw = My.Computer.FileSystem. _
                OpenTextFileWriter(Directory.GetCurrentDirectory + "\netlink.kml", True)
                sw.Close()
            Catch ex As Exception
                ' Let the user know what went wrong.
                MsgBox("THE netlink.kml FILE CAN NOT BE OPENED." + vbCrLf + ex.Message, MsgBoxStyle.OkOnly, "MESSAGE")

            End Try


            ' Yes rewrites the file from scratch and No keeps what it already holds. The prompt
            ' appears even when the open above failed.
            If (MsgBox("Empty netlink.kml file?", vbYesNo, "netlink.log") = vbYes) Then

                Try

                    ' Append set to False truncates the file, so the skeleton below replaces all
                    ' earlier content.
                    sw = My.Computer.FileSystem. _
                    OpenTextFileWriter(Directory.GetCurrentDirectory + "\netlink.kml", False)
                    ' The KML skeleton holds one style and one Placemark whose LineString has an
                    ' empty coordinates element.
                    SaveString1 = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & _
                                  "<kml xmlns=""http://www.opengis.net/kml/2.2"">" & vbCrLf & _
                                  "  <Document>" & vbCrLf & _
                                  "    <name>GPS</name>" & vbCrLf & _
                                  "    <description></description>" & vbCrLf & _
                                  "    <Style id=""yellowLineGreenPoly"">" & vbCrLf & _
                                  "      <LineStyle>" & vbCrLf & _
                                  "        <color>7f00ffff</color>" & vbCrLf & _
                                  "        <width>4</width>" & vbCrLf & _
                                  "      </LineStyle>" & vbCrLf & _
                                  "      <PolyStyle>" & vbCrLf & _
                                  "        <color>7f00ff00</color>" & vbCrLf & _
                                  "      </PolyStyle>" & vbCrLf & _
                                  "    </Style>" & vbCrLf & _
                                  "    <Placemark>" & vbCrLf & _
                                  "      <name>Absolute Extruded</name>" & vbCrLf & _
                                  "      <description></description>" & vbCrLf & _
                                  "      <styleUrl>#yellowLineGreenPoly</styleUrl>" & vbCrLf & _
                                  "      <LineString>" & vbCrLf & _
                                  "        <extrude>1</extrude>" & vbCrLf & _
                                  "        <tessellate>1</tessellate>" & vbCrLf & _
                                  "        <altitudeMode>clampToGround</altitudeMode>" & vbCrLf & _
                                  "        <coordinates>" & vbCrLf & _
                                  "        </coordinates>" & vbCrLf & _
                                  "      </LineString>" & vbCrLf & _
                                  "    </Placemark>" & vbCrLf & _
                                  "  </Document>" & vbCrLf & _
                                  "</kml>"
                    ' WriteLine adds a line break after the closing kml tag.
                    sw.WriteLine(SaveString1)

                    sw.Close()
                Catch ex As Exception
                    ' Let the user know what went wrong.
                    MsgBox("THE netlink.kml FILE CAN NOT BE OPENED." + vbCrLf + ex.Message, MsgBoxStyle.OkOnly, "MESSAGE")

                End Try

            End If

            ' The path is shown whether or not either file operation succeeded.
            TextBox_net_link.Text = Directory.GetCurrentDirectory + "\netlink.kml"

        End If

    End Sub


End Class
