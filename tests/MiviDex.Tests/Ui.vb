Imports System.Reflection
Imports System.Security.Principal

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Drives Form1 on the test's own thread: pumps its messages and answers the dialogs it opens.
Module Ui
    Private ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)
    Public ReadOnly Bin As String = Path.Combine(Path.GetTempPath(), "AUMCT", "bin")
    Public ReadOnly Dialogs As New List(Of String)
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private _closer As Timer
    Private _fileDialog As FileDialog
    Private _file As String
    Private _stopAt As String

    ' Thrown out of the message box that shows StopAt's message, so that nothing after it runs.
    Class StoppedAt
        Inherits Exception
    End Class

    Private Function FindRoot(dir As String) As String
        Return If(Directory.Exists(Path.Combine(dir, "stubs")), dir, FindRoot(Path.GetDirectoryName(dir.TrimEnd("/"c))))
    End Function

    ' What the self-extracting package and the start script set up: stubs' AUMCT folder in the
    ' temp folder, and DiskPart's stand-in on PATH.
    Sub InstallStubs()
        Process.Start("cp", "-r """ & Path.Combine(Root, "stubs", "AUMCT") & """ """ & Path.GetTempPath() & """").WaitForExit()
        Dim stubs = Path.Combine(Root, "stubs")
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(stubs) Then
            Environment.SetEnvironmentVariable("PATH", stubs & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
    End Sub

    ' Form1 shown as My.Application shows it, every message box it opens answered and recorded.
    Function ShowForm1() As Form1
        AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal)
        Dialogs.Clear()
        StartCloser()
        Dim form As New Form1()
        form.Show()
        Pump(Function() form.Visible)
        Return form
    End Function

    ' Runs test on Form1 shown with the stubs in place, then closes it.
    Sub WithForm1(test As Action(Of Form1))
        InstallStubs()
        Dim form = ShowForm1()
        Try
            test(form)
        Finally
            CloseForm1(form)
        End Try
    End Sub

    Sub CloseForm1(form As Form1)
        If Not form.IsDisposed Then form.Close()
        Pump(Function() form.IsDisposed)
        _closer.Dispose()
    End Sub

    ' The next time dialog shows, file is typed in its name box and its Open button pressed.
    Sub ChooseFile(dialog As FileDialog, file As String)
        _fileDialog = dialog
        _file = file
    End Sub

    Sub StopAt(message As String)
        _stopAt = message
    End Sub

    Private Sub StartCloser()
        _closer = New Timer With {.Interval = 100}
        AddHandler _closer.Tick, AddressOf AnswerDialogs
        _closer.Start()
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) Not TypeOf f Is Form1).ToList()
            If _fileDialog IsNot Nothing AndAlso box.Text = _fileDialog.Title Then
                Dim dialog = _fileDialog
                _fileDialog = Nothing
                CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = _file
                CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
                Continue For
            End If
            Dim text = box.GetType().GetField("msgbox_text", Hidden)
            Dialogs.Add(If(text Is Nothing, box.Text, CStr(text.GetValue(box))))
            box.DialogResult = DialogResult.OK
            If Dialogs.Last() = _stopAt Then
                _stopAt = Nothing
                _closer.Dispose() ' Mono never fires again a timer whose Tick threw.
                StartCloser()
                Throw New StoppedAt()
            End If
        Next
    End Sub

    Sub Pump(done As Func(Of Boolean), Optional seconds As Integer = 30)
        Dim limit = DateTime.Now.AddSeconds(seconds)
        While Not done() AndAlso DateTime.Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Assert.True(done(), "timed out")
    End Sub

    ' Raises an event the way the control's own input handling does, through its On... method.
    Sub Raise(target As Object, onEvent As String, e As EventArgs)
        target.GetType().GetMethod(onEvent, Hidden).Invoke(target, {e})
    End Sub

    Sub Click(control As Control)
        Raise(control, "OnClick", EventArgs.Empty)
    End Sub

    Function CallPrivate(form As Form1, name As String, ParamArray args As Object()) As Object
        Return GetType(Form1).GetMethod(name, Hidden).Invoke(form, args)
    End Function
End Module
