Imports System.IO

''' <summary>
''' What talks to the unit on the cable: READ, APPLY, DL MEM, FORMAT MEM, REAL TIME 1 and 2.
''' </summary>
Public Class DeviceTests

    ''' <summary>
    ''' Every test in this class uses the same form object from Ui.Form, so text left in
    ''' TextBox_INPUT by earlier tests stays there; the tests note its length first and look only at
    ''' what comes after it.
    ''' </summary>
    Private ReadOnly form As GARVEVEL_APP = Ui.Form

    ''' <summary>
    ''' Each test waits until Button_BREO_M is green before it starts; asserting WaitFor's result
    ''' makes a form that never gets there fail here rather than in a later step.
    ''' </summary>
    Public Sub New()
        Assert.True(Ui.WaitFor(Function() form.Button_BREO_M.BackColor = Color.Green))
    End Sub

    ''' <summary>
    ''' Returns the non-empty lines added to TextBox_INPUT after its first before characters; with
    ''' before = 40 and 70 characters in the box, only the last 30 are split on CRLF.
    ''' </summary>
    Private Function NewLines(ByVal before As Integer) As String()
        Return Ui.Read(Function() form.TextBox_INPUT.Text.Substring(before)).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>
    ''' Selects the SETTINGS pane and puts a valid value in every settings field; these are the
    ''' values the round-trip test expects the unit to give back, and the fault test breaks them one
    ''' at a time.
    ''' </summary>
    Private Sub FillSettings()
        form.RadioButton_SETTINGS.Checked = True
        form.TextBox_SMS_NUMBER.Text = "+385911234567"
        form.CheckBox_SMS_CENTER.Checked = True
        form.TextBox_SMS_CENTER.Text = "+385980001234"
        form.TextBox_SMS_FRQ.Text = "300"
        form.TextBox_RADIUS.Text = "1000"
        form.ComboBox_OUT1.SelectedIndex = 2
        form.ComboBox_ONTIME_OUT1.SelectedIndex = 5
        form.ComboBox_MEM.SelectedIndex = 3
        form.ComboBox_DATA_MODE.SelectedIndex = 0
        form.TextBox_APN.Text = "internet.example"
        form.TextBox_User.Text = "user1"
        form.TextBox_Pass.Text = "pass1"
        form.TextBox_IP.Text = "127.0.0.1"
        form.TextBox_APN_Port.Text = "8080"
    End Sub

    <Fact>
    Public Sub ApplyThenClearThenReadGivesTheSettingsBack()
        Ui.Act(Sub()
                   FillSettings()
                   form.Button_APLLY_SETTINGS.PerformClick()
               End Sub)
        Assert.EndsWith("'ALL DONE" & vbCrLf, Ui.Read(Function() form.TextBox_INPUT.Text))

        ' CLEAR asks for confirmation first (PaneTests checks its CLEAR LOG? prompt), so OK is set
        ' up before the click; the joined text of the three fields is empty only if all three were
        ' cleared.
        Ui.Answer("OK")
        Ui.Act(Sub() form.Button_CLEAR.PerformClick())
        Assert.Equal("", Ui.Read(Function() form.TextBox_SMS_NUMBER.Text & form.TextBox_APN_Port.Text & form.TextBox_RADIUS.Text))

        Ui.Act(Sub()
                   ' The tick is taken off before READ, so the True expected below can only come
                   ' from the value the unit stored, not from the state FillSettings left.
                   form.CheckBox_SMS_CENTER.Checked = False
                   form.RadioButton_SETTINGS.Checked = True
                   form.Button_READ_SETTINGS.PerformClick()
               End Sub)
        ' Indexes and the check state are turned into strings so that all fourteen fields compare
        ' as one array, in the same order as the expected values.
        Dim fields = Ui.Read(Function() {form.TextBox_SMS_NUMBER.Text, form.CheckBox_SMS_CENTER.Checked.ToString(), form.TextBox_SMS_CENTER.Text,
                                         form.TextBox_SMS_FRQ.Text, form.TextBox_RADIUS.Text, form.ComboBox_OUT1.SelectedIndex.ToString(),
                                         form.ComboBox_ONTIME_OUT1.SelectedIndex.ToString(), form.ComboBox_MEM.SelectedIndex.ToString(),
                                         form.ComboBox_DATA_MODE.SelectedIndex.ToString(), form.TextBox_APN.Text, form.TextBox_User.Text,
                                         form.TextBox_Pass.Text, form.TextBox_IP.Text, form.TextBox_APN_Port.Text})
        Assert.Equal({"+385911234567", "True", "+385980001234", "300", "1000", "2", "5", "3", "0",
                      "internet.example", "user1", "pass1", "127.0.0.1", "8080"}, fields)
    End Sub

    <Fact>
    Public Sub ApplyWithAMissingOrBadFieldAsksForItAndWritesNothing()
        ' Each key is the one message APPLY must show, and each action breaks a single field: an
        ' empty IP, a port with a letter in it, a negative frequency and no interval selected.
        Dim faults As New Dictionary(Of String, Action) From {
            {"ENTER IP ADDRESS", Sub() form.TextBox_IP.Text = ""},
            {"ENTER TCP PORT", Sub() form.TextBox_APN_Port.Text = "80a0"},
            {"ENTER SMS FRQ", Sub() form.TextBox_SMS_FRQ.Text = "-5"},
            {"SELECT MEMORY RECORD INTERVAL", Sub() form.ComboBox_MEM.SelectedIndex = -1}}
        ' FillSettings runs again on every pass, so the field broken on the pass before is valid
        ' again and only one fault is present at a time.
        For Each fault In faults
            Ui.Act(Sub()
                       FillSettings()
                       fault.Value.Invoke()
                   End Sub)
            Dim before = Ui.Read(Function() form.TextBox_INPUT.TextLength)
            Ui.Answer("OK")
            Ui.Act(Sub() form.Button_APLLY_SETTINGS.PerformClick())
            Assert.Equal({fault.Key}, Ui.Messages)
            ' No new lines in the box means nothing was sent to the unit for the refused APPLY.
            Assert.Empty(NewLines(before))
        Next
    End Sub

    <Fact>
    Public Sub DownloadMemoryShowsAndLogsTheRecordsUntil255()
        ' The tracking unit stub answers each memory request with the next non-blank line of
        ' memory.txt, so these three come back in order; NO FIX counts as an ordinary record.
        File.WriteAllLines(Path.Combine(Ui.WorkDir, "memory.txt"), {"101010,45.100000,15.200000,120.5m", "NO FIX", "101030,45.100200,15.200300,121.0m"})
        Dim before = Ui.Read(Function() form.TextBox_INPUT.TextLength)
        Ui.Answer("OK")
        Ui.Act(Sub() form.RadioButton_DOWNLOAD_MEMORY.Checked = True)
        Ui.Act(Sub() form.RadioButton1.Checked = True)
        ' Lines starting with an apostrophe are the form's own status lines; only the rest are
        ' records.
        Dim records = NewLines(before).Where(Function(line) Not line.StartsWith("'")).ToArray()
        Assert.Equal({"101010,45.100000,15.200000,120.5m", "NO FIX", "101030,45.100200,15.200300,121.0m"}, records)
        ' '255 is what the stub answers once its queue of records is empty, so the download ends
        ' with it.
        Assert.Equal("'255", NewLines(before).Last())
        ' temp.log ends with the last record, the request for the next one (command 99, &H63 in
        ' the stub) and the '255 that answered it.
        Dim log = File.ReadAllLines(Path.Combine(Ui.WorkDir, "temp.log"))
        Assert.Equal({"101030,45.100200,15.200300,121.0m", "'S: 99", "'255"}, log.Skip(log.Length - 3))

        ' A unit that stops answering ends the download after one unanswered request.
        UsbHid.hidDisconnect()
        ' With the unit disconnected the stub refuses every write and queues no answer, so the
        ' click has to end on its own.
        before = Ui.Read(Function() form.TextBox_INPUT.TextLength)
        Ui.Answer("OK")
        ' BeginInvoke rather than Ui.Act lets this thread give up after 30 seconds, so a download
        ' that waits forever fails the test instead of hanging it.
        Dim download = form.BeginInvoke(New Action(Sub() form.RadioButton_DOWNLOAD_MEMORY.Checked = True))
        Dim ended = download.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(30))
        Assert.True(ended)
        Ui.Act(Sub()
                   ' ConnectToHID runs before the form goes idle, so the shared form has the unit
                   ' again for the tests that follow.
                   HIDDLLInterface.ConnectToHID(form)
                   form.RadioButton1.Checked = True
               End Sub)
        ' Only the download request (command 2 in the stub) and a single poll (99) are logged,
        ' with no '255, since nothing answered.
        Assert.Equal({"'S: 2", "'S: 99"}, NewLines(before))
    End Sub

    <Fact>
    Public Sub FormatMemoryLeavesNothingToDownload()
        ' OK answers the format confirmation; the stub empties memory.txt on command 1.
        Ui.Answer("OK")
        Ui.Act(Sub() form.RadioButton_FORMAT_MEMORY.Checked = True)
        Assert.Equal({"FORMAT MEMORY - ARE YOU SURE"}, Ui.Messages)
        Dim before = Ui.Read(Function() form.TextBox_INPUT.TextLength)
        Ui.Answer("OK")
        Ui.Act(Sub() form.RadioButton_DOWNLOAD_MEMORY.Checked = True)
        Ui.Act(Sub() form.RadioButton1.Checked = True)
        ' After formatting, the download shows no records, whatever earlier tests wrote to
        ' memory.txt, and only status lines ending in '255.
        Assert.Empty(NewLines(before).Where(Function(line) Not line.StartsWith("'")))
        Assert.Equal("'255", NewLines(before).Last())
    End Sub

    <Fact>
    Public Sub CancelledDownloadAndFormatSendNothing()
        Dim before = Ui.Read(Function() form.TextBox_INPUT.TextLength)
        ' Cancel on the download prompt leaves the form on the idle button.
        Ui.Answer("Cancel")
        Ui.Act(Sub() form.RadioButton_DOWNLOAD_MEMORY.Checked = True)
        Assert.True(Ui.Read(Function() form.RadioButton1.Checked))
        Ui.Answer("Cancel")
        Ui.Act(Sub() form.RadioButton_FORMAT_MEMORY.Checked = True)
        Assert.Equal({"FORMAT MEMORY - ARE YOU SURE"}, Ui.Messages)
        Assert.True(Ui.Read(Function() form.RadioButton1.Checked))
        ' Neither cancelled action added a line to the box, so nothing was asked of the unit.
        Assert.Empty(NewLines(before))
    End Sub

    <Fact>
    Public Sub RealTime1ShowsTheUnitsLinesOnEachTick()
        ' The stub answers the start of real-time mode 1 with the first line and each poll with
        ' the next, wrapping round; the second line showing up proves that at least one poll
        ' happened.
        File.WriteAllLines(Path.Combine(Ui.WorkDir, "realtime1.txt"), {"111111,45.000001,15.000001,100.0m", "111113,45.000002,15.000002,101.0m"})
        Dim before = Ui.Read(Function() form.TextBox_INPUT.TextLength)
        Ui.Act(Sub() form.RadioButton_REAL_TIME.Checked = True)
        Assert.True(Ui.WaitFor(Function() form.TextBox_INPUT.Text.Contains("111113,45.000002,15.000002,101.0m")))
        Ui.Act(Sub() form.RadioButton1.Checked = True)
        ' Take(2) is used because the stub cycles through the file, so more copies may arrive
        ' before the idle button is selected.
        Dim lines = NewLines(before).Where(Function(line) Not line.StartsWith("'")).Take(2)
        Assert.Equal({"111111,45.000001,15.000001,100.0m", "111113,45.000002,15.000002,101.0m"}, lines)
    End Sub

    <Fact>
    Public Sub RealTime2ShowsTheUnitsStatusLinesOnEachTick()
        Dim status = "'FIX V,UTC:121212,LAT:4500.0600,N,LONG:01500.1200,E,ALT:99.50,0,0,BAT:4.00,SIQ:-70dBm"
        ' With a single line, the stub answers the start and every poll with the same text, so
        ' seeing it twice as a whole line proves a second tick.
        File.WriteAllLines(Path.Combine(Ui.WorkDir, "realtime2.txt"), {status})
        Dim before = Ui.Read(Function() form.TextBox_INPUT.TextLength)
        Ui.Act(Sub() form.RadioButton_RT_ALL.Checked = True)
        Assert.True(Ui.WaitFor(Function() form.TextBox_INPUT.Text.Split({vbCrLf}, StringSplitOptions.None).Count(Function(line) line = status) = 2))
        ' Going idle leaves the shared form ready for the next test.
        Ui.Act(Sub() form.RadioButton1.Checked = True)
    End Sub

End Class
