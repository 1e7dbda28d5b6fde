' Handles the form's USB HID device events, its closing, and the radio-button menu that sends
' one-byte commands to a GPS-GSM device and logs, saves or reloads its data. The HID callbacks
' copy each input report into TempBuffer, turn it into text and append it to TextBox_INPUT. In the
' second real-time mode with the COM box ticked, they also forward each report, with a GPRMC
' sentence, to SerialPort1. The colour of Button_BREO_M is the shared connection flag: plugging
' and unplugging set it, and every command handler checks it for Green before writing. Commands
' set read_bt and clear DataReceived before writing, since PortDataReceived raises DataReceived
' only while read_bt is set. Each appended line fires TextBox_INPUT_TextChanged, which appends the
' completed line to temp.log.
Imports System.Net.Sockets
Imports System.Globalization
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports System.Text

Partial Public Class GARVEVEL_APP
    Inherits System.Windows.Forms.Form


#Region " USB HID EVENTS "

    ''' <summary>
    ''' Releases the HID connection, the serial port, the socket and the mutex, then ends the
    ''' program.
    ''' </summary>
    Private Sub GARVEVEL_APP_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        HIDDLLInterface.DisconnectFromHID()
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Winsock1.Close()

        objMutex.Close()
        objMutex = Nothing

        ' End follows Application.Exit and stops the process at once, so no further form events
        ' run after this handler.
        Windows.Forms.Application.Exit()
        End

    End Sub


#Region "USB EVENTS"
    ''' <summary>
    ''' DataReceived and byte 0 of BufferIn are reset for any plugged device. Only a device whose
    ''' vendor and product IDs match VendorID1 and ProductID1 turns the button green, which every
    ''' command handler reads as connected.
    ''' </summary>
    Public Sub OnPlugged(ByVal pHandle1 As Integer)

        DataReceived = False
        BufferIn(0) = 0
        If (HIDDLLInterface.hidGetVendorID(pHandle1) = VendorID1) And (HIDDLLInterface.hidGetProductID(pHandle1) = ProductID1) Then
            Button_BREO_M.BackColor = Color.Green
            Button_BREO_M.Text = "GPS-GSM USB CONNECTED"
        End If
    End Sub
    ''' <summary>
    ''' Only the matching device is handled. Read notification for it is switched off and the button
    ''' turns brown, so later commands show USB NOT CONNECTED. The focus moves to RadioButton1.
    ''' </summary>
    Public Sub OnUnplugged(ByVal pHandle1 As Integer)


        If (HIDDLLInterface.hidGetVendorID(pHandle1) = VendorID1) And (HIDDLLInterface.hidGetProductID(pHandle1) = ProductID1) Then
            HIDDLLInterface.hidSetReadNotify(HIDDLLInterface.hidGetHandle(VendorID1, ProductID1), False)
            Button_BREO_M.BackColor = Color.Brown
            Button_BREO_M.Text = "GPS-GSM USB NOT CONNECTED"
            RadioButton1.Select()

        End If
    End Sub


    ''' <summary>
    ''' Refreshes the pHandle1 field with the handle of the matching device and turns read
    ''' notification on for it. The handle is looked up twice, once for the field and once for the
    ''' call.
    ''' </summary>
    Public Sub OnChanged()
        pHandle1 = HIDDLLInterface.hidGetHandle(VendorID1, ProductID1)
        HIDDLLInterface.hidSetReadNotify(HIDDLLInterface.hidGetHandle(VendorID1, ProductID1), True)
    End Sub


    ''' <summary>
    ''' Reads one report into BufferIn. Only when the read succeeds are the bytes shifted into
    ''' TempBuffer and then decoded, in that order, because PortDataReceived reads TempBuffer.
    ''' </summary>
    Public Sub OnRead(ByVal pHandle1 As Integer)
        If HIDDLLInterface.hidRead(pHandle1, BufferIn(0)) Then

            Call PassBuffer()
            Call PortDataReceived()

        End If

    End Sub


    ''' <summary>
    ''' Drops byte 0 of BufferIn and copies the rest down by one. ReDim without Preserve clears
    ''' TempBuffer, so its last element stays zero. For example, if BufferIn runs 0 to 8,
    ''' TempBuffer(0..7) gets BufferIn(1..8) and TempBuffer(8) is 0, which the Chr(0) removal in
    ''' PortDataReceived strips.
    ''' </summary>
    Public Sub PassBuffer()
        ReDim TempBuffer(UBound(BufferIn))

        For i = 1 To UBound(BufferIn)
            TempBuffer(i - 1) = BufferIn(i)
        Next

    End Sub

    Public Sub PortDataReceived()
        ' The whole array is decoded as ASCII, where any byte above 127 becomes a question mark,
        ' and the zero padding is then removed.
        usbinbuffer = System.Text.Encoding.ASCII.GetString(TempBuffer).Trim.Replace(Chr(0), "")

        ' A report starting with "@" is appended without a line break, so the next report
        ' continues the same line. Every "@" in the text is removed, not only the first, and the
        ' zero padding is removed as above.
        If Strings.Left(usbinbuffer, 1) = "@" Then
            usbinbuffer = System.Text.Encoding.ASCII.GetString(TempBuffer).Trim.Replace("@", "").Replace(Chr(0), "")
            TextBox_INPUT.AppendText(usbinbuffer)
        Else
            TextBox_INPUT.AppendText(usbinbuffer & vbCrLf)
        End If

        ' line keeps this report's text for the forwarding step below.
        line = usbinbuffer

        ' Forwarding to the serial port needs all five conditions: a command in progress, the
        ' second real-time mode checked, a connected device, the COM box ticked and the port open.
        If read_bt = True Then
            If RadioButton_RT_ALL.Checked = True Then
                If Me.Button_BREO_M.BackColor = Color.Green Then
                    If Me.CheckBox_COM.Checked = True Then
                        If SerialPort1.IsOpen Then


                            temp_string = line
                            temp_string = Trim(temp_string)


                            ' Removing any CrLf keeps the report on one line before the split and
                            ' the serial write.
                            temp_string = Replace(temp_string, vbCrLf, "")
                            temp_string = Trim(temp_string)

                            ' parse_GPS is filled before GPGGA_to_GPRMC is called, and GPRMC is
                            ' written as the second sentence after it.
                            parse_GPS = temp_string.Split(GPS_parse_separator, StringSplitOptions.None)
                            GPGGA_to_GPRMC()

                            ' Each sentence ends with a carriage return only. The 100 ms pause
                            ' blocks the calling thread between the two writes.
                            SerialPort1.Write(temp_string & vbCr)
                            Thread.Sleep(100)

                            SerialPort1.Write(GPRMC & vbCr)

                        End If

                    End If
                End If
            End If

            ' This is set only inside the read_bt block, so a report that arrives with no command
            ' in progress leaves DataReceived unchanged.
            DataReceived = True
        End If
    End Sub

