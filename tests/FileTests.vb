Imports System.IO

''' <summary>
''' SAVE FILE and OPEN FILE.
''' </summary>
Public Class FileTests

    Private ReadOnly form As GARVEVEL_APP = Ui.Form

    ''' <summary>
    ''' The three answers go, in order, to the SAVE DATA TO FILE confirmation, the file name prompt
    ''' and the FILE SAVED notice; only messages mentioning FILE are compared.
    ''' </summary>
    Private Sub Save(ByVal name As String)
        Ui.Answer("OK", name, "OK")
        Ui.Act(Sub() form.RadioButton_SAVE.Checked = True)
        Assert.Equal({"SAVE DATA TO FILE", "FILE SAVED"}, Ui.Messages.Where(Function(message) message.Contains("FILE")))
    End Sub

    ''' <summary>
    ''' Box content that mixes a status line, records, NO FIX, an empty line, a $GPRMC sentence and
    ''' a record whose altitude has no decimals.
    ''' </summary>
    Private Sub Fill()
        Ui.Act(Sub() form.TextBox_INPUT.Text = "'S: 99" & vbCrLf & "101010,45.100000,15.200000,120.5m" & vbCrLf & "NO FIX" & vbCrLf & vbCrLf &
                                               "$GPRMC,101010,A,4506.0000,N,01512.0000,E,1,1,010101,1,W*00" & vbCrLf &
                                               "101030,45.100200,15.200300,121m" & vbCrLf)
    End Sub

    <Fact>
    Public Sub SaveWritesTheDataLinesAndTheTrack()
        Fill()
        Save("trip.txt")
        Dim text = File.ReadAllLines(Path.Combine(Ui.WorkDir, "trip.txt"))
        ' The saved file carries a header line with the program name and version.
        Assert.Contains("GARVEVEL APP v.1.30", text.First(Function(line) line.Contains("GARVEVEL APP")))
        ' The filter leaves out status lines; the $GPRMC sentence is missing from the file, while
        ' the empty line is kept.
        Assert.Equal({"101010,45.100000,15.200000,120.5m", "NO FIX", "", "101030,45.100200,15.200300,121m"}, text.Where(Function(line) Not line.StartsWith("'")))
        Assert.Equal("'*********************************** END OF DATA *****************************", text(text.Length - 2))
        Assert.True(Ui.Read(Function() form.RadioButton1.Checked))

        ' The KML, named after the text file, gets one point per fix, longitude first and altitude
        ' with two decimals: 120.5m gives 120.50 and 121m gives 121.00; NO FIX gives none.
        Assert.Equal({"15.200000,45.100000,120.50", "15.200300,45.100200,121.00"}, Points("trip.kml"))
    End Sub

    <Fact>
    Public Sub SaveCancelledWritesNothing()
        Fill()
        Dim files = Directory.GetFiles(Ui.WorkDir).Length
        Ui.Answer("Cancel")
        Ui.Act(Sub() form.RadioButton_SAVE.Checked = True)
        Assert.Equal({"SAVE DATA TO FILE"}, Ui.Messages)
        ' Cancelling the first prompt creates no file in the work folder.
        Assert.Equal(files, Directory.GetFiles(Ui.WorkDir).Length)
        Assert.True(Ui.Read(Function() form.RadioButton1.Checked))
    End Sub

    <Fact>
    Public Sub OpenedFileEndingInALineBreakSavesAgain()
        ' A hand-written file, not one that SAVE made, whose text ends in CRLF.
        File.WriteAllText(Path.Combine(Ui.WorkDir, "own.txt"), "'my own trip file" & vbCrLf & "093000,43.508100,16.440200,12.0m" & vbCrLf & "NO FIX" & vbCrLf &
                                                              "093010,43.508300,16.440500,14.5m" & vbCrLf & "'*** END OF DATA ***" & vbCrLf)
        Ui.Act(Sub() form.TextBox_INPUT.Clear())
        Ui.Answer("own.txt")
        Ui.Act(Sub() form.RadioButton_Open_File.Checked = True)
        Assert.True(Ui.Read(Function() form.RadioButton1.Checked))
        Save("copy.txt")
        Dim text = File.ReadAllLines(Path.Combine(Ui.WorkDir, "copy.txt"))
        Assert.Equal({"093000,43.508100,16.440200,12.0m", "NO FIX", "093010,43.508300,16.440500,14.5m"}, text.Where(Function(line) Not line.StartsWith("'")))
        ' 12.0m and 14.5m become 12.00 and 14.50, the same conversion as for a box that was saved
        ' directly.
        Assert.Equal({"16.440200,43.508100,12.00", "16.440500,43.508300,14.50"}, Points("copy.kml"))
    End Sub

    Private Function Points(ByVal name As String) As IEnumerable(Of String)
        Dim kml = File.ReadAllText(Path.Combine(Ui.WorkDir, name))
        ' 13 is the length of <coordinates>; the text between the tags is split on CRLF only, and
        ' blank entries are dropped.
        Dim coordinates = kml.Substring(kml.IndexOf("<coordinates>") + 13, kml.IndexOf("</coordinates>") - kml.IndexOf("<coordinates>") - 13)
        Return coordinates.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(point) point.Trim()).Where(Function(point) point <> "")
    End Function

End Class
