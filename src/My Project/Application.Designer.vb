Namespace My
    ' The program's start: My.Application runs and makes Form1 its main form.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.MiviDex.Form1
        End Sub
    End Class
End Namespace
