' Writes the unit's configuration over USB HID from the form's fields when the apply button is
' clicked. The handler first checks the text boxes and combo boxes and stops with a message box at
' the first gap. It then sends each setting as a command byte followed by its data, one hidWriteEx
' report per byte. Every report has byte 0 at 0 and the payload in byte 1, and is followed by
' sleep(10) and WaitForData before the next byte is built, so all writes happen one after another
' in a fixed order. Each sent value is also logged to TextBox_INPUT, and read_bt is set at the
' start and cleared after the last write.
Partial Public Class GARVEVEL_APP
    Inherits System.Windows.Forms.Form

    'write variables

#Region "DEVICE CONFIGURATION"

    ''' <summary>
    ''' Checks every required field before anything is sent, so a missing entry stops the handler
    ''' with nothing written to the unit. After that, each setting goes out as a command byte
    ''' followed by its value. Numbers are sent one byte per command, low byte first. Text is sent
    ''' one byte per character, then &amp;HD and &amp;HFF. The numeric fields are checked up front
    ''' too, so text that is no whole number from 0 up stops the handler before anything is sent.
    ''' </summary>
    Private Sub Button_APLLY_SETTINGS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_APLLY_SETTINGS.Click
        ' read_bt is set here and is cleared only by the last statement of the handler, after the
        ' final write.
        read_bt = True
        ' With vbOKOnly the only result MsgBox can return is OK, so each check of this form ends
        ' the handler once the message is closed. The IP must be non-empty, but its text is not
        ' checked further.
        If TextBox_IP.Text = "" Then
            If MsgBox("ENTER IP ADDRESS", vbExclamation + vbOKOnly, "MESSAGE") = MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If

        ' TryParse with the default number styles accepts surrounding spaces. For example "8080"
        ' passes, while "80.5", "-1" or an empty box stop the handler. The same text is parsed
        ' again with UInteger.Parse before the port is sent.
        If Not UInteger.TryParse(TextBox_APN_Port.Text, Nothing) Then
            If MsgBox("ENTER TCP PORT", vbExclamation + vbOKOnly, "MESSAGE") = MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If


        ' The SMS center number is required only while the checkbox is ticked. When it is
        ' unticked, an empty field is still written further down, as its command byte followed
        ' only by &HD and &HFF.
        If CheckBox_SMS_CENTER.Checked Then
            If TextBox_SMS_CENTER.Text = "" Then
                If MsgBox("ENTER SMS CENTER NUMBER", vbExclamation + vbOKOnly, "MESSAGE") = MsgBoxResult.Ok Then
                    Exit Sub
                End If
            End If
        End If

        ' SMS FRQ and the border radius pass the same whole-number test as the port, so the
        ' UInteger.Parse calls further down are given text they accept.
        If Not UInteger.TryParse(TextBox_SMS_FRQ.Text, Nothing) Then
            If MsgBox("ENTER SMS FRQ", vbExclamation + vbOKOnly, "MESSAGE") = MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If

        If TextBox_SMS_NUMBER.Text = "" Then
            If MsgBox("ENTER SMS PHONE NUMBER", vbExclamation + vbOKOnly, "MESSAGE") = MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If


        If Not UInteger.TryParse(TextBox_RADIUS.Text, Nothing) Then
            If MsgBox("ENTER BORDER RADIUS", vbExclamation + vbOKOnly, "MESSAGE") = MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If

        ' Indexes 0 to 6 set PRIMARY_BYTE0 to the same number. The byte actually sent for the
        ' output mode further down is the selected index itself.
        If ComboBox_OUT1.SelectedIndex >= 0 Then

            If ComboBox_OUT1.SelectedIndex = 0 Then
                PRIMARY_BYTE0 = &H0
                ' With mode 0, an unset on-time box is set to its first item. This keeps the
                ' on-time write further down at an index of 0 or more, even though the on-time
                ' check below is skipped for mode 0.
                If ComboBox_ONTIME_OUT1.SelectedIndex < 0 Then
                    ComboBox_ONTIME_OUT1.SelectedIndex = 0
                End If
            ElseIf ComboBox_OUT1.SelectedIndex = 1 Then
                PRIMARY_BYTE0 = &H1
            ElseIf ComboBox_OUT1.SelectedIndex = 2 Then
                PRIMARY_BYTE0 = &H2
            ElseIf ComboBox_OUT1.SelectedIndex = 3 Then
                PRIMARY_BYTE0 = &H3
            ElseIf ComboBox_OUT1.SelectedIndex = 4 Then
                PRIMARY_BYTE0 = &H4
            ElseIf ComboBox_OUT1.SelectedIndex = 5 Then
                PRIMARY_BYTE0 = &H5
            ElseIf ComboBox_OUT1.SelectedIndex = 6 Then
                PRIMARY_BYTE0 = &H6
            End If

        Else
            If MsgBox("SELECT OUTPUT1 FIRE MODE", vbExclamation + vbOKOnly, "MESSAGE") = MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If

        ' Only modes above 0 require an on-time choice. Indexes 0 to 12 set PRIMARY_BYTE1 to the
        ' same number, and any other index leaves it unchanged.
        If ComboBox_OUT1.SelectedIndex > 0 Then


            If ComboBox_ONTIME_OUT1.SelectedIndex >= 0 Then

                If ComboBox_ONTIME_OUT1.SelectedIndex = 0 Then
                    PRIMARY_BYTE1 = &H0
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 1 Then
                    PRIMARY_BYTE1 = &H1
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 2 Then
                    PRIMARY_BYTE1 = &H2
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 3 Then
                    PRIMARY_BYTE1 = &H3
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 4 Then
                    PRIMARY_BYTE1 = &H4
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 5 Then
                    PRIMARY_BYTE1 = &H5
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 6 Then
                    PRIMARY_BYTE1 = &H6
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 7 Then
                    PRIMARY_BYTE1 = &H7
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 8 Then
                    PRIMARY_BYTE1 = &H8
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 9 Then
                    PRIMARY_BYTE1 = &H9
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 10 Then
                    PRIMARY_BYTE1 = &HA
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 11 Then
                    PRIMARY_BYTE1 = &HB
                ElseIf ComboBox_ONTIME_OUT1.SelectedIndex = 12 Then
                    PRIMARY_BYTE1 = &HC
                End If
            Else
                If MsgBox("SELECT OUTPUT1 ON TIME", vbExclamation + vbOKOnly, "MESSAGE") = MsgBoxResult.Ok Then
                    Exit Sub
                End If
            End If
        End If

        ' Any selected interval is accepted. The check only refuses the unset state, -1.
        If ComboBox_MEM.SelectedIndex < 0 Then
            If MsgBox("SELECT MEMORY RECORD INTERVAL", vbExclamation + vbOKOnly, "MESSAGE") = MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If

        ' With nothing selected (-1) the user is asked to select a data mode, as for the output
        ' mode above.
        If ComboBox_DATA_MODE.SelectedIndex = 0 Then
            ' gprs_mode takes 0 or 1 here. The byte sent under &H20 further down is worked out
            ' again from the same index.
            gprs_mode = &H0
        ElseIf ComboBox_DATA_MODE.SelectedIndex = 1 Then
            gprs_mode = &H1
        Else
            If MsgBox("SELECT DATA MODE", vbExclamation + vbOKOnly, "MESSAGE") = MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If
        '********************************************************************WRITE SMS PHONE NUMBER         

        temp_string = Trim(TextBox_SMS_NUMBER.Text)
        ' Trim drops leading and trailing spaces before the length is taken, so a field of only
        ' spaces gives length 0. Example: "+123" goes out as command &H4, then 43, 49, 50, 51 from
        ' Asc, then &HD and &HFF, each byte in its own report.
        string_len = Len(temp_string)
        DataReceived = False
        ' BufferOut(0) is set to 0 before every write, and BufferOut(1) holds the command or data
        ' byte for that report.
        BufferOut(0) = 0
        BufferOut(1) = &H4
        TextBox_INPUT.AppendText("'S:SMS PHONE NUMBER" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        ' DataReceived is cleared before each command, and every write is followed by sleep(10)
        ' and WaitForData, so the next byte is built only after that call returns.
        sleep(10)
        WaitForData()

        j = 0
        ' The guard is needed because Do ... Loop Until runs its body once before testing. With
        ' length 0, Mid would read past the text, and j would start at 1 and never equal 0.
        If string_len <> 0 Then
            Do
                DataReceived = False

                ' Mid counts from 1, hence j + 1. Asc gives the character's code in the system
                ' ANSI code page; for example "1" gives 49 and "+" gives 43.
                text_byte = Asc(Mid(temp_string, (j + 1), 1))
                TextBox_INPUT.AppendText("'S:" & text_byte & vbNewLine)

                BufferOut(0) = 0
                BufferOut(1) = text_byte
                hidWriteEx(VendorID1, ProductID1, BufferOut(0))

                sleep(10)
                WaitForData()
                '**********************************************
                j += 1
            Loop Until j = string_len
        End If

        ' &HD followed by &HFF closes every text field. The same pair follows the SMS center, APN
        ' password, user ID, IP address and APN text below.
        BufferOut(0) = 0
        BufferOut(1) = &HD
        TextBox_INPUT.AppendText("'S:WRITE SMS PHONE NUMBER" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = &HFF
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()
        '********************************************************************WRITE SMS CENTER NUMBER    
        temp_string = Trim(TextBox_SMS_CENTER.Text)
        ' Same framing as the phone number, under command &H6. This text is sent whether or not
        ' the checkbox is ticked; the tick itself goes out separately under &H8.
        string_len = Len(temp_string)
        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H6
        TextBox_INPUT.AppendText("'S:SMS CENTER NUMBER" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        j = 0
        If string_len <> 0 Then
            Do
                DataReceived = False

                text_byte = Asc(Mid(temp_string, (j + 1), 1))
                TextBox_INPUT.AppendText("'S:" & text_byte & vbNewLine)

                BufferOut(0) = 0
                BufferOut(1) = text_byte
                hidWriteEx(VendorID1, ProductID1, BufferOut(0))

                sleep(10)
                WaitForData()
                '**********************************************
                j += 1
            Loop Until j = string_len
        End If

        BufferOut(0) = 0
        BufferOut(1) = &HD
        TextBox_INPUT.AppendText("'S:WRITE SMS CENTER NUMBER" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = &HFF
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()



        '********************************************************************WRITE SMS CENTER EN DIS
        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H8
        ' Command &H8 is followed by a single flag byte taken from the checkbox.
        TextBox_INPUT.AppendText("'S:SMS CENTER NUMBER EN/DIS" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        If CheckBox_SMS_CENTER.Checked Then
            ' CByte turns the text "1" into the number 1, not the character code 49, so the flag
            ' goes out as 1 or 0.
            BufferOut(1) = CByte("1")
        Else
            BufferOut(1) = CByte("0")
        End If
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        '********************************************************************WRITE SMS PERIOD

        temp_uint = UInteger.Parse(TextBox_SMS_FRQ.Text)
        ' The check at the top let only whole numbers from 0 up through, so UInteger.Parse does not
        ' throw here. Storing the result in the Integer temp_uint still overflows above
        ' 2147483647. BitConverter follows machine byte order, which is little-endian on Windows
        ' x86/x64, so bytes(0) is the low byte.
        bytes = BitConverter.GetBytes(temp_uint)

        ' Only the two low bytes are sent, under commands &HB and &HC. Example: 300 is &H12C, sent
        ' as 44 then 1. 70000 gives 112 and 17, the same bytes as 4464.
        SMS_FRQ_BYTE0 = bytes(0)
        SMS_FRQ_BYTE1 = bytes(1)
        '********************************************************************WRITE SMS FREQUENCY
        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &HB
        ' Each byte of a number is its own pair of reports: the command byte first, then the value
        ' byte.
        TextBox_INPUT.AppendText("'S:SMS FREQUENCY BYTE0" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = SMS_FRQ_BYTE0
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &HC
        TextBox_INPUT.AppendText("'S:SMS FREQUENCY BYTE1" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = SMS_FRQ_BYTE1
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()


        '********************************************************************WRITE OUTPUT MODE
        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H12
        TextBox_INPUT.AppendText("'S:OUTPUT MODE" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        ' The mode index 0 to 6 is sent as the byte itself. The check at the top rules out -1.
        BufferOut(1) = ComboBox_OUT1.SelectedIndex
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        '********************************************************************WRITE ON TIME
        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H14
        TextBox_INPUT.AppendText("'S:OUTPUT ON TIME" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        ' This index is 0 or more on every path that reaches here: mode 0 set it to 0 when unset,
        ' and other modes required a choice. Indexes 0 to 12 fit in one byte.
        BufferOut(1) = ComboBox_ONTIME_OUT1.SelectedIndex
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()
        '********************************************************************WRITE MEM MODE
        DataReceived = False
        BufferOut(0) = 0
        ' The memory interval index is sent as-is under &H16, as a single data byte.
        BufferOut(1) = &H16
        TextBox_INPUT.AppendText("'S:MEMORY RECORD INTERVAL" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        ' The check at the top made sure an item is selected, as -1 would not fit a Byte.
        BufferOut(1) = ComboBox_MEM.SelectedIndex
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        '********************************************************************WRITE BORDER RAIDUS 
        temp_uint = UInteger.Parse(TextBox_RADIUS.Text)
        bytes = BitConverter.GetBytes(temp_uint)

        ' All four bytes are sent, low byte first, under commands &H1B to &H1E. Example: a radius
        ' of 1000 is &H3E8, sent as 232, 3, 0, 0.
        RADIUS_B0 = bytes(0)
        RADIUS_B1 = bytes(1)
        RADIUS_B2 = bytes(2)
        RADIUS_B3 = bytes(3)

        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H1B
        TextBox_INPUT.AppendText("'S:BORDER RADIUS BYTE0" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = RADIUS_B0
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H1C
        TextBox_INPUT.AppendText("'S:BORDER RADIUS BYTE1" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = RADIUS_B1
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H1D
        TextBox_INPUT.AppendText("'S:BORDER RADIUS BYTE2" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = RADIUS_B2
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H1E
        TextBox_INPUT.AppendText("'S:BORDER RADIUS BYTE3" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = RADIUS_B3
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        '********************************************************************WRITE DATA MODE
        DataReceived = False
        BufferOut(0) = 0
        ' The data mode goes out under &H20 as a plain 0 or 1, made from the selected index rather
        ' than from gprs_mode.
        BufferOut(1) = &H20
        TextBox_INPUT.AppendText("'S:DATA MODE" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        ' Index 1 sends 1; -1 was refused at the top.
        If ComboBox_DATA_MODE.SelectedIndex = 0 Then
            BufferOut(1) = CByte("0")
        Else
            BufferOut(1) = CByte("1")
        End If
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()
        '********************************************************************WRITE APN PASSWORD
        temp_string = Trim(TextBox_Pass.Text)
        ' The APN password, user ID, IP address and APN text use the same framing as the SMS phone
        ' number, under commands &H22, &H24, &H26 and &H28. Password, user ID and APN may be
        ' empty, and then only the command, &HD and &HFF are sent.
        string_len = Len(temp_string)
        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H22
        TextBox_INPUT.AppendText("'S:APN PASSWORD" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        j = 0
        ' Same guard as for the phone number: an empty text skips the loop, which would otherwise
        ' never end.
        If string_len <> 0 Then
            Do
                DataReceived = False

                text_byte = Asc(Mid(temp_string, (j + 1), 1))
                TextBox_INPUT.AppendText("'S:" & text_byte & vbNewLine)

                BufferOut(0) = 0
                BufferOut(1) = text_byte
                hidWriteEx(VendorID1, ProductID1, BufferOut(0))

                sleep(10)
                WaitForData()
                '**********************************************
                j += 1
            Loop Until j = string_len
        End If

        BufferOut(0) = 0
        BufferOut(1) = &HD
        TextBox_INPUT.AppendText("'S:APN PASSWORD" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = &HFF
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()

        '********************************************************************WRITE APN USER ID
        temp_string = Trim(TextBox_User.Text)
        string_len = Len(temp_string)
        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H24
        TextBox_INPUT.AppendText("'S:APN USER ID" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        j = 0
        If string_len <> 0 Then
            Do
                DataReceived = False

                text_byte = Asc(Mid(temp_string, (j + 1), 1))
                TextBox_INPUT.AppendText("'S:" & text_byte & vbNewLine)

                BufferOut(0) = 0
                BufferOut(1) = text_byte
                hidWriteEx(VendorID1, ProductID1, BufferOut(0))

                sleep(10)
                WaitForData()
                '**********************************************
                j += 1
            Loop Until j = string_len
        End If

        BufferOut(0) = 0
        BufferOut(1) = &HD
        TextBox_INPUT.AppendText("'S:APN USER ID" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = &HFF
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()
        '********************************************************************WRITE APN IP ADDRESS
        temp_string = Trim(TextBox_IP.Text)
        ' The IP was checked at the top only for an empty box, so text of only spaces passes there
        ' and trims to length 0 here.
        string_len = Len(temp_string)
        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H26
        TextBox_INPUT.AppendText("'S:APN IP ADDRESS" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        j = 0
        If string_len <> 0 Then
            Do
                DataReceived = False

                text_byte = Asc(Mid(temp_string, (j + 1), 1))
                TextBox_INPUT.AppendText("'S:" & text_byte & vbNewLine)

                BufferOut(0) = 0
                BufferOut(1) = text_byte
                hidWriteEx(VendorID1, ProductID1, BufferOut(0))

                sleep(10)
                WaitForData()
                '**********************************************
                j += 1
            Loop Until j = string_len
        End If

        BufferOut(0) = 0
        BufferOut(1) = &HD
        TextBox_INPUT.AppendText("'S:APN IP ADDRESS" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = &HFF
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()
        '********************************************************************WRITE APN
        temp_string = Trim(TextBox_APN.Text)
        string_len = Len(temp_string)
        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H28
        TextBox_INPUT.AppendText("'S:APN" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        j = 0
        If string_len <> 0 Then
            Do
                DataReceived = False

                text_byte = Asc(Mid(temp_string, (j + 1), 1))
                TextBox_INPUT.AppendText("'S:" & text_byte & vbNewLine)

                BufferOut(0) = 0
                BufferOut(1) = text_byte
                hidWriteEx(VendorID1, ProductID1, BufferOut(0))

                sleep(10)
                WaitForData()
                '**********************************************
                j += 1
            Loop Until j = string_len
        End If

        BufferOut(0) = 0
        BufferOut(1) = &HD
        TextBox_INPUT.AppendText("'S:APN" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = &HFF
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))

        sleep(10)
        WaitForData()

        '********************************************************************WRITE APN PORT NUMBER   
        temp_uint = UInteger.Parse(TextBox_APN_Port.Text)
        ' Parse uses the same default number styles as the TryParse check at the top, so it
        ' accepts the port text that passed there.
        bytes = BitConverter.GetBytes(temp_uint)

        ' Only two bytes are sent, under &H2B and &H2C. Example: port 8080 is &H1F90, sent as 144
        ' then 31. A value above 65535 loses its upper bytes, so 70000 goes out as 112 and 17.
        PORT_B0 = bytes(0)
        PORT_B1 = bytes(1)

        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H2B
        TextBox_INPUT.AppendText("'S:APN PORT BYTE0" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = PORT_B0
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        DataReceived = False
        BufferOut(0) = 0
        BufferOut(1) = &H2C
        TextBox_INPUT.AppendText("'S:APN PORT BYTE1" & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        BufferOut(0) = 0
        BufferOut(1) = PORT_B1
        TextBox_INPUT.AppendText("'S:" & BufferOut(1).ToString & vbNewLine)
        hidWriteEx(VendorID1, ProductID1, BufferOut(0))
        sleep(10)
        WaitForData()

        '********************************************************************END
        sleep(50)
        TextBox_INPUT.AppendText("'ALL DONE" & vbNewLine)
        read_bt = False
    End Sub
#End Region

End Class
