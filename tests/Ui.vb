Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's main form, started once for the whole run on a UI thread of its own, in a
''' temporary working directory, the way the program starts it. Its message boxes and file dialogs
''' are answered by a timer on that thread, as a user would answer them.
''' </summary>
Friend Module Ui

    Friend ReadOnly WorkDir As String = Path.Combine(Path.GetTempPath(), "gardetro-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly Messages As New List(Of String)()
    Private ReadOnly Answers As New Queue(Of String)()
    Private ReadOnly Started As New Lazy(Of GARVEVEL_APP)(AddressOf Start)
    Private WithEvents DialogTimer As System.Windows.Forms.Timer

    Friend ReadOnly Property Form As GARVEVEL_APP
        Get
            Return Started.Value
        End Get
    End Property

    Private Function Start() As GARVEVEL_APP
        Directory.CreateDirectory(WorkDir)
        For Each name In {"1.txt", "memory.txt", "realtime1.txt", "realtime2.txt"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(WorkDir, name))
        Next
        ' A log over 3 MB, which the form offers to clear when it is shown; the timer answers OK.
        File.WriteAllLines(Path.Combine(WorkDir, "temp.log"), Enumerable.Repeat(New String("x"c, 99), 36000))
        Directory.SetCurrentDirectory(WorkDir)
        Dim mainForm As GARVEVEL_APP = Nothing
        Dim ready As New ManualResetEventSlim()
        Dim thread As New Thread(
            Sub()
                Dim started As EventHandler = Nothing
                started = Sub()
                              If mainForm Is Nothing Then
                                  mainForm = Global.GARDETRO.My.MyProject.Forms.GARVEVEL_APP
                                  DialogTimer = New System.Windows.Forms.Timer() With {.Interval = 100, .Enabled = True}
                              End If
                              ' Ready once the dialogs of the start are answered.
                              If Application.OpenForms.Count > 1 Then Return
                              RemoveHandler Application.Idle, started
                              ready.Set()
                          End Sub
                AddHandler Application.Idle, started
                Global.GARDETRO.My.MyProject.Application.Run(New String() {})
            End Sub) With {.IsBackground = True}
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        ready.Wait()
        Return mainForm
    End Function

    ''' <summary>
    ''' Runs the action on the UI thread and waits for it.
    ''' </summary>
    Friend Sub Act(ByVal action As Action)
        Form.Invoke(action)
    End Sub

    Friend Function Read(Of T)(ByVal reader As Func(Of T)) As T
        Return CType(Form.Invoke(reader), T)
    End Function

    ''' <summary>
    ''' Waits, with the UI thread running, until the condition holds or the time is up.
    ''' </summary>
    Friend Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do Until Read(condition)
            If DateTime.Now > deadline Then Return False
            Thread.Sleep(100)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Queues the answers for the next dialogs: a button's text, or a file name for a file dialog.
    ''' A dialog with no answer queued is answered with OK.
    ''' </summary>
    Friend Sub Answer(ParamArray ByVal texts() As String)
        SyncLock Answers
            Answers.Clear()
            Messages.Clear()
            For Each reply In texts
                Answers.Enqueue(reply)
            Next
        End SyncLock
    End Sub

    Private Sub DialogTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles DialogTimer.Tick
        For Each dialog As Form In Application.OpenForms
            Dim buttons = AllControls(dialog).OfType(Of Button)().ToList()
            If TypeOf dialog Is GARVEVEL_APP OrElse Not dialog.Visible OrElse buttons.Count = 0 Then Continue For
            Dim answer As String = "OK"
            SyncLock Answers
                If Answers.Count > 0 Then answer = Answers.Dequeue()
                Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Messages.Add(If(message Is Nothing, dialog.Text, CStr(message.GetValue(dialog))))
            End SyncLock
            Dim fileName = AllControls(dialog).OfType(Of ComboBox)().FirstOrDefault(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown AndAlso box.GetType() Is GetType(ComboBox))
            If fileName IsNot Nothing AndAlso answer.Contains(".") Then
                fileName.Text = answer
                answer = If(dialog.Text.StartsWith("Save"), "Save", "Open")
            End If
            buttons.First(Function(button) button.Text.Replace("&", "") = answer).PerformClick()
            Return
        Next
    End Sub

    Private Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(child) {child}.Concat(AllControls(child)))
    End Function

End Module