#End Region

#End Region


#Region " INITIAL LOAD "


    ''' <summary>
    ''' Runs when the form is first shown. The log size is bytes divided by 1024^2, rounded to two
    ''' places. For example, 3,670,016 bytes gives 3.5 and a prompt, while exactly 3,145,728 bytes
    ''' gives 3 and no prompt.
    ''' </summary>
    Private Sub GARVEVEL_APP_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '/// CLEAR LOG FILE//////////////////////////////
        infoReader = My.Computer.FileSystem.GetFileInfo(Directory.GetCurrentDirectory & "\temp.log")
        megabytes = Math.Round(infoReader.Length / 1024 ^ 2, 2)
        If megabytes > 3 Then


            '//// OVERWRITE LOG FILE ///////////////////
            ' Cancel keeps the log; the bars below are reset either way.
            If MsgBox("LOG FILE IS " & megabytes & "MB, CLEAR LOG FILE?", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "MESSAGE") = MsgBoxResult.Ok Then
                Try
                    ' Append False replaces the whole file with one line, an apostrophe and the
                    ' current date and time, so the log restarts with a comment-marked line.
                    sw = My.Computer.FileSystem.OpenTextFileWriter(Directory.GetCurrentDirectory & "\temp.log", False)
                    sw.WriteLine("'" + Format(Now(), "General Date"))
                    sw.Close()
                Catch ex As Exception
                    MsgBox("THE temp.log FILE CAN NOT BE OPENED." & vbCrLf & ex.Message, , "TEMP.LOG")
                End Try
            End If

        End If

        ResizeBattery(0)
        ResizeSignal(0)
    End Sub

    '#### SAVE DATA TO TXT ####
    Private Sub TextBox_INPUT_TextChanged(sender As Object, e As EventArgs) Handles TextBox_INPUT.TextChanged
        Try
            If TextBox_INPUT.Text <> "" Then
                temp_string_array = Me.TextBox_INPUT.Lines
                ' Text appended with a trailing CrLf leaves an empty last element, so the element
                ' before it is the newest complete line. Text appended without one (a report
                ' starting with "@") leaves the line unfinished, and nothing is logged until it
                ' ends. The log is reopened in append mode for every line.
                If temp_string_array(UBound(temp_string_array)) = "" And temp_string_array(UBound(temp_string_array) - 1) <> "" Then
                    sw = My.Computer.FileSystem.OpenTextFileWriter(Directory.GetCurrentDirectory & "\temp.log", True)
                    sw.WriteLine(temp_string_array(UBound(temp_string_array) - 1))
                    sw.Close()
                End If
            End If
        Catch ex As Exception
            ' Any exception raised in this handler shows this message, not only a failed open.
            MsgBox("THE temp.log FILE CAN NOT BE OPENED.", , "TEMP.LOG")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Runs on both check and uncheck, and only the check does anything. SaveString is built as a
    ''' comment header followed by the data lines. SaveString1 is built as a KML document whose one
    ''' LineString holds a coordinate for each usable line.
    ''' </summary>
    Private Sub RadioButton_SAVE_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_SAVE.CheckedChanged


        If Me.RadioButton_SAVE.Checked = True Then

            If MsgBox("SAVE DATA TO FILE", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "MESSAGE") = MsgBoxResult.Cancel Then
                ' Checking RadioButton1 unchecks SAVE, which runs this handler again with Checked
                ' False and does nothing, so SAVE can be chosen again later.
                Me.RadioButton1.Checked = True

                Exit Sub
            End If


            ' Every header line starts with an apostrophe, so a file reloaded with OPEN FILE and
            ' saved again keeps its header out of the data lines.
            SaveString = "'*****************************************************************************" & vbCrLf &
                        "'**************************** GARVEVEL APP v.1.30 ***************************" & vbCrLf &
                        "'                                                                           **" & vbCrLf &
                        "'    GARVEVEL APP - GPS-GSM TRACKING 4.1                                   **" & vbCrLf &
                        "'    Copyright (C) <2020>  <JOHN SAMPLE>				    **" & vbCrLf &
                        "'									    **" & vbCrLf &
                        "'    This program is free software: you can redistribute it and/or modify   **" & vbCrLf &
                        "'    it under the terms of the GNU General Public License as published by   **" & vbCrLf &
                        "'    the Free Software Foundation, either version 3 of the License, or      **" & vbCrLf &
                        "'    (at your option) any later version.				    **" & vbCrLf &
                        "'									    **" & vbCrLf &
                        "'    This program is distributed in the hope that it will be useful,        **" & vbCrLf &
                        "'    but WITHOUT ANY WARRANTY; without even the implied warranty of         **" & vbCrLf &
                        "'    MERCHANTABILITY or FITNESS FOR A PARTICULAR PURPOSE.  See the          **" & vbCrLf &
                        "'    GNU General Public License for more details.                           **" & vbCrLf &
                        "'									    **" & vbCrLf &
                        "'    You should have received a copy of the GNU General Public License      **" & vbCrLf &
                        "'    along with this program.  If not, see <http://www.gnu.org/licenses/>.  **" & vbCrLf &
                        "'									    **" & vbCrLf &
                        "' JOHN SAMPLE							    **" & vbCrLf &
                        "' jsample@mail.example 						 	    **" & vbCrLf &
                        "' www.tracker.example 							    **" & vbCrLf &
                        "' www.blog.tracker.example 						    **" & vbCrLf &
                        "'*****************************************************************************" & vbCrLf &
                        "'*****************************************************************************" & vbCrLf &
                        "'" & vbCrLf &
                        "'" & vbCrLf &
                        "'*****************************************************************************" & vbCrLf &
                        "'*********************************** DEVICE **********************************" & vbCrLf &
                        "'GPS-GSM TRACKING 4.1" & vbCrLf &
                        "'*****************************************************************************" & vbCrLf &
                        "'*********************************** OUTPUT DATA *****************************" & vbCrLf


            '############### KML START OF PART ############################
            SaveString1 = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf &
                        "<kml xmlns=""http://www.opengis.net/kml/2.2"">" & vbCrLf &
                        "  <Document>" & vbCrLf &
                        "    <name>GPS</name>" & vbCrLf &
                        "    <description></description>" & vbCrLf &
                        "    <Style id=""yellowLineGreenPoly"">" & vbCrLf &
                        "      <LineStyle>" & vbCrLf &
                        "        <color>7f00ffff</color>" & vbCrLf &
                        "        <width>4</width>" & vbCrLf &
                        "      </LineStyle>" & vbCrLf &
                        "      <PolyStyle>" & vbCrLf &
                        "        <color>7f00ff00</color>" & vbCrLf &
                        "      </PolyStyle>" & vbCrLf &
                        "    </Style>" & vbCrLf &
                        "    <Placemark>" & vbCrLf &
                        "      <name>Absolute Extruded</name>" & vbCrLf &
                        "      <description></description>" & vbCrLf &
                        "      <styleUrl>#yellowLineGreenPoly</styleUrl>" & vbCrLf &
                        "      <LineString>" & vbCrLf &
                        "        <extrude>1</extrude>" & vbCrLf &
                        "        <tessellate>1</tessellate>" & vbCrLf &
                        "        <altitudeMode>absolute</altitudeMode>" & vbCrLf &
                        "        <coordinates>" & vbCrLf


            '############### KML START OF PART ############################

            temp_string_array = Me.TextBox_INPUT.Lines

            ' Stopping one short of UBound leaves out the empty element after the final line
            ' break.
            For i = 0 To UBound(temp_string_array) - 1
                ' Lines starting with an apostrophe, such as the header and the echoed S:
                ' commands, or with $ go into neither file. Every other line is trimmed and added
                ' to the text file.
                If Strings.Left(temp_string_array(i), 1) <> "'" And Strings.Left(temp_string_array(i), 1) <> "$" Then
                    temp_string_array(i) = Trim(temp_string_array(i))
                    SaveString = SaveString & temp_string_array(i) & vbCrLf

                    ' "NO FIX" lines, and lines of fewer than four fields (an empty line or a
                    ' reply that is no record), are kept in the text file but give no KML point.
                    If temp_string_array(i) <> "NO FIX" Then
                        '############### KML OTHER PART ############################
                        temp_string_array(i) = temp_string_array(i).Replace(",", ";")
                        ' Every lowercase m is removed, not only one at the end of a field, before
                        ' the split.
                        temp_string_array(i) = temp_string_array(i).Replace("m", "")
                        CH = temp_string_array(i).Split(StringSeparators, StringSplitOptions.None)

                        ' At least four fields are needed. Field 0 is not used, and fields 1, 2
                        ' and 3 are read as latitude, longitude and altitude.
                        If UBound(CH) >= 3 Then
                            alt = CH(3)

                            lat = CH(1)
                            lon = CH(2)

                            ' KML writes longitude before latitude, so the order is swapped here.
                            ' Altitude gets two decimals with a dot in any culture; for example,
                            ' 150.5 becomes 150.50.
                            SaveString1 = SaveString1 + "          " + lon + "," + lat + "," + alt.ToString("0.00", CultureInfo.InvariantCulture) + vbCrLf
                        End If
                        '############### KML OTHER PART ############################
                    End If
                End If

            Next

            ' The closing lines also start with an apostrophe, so they too are skipped when the
            ' file is reloaded and saved again.
            SaveString += "'*********************************** END OF DATA *****************************" & vbCrLf &
                         "'*****************************************************************************"

            '############### KML END OF PART ############################

            SaveString1 += "        </coordinates>" & vbCrLf &
                        "      </LineString>" & vbCrLf &
                        "    </Placemark>" & vbCrLf &
                        "  </Document>" & vbCrLf &
                        "</kml>"
            '############### KML END OF PART ############################

            saveFileDialog1.InitialDirectory = System.IO.Directory.GetCurrentDirectory
            saveFileDialog1.Filter = "TXT Files (*.txt*)|*.txt"
            If saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then


                ' Append False overwrites any file already at that name.
                My.Computer.FileSystem.WriteAllText(saveFileDialog1.FileName, SaveString, False)


                '############### KML START OF PART ############################
                temp_string = saveFileDialog1.FileName
                ' The KML file is written beside the text file, so track.txt gives track.kml and
                ' TRACK.TXT gives TRACK.KML.
                temp_string = temp_string.Replace(".txt", ".kml")
                temp_string = temp_string.Replace(".TXT", ".KML")
                My.Computer.FileSystem.WriteAllText(temp_string, SaveString1, False)
                '############### KML START END PART ###########################
            Else
                ' A cancelled file dialog saves nothing, and no "FILE SAVED" follows.
                Me.RadioButton1.Checked = True
                Exit Sub
            End If
            ' Checking RadioButton1 unchecks SAVE, and the re-entered handler does nothing.
            If MsgBox("FILE SAVED", MsgBoxStyle.Exclamation, "MESSAGE") = MsgBoxResult.Ok Then
                Me.RadioButton1.Checked = True
            Else
            End If


        Else


        End If
    End Sub

    Private Sub RadioButton_Open_File_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Open_File.CheckedChanged
        ' A data file written by SAVE FILE goes back into the text box; its header and end lines
        ' start with "'", so a later SAVE FILE leaves them out again. The text ends in exactly one
        ' line break, as SAVE FILE reads every line but the last as data.
        If Me.RadioButton_Open_File.Checked = True Then
            OpenFileDialog1.InitialDirectory = System.IO.Directory.GetCurrentDirectory
            OpenFileDialog1.Filter = "TXT Files (*.txt*)|*.txt"
            If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                sr = New StreamReader(OpenFileDialog1.FileName)
                OpenString = sr.ReadToEnd()
                sr.Close()
                TextBox_INPUT.AppendText(OpenString.TrimEnd(ControlChars.Cr, ControlChars.Lf) & vbCrLf)
            End If
            ' RadioButton1 is checked whether or not a file was opened, so OPEN FILE can be picked
            ' again.
            Me.RadioButton1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' On OK, empties the text box and resets the mode buttons, combo boxes and settings fields.
    ''' Unchecking REAL TIME or RT ALL, if checked, runs their handlers, which stop Timer2.
    ''' Unchecking SETTINGS disables the controls that the lines below disable again.
    ''' </summary>
    Private Sub Button_CLEAR_Click(sender As Object, e As EventArgs) Handles Button_CLEAR.Click
        If MsgBox("CLEAR LOG?", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, "MESSAGE") = MsgBoxResult.Ok Then
            Call ResizeBattery(0)
            Call ResizeSignal(0)
            ' Clearing raises TextChanged with empty text, which the log handler skips, so nothing
            ' is written to temp.log.
            TextBox_INPUT.Clear()
            RadioButton_SETTINGS.Checked = False
            RadioButton_REAL_TIME.Checked = False
            RadioButton_RT_ALL.Checked = False
            RadioButton_DOWNLOAD_MEMORY.Checked = False
            RadioButton_FORMAT_MEMORY.Checked = False

            RadioButton_SAVE.Checked = False

            RadioButton1.Checked = True

            ' SelectedIndex -1 leaves no item chosen. Text is also cleared below for two of these
            ' boxes.
            ComboBox_OUT1.SelectedIndex = -1
            ComboBox_ONTIME_OUT1.SelectedIndex = -1
            ComboBox_MEM.SelectedIndex = -1
            ComboBox_DATA_MODE.SelectedIndex = -1
            Button_READ_SETTINGS.Enabled = False
            Button_APLLY_SETTINGS.Enabled = False
            ComboBox_DATA_MODE.Enabled = False
            ComboBox_OUT1.Enabled = False
            TextBox_SMS_NUMBER.Enabled = False
            ComboBox_ONTIME_OUT1.Enabled = False
            ComboBox_MEM.Enabled = False
            TextBox_SMS_CENTER.Enabled = False
            CheckBox_SMS_CENTER.Enabled = False
            TextBox_SMS_NUMBER.Enabled = False

            TextBox_SMS_FRQ.Enabled = False
            TextBox_RADIUS.Enabled = False
            TextBox_SMS_CENTER.Enabled = False
            TextBox_APN.Enabled = False
            TextBox_User.Enabled = False
            TextBox_Pass.Enabled = False
            TextBox_APN_Port.Enabled = False
            TextBox_IP.Enabled = False
            TextBox_TCP_Port.Enabled = False
            ' These controls are disabled here, but the SETTINGS handler never enables them.
            Button_server.Enabled = False
            TextBox_net_link.Enabled = False
            RadioButton1.Checked = True
            ComboBox_OUT1.Text = ""
            ComboBox_ONTIME_OUT1.Text = ""

            TextBox_SMS_NUMBER.Text = ""

            TextBox_SMS_FRQ.Text = ""
            TextBox_RADIUS.Text = ""
            TextBox_SMS_CENTER.Text = ""
            TextBox_APN.Text = ""
            TextBox_User.Text = ""
            TextBox_Pass.Text = ""
            TextBox_APN_Port.Text = ""
            TextBox_IP.Text = ""
            TextBox_TCP_Port.Text = ""
            TextBox_net_link.Text = ""
        Else
        End If

    End Sub

    ''' <summary>
    ''' The connection check comes before the Checked test. The message appears on check only, as
    ''' the uncheck that moving to RadioButton1 raises runs this handler again.
    ''' </summary>
    Private Sub RadioButton_FORMAT_MEMORY_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_FORMAT_MEMORY.CheckedChanged
        If Me.Button_BREO_M.BackColor = Color.Green Then
            If RadioButton_FORMAT_MEMORY.Checked = True Then
                If MsgBox("FORMAT MEMORY - ARE YOU SURE", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "ATTENTION") = MsgBoxResult.Cancel Then

                    Me.RadioButton1.Checked = True

                    Exit Sub
                End If

                ' read_bt is raised and DataReceived lowered before the write, so the next report
                ' received sets DataReceived.
                read_bt = True
                DataReceived = False


                ' Byte 0 stays zero and byte 1 carries the command code. Every command in this
                ' file uses the same two-byte layout.
                BufferOut(0) = 0
                BufferOut(1) = &H1


                ' The echoed command starts with an apostrophe, so SAVE FILE leaves it out.
                Me.TextBox_INPUT.AppendText("'S:FORMAT MEMORY" & vbCrLf)

                HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))

                Cursor.Current = Cursors.WaitCursor
                Form_MSG.StartPosition = FormStartPosition.CenterParent
                ' ShowDialog blocks until Form_MSG closes, and only then does WaitForData run.
                Form_MSG.ShowDialog()
                Form_MSG.BringToFront()
                Cursor.Current = Cursors.Default

                WaitForData()
                RadioButton1.Checked = True

                ' Both flags are reset, so later reports neither set DataReceived nor get
                ' forwarded.
                DataReceived = False
                read_bt = False

            Else
            End If

        ElseIf RadioButton_FORMAT_MEMORY.Checked = True Then
            If MsgBox("USB NOT CONNECTED", MsgBoxStyle.Exclamation, "MESSAGE") = MsgBoxResult.Ok Then
                Me.RadioButton1.Checked = True

            Else
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking sends the first real-time mode command, waits, and then starts Timer2, whose ticks
    ''' request data in this mode. Unchecking stops Timer2.
    ''' </summary>
    Private Sub RadioButton_REAL_TIME_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_REAL_TIME.CheckedChanged
        If RadioButton_REAL_TIME.Checked = True Then
            If Me.Button_BREO_M.BackColor = Color.Green Then
                read_bt = True
                DataReceived = False
                BufferOut(0) = 0
                BufferOut(1) = &HD
                Me.TextBox_INPUT.AppendText("'S:SET REAL TIME MODE1" & vbCrLf)
                HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
                Call sleep(10)
                WaitForData()
                ' DataReceived is cleared again after the wait, so the first timer request starts
                ' from False.
                DataReceived = False
                Call sleep(50)
                Timer2.Start()
            Else
                ' The timer stops before the message, so no tick sends a request while the device
                ' is disconnected.
                Timer2.Stop()
                Me.RadioButton1.Select()

                If MsgBox("USB NOT CONNECTED", MsgBoxStyle.Exclamation, "MESSAGE") = MsgBoxResult.Ok Then


                Else

                End If

            End If
        Else
            Timer2.Stop()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same sequence as REAL TIME with the second mode command. Only this mode lets
    ''' PortDataReceived forward reports to the serial port. The 7-point font is set here and 10
    ''' points is restored on every other path.
    ''' </summary>
    Private Sub RadioButton_RT_ALL_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_RT_ALL.CheckedChanged
        If RadioButton_RT_ALL.Checked = True Then
            TextBox_INPUT.Font = New Font("Microsoft Sans Serif", 7, FontStyle.Regular)
            If Me.Button_BREO_M.BackColor = Color.Green Then
                read_bt = True
                DataReceived = False
                BufferOut(0) = 0
                BufferOut(1) = &HE
                Me.TextBox_INPUT.AppendText("'S:SET REAL TIME MODE2" & vbCrLf)
                HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
                Call sleep(10)
                WaitForData()
                DataReceived = False
                Call sleep(50)
                Timer2.Start()
            Else
                Timer2.Stop()
                TextBox_INPUT.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                Me.RadioButton1.Select()

                If MsgBox("USB NOT CONNECTED", MsgBoxStyle.Exclamation, "MESSAGE") = MsgBoxResult.Ok Then
                Else
                End If
            End If
        Else
            TextBox_INPUT.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            Timer2.Stop()
        End If
    End Sub
    ''' <summary>
    ''' Each tick sends the request code for whichever real-time mode is checked and waits. If the
    ''' device is disconnected, the timer stops and a message is shown. The REAL TIME branch then
    ''' returns at once, skipping the RT ALL check.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        If RadioButton_REAL_TIME.Checked = True Then
            If Me.Button_BREO_M.BackColor = Color.Green Then
                read_bt = True
                DataReceived = False
                BufferOut(0) = 0
                BufferOut(1) = &HF
                HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
                Call sleep(10)
                WaitForData()
                DataReceived = False
            Else
                Timer2.Stop()
                Me.RadioButton1.Select()

                If MsgBox("USB NOT CONNECTED", MsgBoxStyle.Exclamation, "MESSAGE") = MsgBoxResult.Ok Then
                Else
                End If
                Exit Sub
            End If
        End If

        If RadioButton_RT_ALL.Checked = True Then
            If Me.Button_BREO_M.BackColor = Color.Green Then
                read_bt = True
                DataReceived = False
                BufferOut(0) = 0
                BufferOut(1) = &H10
                HIDDLLInterface.hidWriteEx(VendorID1, ProductID1, BufferOut(0))
                Call sleep(10)
                WaitForData()
                DataReceived = False
            Else
                Timer2.Stop()
                ' Restores the normal font that checking RT ALL replaced.
                TextBox_INPUT.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
                Me.RadioButton1.Select()

                If MsgBox("USB NOT CONNECTED", MsgBoxStyle.Exclamation, "MESSAGE") = MsgBoxResult.Ok Then
                Else
                End If
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Enables the settings controls on check and disables them on uncheck. When enabling, the SMS
    ''' centre box follows CheckBox_SMS_CENTER; on uncheck it is disabled.
    ''' </summary>
    Private Sub RadioButton_SETTINGS_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_SETTINGS.CheckedChanged
        If RadioButton_SETTINGS.Checked Then
            Button_READ_SETTINGS.Enabled = True
            Button_APLLY_SETTINGS.Enabled = True

            ComboBox_DATA_MODE.Enabled = True
            ComboBox_OUT1.Enabled = True
            ComboBox_ONTIME_OUT1.Enabled = True
            ComboBox_MEM.Enabled = True


            TextBox_SMS_NUMBER.Enabled = True


            TextBox_SMS_FRQ.Enabled = True
            TextBox_RADIUS.Enabled = True

            CheckBox_SMS_CENTER.Enabled = True
            If CheckBox_SMS_CENTER.Checked = True Then
                TextBox_SMS_CENTER.Enabled = True
            Else : TextBox_SMS_CENTER.Enabled = False
            End If

            TextBox_APN.Enabled = True
            TextBox_User.Enabled = True
            TextBox_Pass.Enabled = True
            TextBox_IP.Enabled = True
            TextBox_APN_Port.Enabled = True
            ComboBox_DATA_MODE.Enabled = True
        Else
            Button_READ_SETTINGS.Enabled = False
            Button_APLLY_SETTINGS.Enabled = False

            ComboBox_OUT1.Enabled = False
            ComboBox_ONTIME_OUT1.Enabled = False
            ComboBox_MEM.Enabled = False


            TextBox_SMS_NUMBER.Enabled = False

            TextBox_SMS_CENTER.Enabled = False
            TextBox_SMS_FRQ.Enabled = False
            TextBox_RADIUS.Enabled = False
            CheckBox_SMS_CENTER.Enabled = False
            TextBox_APN.Enabled = False
            TextBox_User.Enabled = False
            TextBox_Pass.Enabled = False
            TextBox_APN_Port.Enabled = False
            TextBox_IP.Enabled = False
            ComboBox_DATA_MODE.Enabled = False
        End If


    End Sub

End Class
