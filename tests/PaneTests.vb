Imports Microsoft.VisualBasic.PowerPacks

''' <summary>
''' The menu and panes that need no unit: SETTINGS, CLEAR, COM port ENABLE and the idle button.
''' </summary>
Public Class PaneTests

    Private ReadOnly form As GARVEVEL_APP = Ui.Form

    ''' <summary>
    ''' Finds a bar among the shapes of ShapeContainer1 by its Name; First throws if no shape has
    ''' that name.
    ''' </summary>
    Private Function Bar(ByVal name As String) As RectangleShape
        Return CType(form.Controls("ShapeContainer1"), ShapeContainer).Shapes.OfType(Of RectangleShape)().First(Function(shape) shape.Name = name)
    End Function

    ''' <summary>
    ''' Distinct reduces the fifteen Enabled values to {True} when all are on, {False} when all are
    ''' off, and two values when they differ; TextBox_SMS_CENTER is left out because it follows its
    ''' own checkbox.
    ''' </summary>
    Private Function SettingsEnabled() As Boolean()
        Return Ui.Read(Function() New Control() {form.Button_READ_SETTINGS, form.Button_APLLY_SETTINGS, form.ComboBox_OUT1,
                                                 form.ComboBox_ONTIME_OUT1, form.ComboBox_MEM, form.ComboBox_DATA_MODE,
                                                 form.TextBox_SMS_NUMBER, form.TextBox_SMS_FRQ, form.TextBox_RADIUS,
                                                 form.CheckBox_SMS_CENTER, form.TextBox_APN, form.TextBox_User,
                                                 form.TextBox_Pass, form.TextBox_IP, form.TextBox_APN_Port}.Select(Function(field) field.Enabled).Distinct().ToArray())
    End Function

    <Fact>
    Public Sub SettingsEnablesTheSettingsPaneAndTheCentreBoxFollowsItsTick()
        Ui.Act(Sub()
                   form.CheckBox_SMS_CENTER.Checked = False
                   ' The tick is removed first, so the SETTINGS pane opens with the centre box
                   ' disabled.
                   form.RadioButton_SETTINGS.Checked = True
               End Sub)
        Assert.Equal({True}, SettingsEnabled())
        Assert.False(Ui.Read(Function() form.TextBox_SMS_CENTER.Enabled))
        Ui.Act(Sub() form.CheckBox_SMS_CENTER.Checked = True)
        Assert.True(Ui.Read(Function() form.TextBox_SMS_CENTER.Enabled))

        ' The idle button disables the pane again, and the centre box with it, whatever the tick.
        Ui.Act(Sub() form.RadioButton1.Checked = True)
        Assert.Equal({False}, SettingsEnabled())
        Assert.False(Ui.Read(Function() form.TextBox_SMS_CENTER.Enabled))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheBoxAndFieldsOnlyWhenConfirmed()
        Ui.Act(Sub()
                   form.RadioButton_SETTINGS.Checked = True
                   form.TextBox_INPUT.AppendText("123519,48.117300,11.516667,545.4m" & vbCrLf)
                   form.TextBox_SMS_NUMBER.Text = "+385911234567"
                   form.TextBox_RADIUS.Text = "500"
                   form.ComboBox_MEM.SelectedIndex = 2
               End Sub)
        ' Cancel on CLEAR LOG? must leave the fields, the selection and the SETTINGS pane as they
        ' were.
        Ui.Answer("Cancel")
        Ui.Act(Sub() form.Button_CLEAR.PerformClick())
        Assert.Equal({"CLEAR LOG?"}, Ui.Messages)
        Assert.Equal({"+385911234567", "500", "2", "True"}, Ui.Read(Function() {form.TextBox_SMS_NUMBER.Text, form.TextBox_RADIUS.Text, form.ComboBox_MEM.SelectedIndex.ToString(), form.RadioButton_SETTINGS.Checked.ToString()}))

        Ui.Answer("OK")
        Ui.Act(Sub() form.Button_CLEAR.PerformClick())
        ' OK empties the box and the fields, deselects the interval (-1) and switches to the idle
        ' button, which disables the pane.
        Assert.Equal({"", "", "", "-1", "True"}, Ui.Read(Function() {form.TextBox_INPUT.Text, form.TextBox_SMS_NUMBER.Text, form.TextBox_RADIUS.Text, form.ComboBox_MEM.SelectedIndex.ToString(), form.RadioButton1.Checked.ToString()}))
        Assert.Equal({False}, SettingsEnabled())
    End Sub

    <Fact>
    Public Sub ComEnableAsksForAPortThenForABaudRateAndSaysWhenThePortWontOpen()
        Ui.Act(Sub()
                   ' With neither list selected, ticking ENABLE shows Select COM Port and takes
                   ' the tick off again.
                   form.ComboBox_COM.SelectedIndex = -1
                   form.ComboBox_Baud.SelectedIndex = -1
               End Sub)
        Ui.Answer("OK")
        Ui.Act(Sub() form.CheckBox_COM.Checked = True)
        Assert.Equal({"Select COM Port"}, Ui.Messages)
        Assert.False(Ui.Read(Function() form.CheckBox_COM.Checked))

        ' A port alone is still not enough: the baud rate is asked for next.
        Ui.Act(Sub() form.ComboBox_COM.SelectedIndex = 0)
        Ui.Answer("OK")
        Ui.Act(Sub() form.CheckBox_COM.Checked = True)
        Assert.Equal({"Select Baud Rate"}, Ui.Messages)
        Assert.False(Ui.Read(Function() form.CheckBox_COM.Checked))

        ' A port that was listed at the start and is gone now.
        Ui.Act(Sub()
                   ' Items.Add returns the new item's index, so this selects a port name that
                   ' exists only in the list; opening it fails, and the form says so in the box
                   ' rather than in a message.
                   form.ComboBox_COM.SelectedIndex = form.ComboBox_COM.Items.Add("/dev/ttyGONE0")
                   form.ComboBox_Baud.SelectedIndex = 3
                   form.CheckBox_COM.Checked = True
               End Sub)
        Assert.EndsWith("'Can't open Serial Port" & vbCrLf, Ui.Read(Function() form.TextBox_INPUT.Text))
        ' Unticking leaves COM off for the tests that follow on the shared form.
        Ui.Act(Sub() form.CheckBox_COM.Checked = False)
    End Sub

    <Fact>
    Public Sub IdleButtonEmptiesBothBars()
        Ui.Act(Sub()
                   form.RadioButton_SETTINGS.Checked = True
                   ' The bars are sized directly through ResizeBattery and ResizeSignal; a battery
                   ' value of 120 gives a height of 120.
                   form.ResizeBattery(120)
                   form.ResizeSignal(200)
               End Sub)
        Assert.Equal(120, Ui.Read(Function() Bar("RectangleShape10").Size.Height))
        Ui.Act(Sub() form.RadioButton1.Checked = True)
        ' Selecting the idle button sets both heights to 0.
        Assert.Equal({0, 0}, Ui.Read(Function() {Bar("RectangleShape10").Size.Height, Bar("RectangleShape12").Size.Height}))
    End Sub

End Class
