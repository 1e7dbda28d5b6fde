Imports System.IO

Public Class StartTests

    <Fact>
    Public Sub StartOpensTheWindowClearsTheLongLogAndFindsTheUnit()
        Dim form = Ui.Form
        Dim log = Path.Combine(Ui.WorkDir, "temp.log")
        ' Waits up to the default timeout until the form reports the unit as connected.
        Assert.True(Ui.WaitFor(Function() form.Button_BREO_M.Text = "GPS-GSM USB CONNECTED"))
        Assert.Equal(Color.Green, Ui.Read(Function() form.Button_BREO_M.BackColor))
        ' The seeded log is 36000 lines of 100 bytes each, about 3.6 MB, so dropping under 1048576
        ' bytes shows the clear offer was answered OK.
        Assert.True(Ui.WaitFor(Function() New FileInfo(log).Length < 1024 ^ 2))
        Dim firstLine = File.ReadAllLines(log)(0)
        Assert.StartsWith("'", firstLine)
        ' The rewritten log opens with an apostrophe followed by an en-US date.
        Assert.True(DateTime.TryParse(firstLine.Substring(1), Globalization.CultureInfo.GetCultureInfo("en-US"), Globalization.DateTimeStyles.None, Nothing))
    End Sub

End Class
