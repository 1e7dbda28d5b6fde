' Stand-in for the GPS-GSM tracking unit on the USB cable, a device. It answers every report with
' one line of text: it keeps the settings written to it and gives them back when read, and its
' memory records and real-time lines come from memory.txt, realtime1.txt and realtime2.txt in the
' working directory, which a tester can replace. Formatting empties memory.txt.
Imports System.IO
Imports System.Text

Friend Class TrackingUnit

    Public Const VendorID As Integer = &H1781
    Public Const ProductID As Integer = &H7F0

    ' Each read command and the write command of the same setting.
    Private Shared ReadOnly WriteCommandOf As New Dictionary(Of Byte, Byte) From {
        {3, 4}, {5, 6}, {7, 8}, {9, &HB}, {10, &HC}, {17, &H12}, {19, &H14}, {21, &H16},
        {23, &H1B}, {24, &H1C}, {25, &H1D}, {26, &H1E}, {31, &H20}, {33, &H22}, {35, &H24},
        {37, &H26}, {39, &H28}, {41, &H2B}, {42, &H2C}}
    Private Shared ReadOnly TextSettings As Byte() = {4, 6, &H22, &H24, &H26, &H28}
    Private Shared ReadOnly ByteSettings As Byte() = {8, &HB, &HC, &H12, &H14, &H16, &H1B, &H1C, &H1D, &H1E, &H20, &H2B, &H2C}

    Private ReadOnly settings As New Dictionary(Of Byte, String)()
    Private ReadOnly text As New StringBuilder()
    Private writing As Byte             ' the setting whose value comes next, 0 for none
    Private records As Queue(Of String) ' the memory download in progress
    Private lines As String() = {}      ' the real-time mode's lines
    Private nextLine As Integer

    Public Function Answer(ByVal data As Byte) As String
        If Array.IndexOf(TextSettings, writing) >= 0 Then
            ' &HD ends the text; the &HFF after it comes as a command of its own.
            If data <> &HD Then
                text.Append(ChrW(data))
                Return "'OK"
            End If
            settings(writing) = text.ToString()
            writing = 0
        ElseIf writing <> 0 Then
            settings(writing) = data.ToString()
            writing = 0
        ElseIf WriteCommandOf.ContainsKey(data) Then
            Dim value As String = Nothing
            If Not settings.TryGetValue(WriteCommandOf(data), value) Then
                value = If(Array.IndexOf(TextSettings, WriteCommandOf(data)) >= 0, "", "0")
            End If
            Return "'R:" & value
        ElseIf Array.IndexOf(TextSettings, data) >= 0 OrElse Array.IndexOf(ByteSettings, data) >= 0 Then
            writing = data
            text.Clear()
        ElseIf data = 1 Then
            File.WriteAllText(DataFile("memory.txt"), "")
        ElseIf data = 2 Then
            records = New Queue(Of String)(ReadLines("memory.txt"))
        ElseIf data = &H63 AndAlso records IsNot Nothing Then
            If records.Count > 0 Then Return records.Dequeue()
            records = Nothing
            Return "'255"
        ElseIf data >= &HD AndAlso data <= &H10 Then
            ' Real time mode 1 (&HD) or 2 (&HE) answers with the mode's first line, and each poll
            ' (&HF, &H10) with the next one.
            If data <= &HE Then
                lines = ReadLines(If(data = &HD, "realtime1.txt", "realtime2.txt"))
                nextLine = 0
            End If
            If lines.Length = 0 Then Return "NO FIX"
            nextLine += 1
            Return lines((nextLine - 1) Mod lines.Length)
        End If
        Return "'OK"
    End Function

    Private Shared Function DataFile(ByVal name As String) As String
        Return Path.Combine(Directory.GetCurrentDirectory(), name)
    End Function

    Private Shared Function ReadLines(ByVal name As String) As String()
        If Not File.Exists(DataFile(name)) Then Return New String() {}
        Return Array.FindAll(File.ReadAllLines(DataFile(name)), Function(line) line.Trim() <> "")
    End Function

End Class
