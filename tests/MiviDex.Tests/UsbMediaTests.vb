Imports System.Drawing

' Jobs 5 to 8: "Valider" formats the chosen drive with DiskPart, then 7-Zip unpacks the ISO and
' the boot files onto it. A folder stands for the drive, since Mono lists no removable drive.
Public Class UsbMediaTests
    Private ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "mividex-test")
    Private ReadOnly Drive As String = Path.Combine(Work, "drive") & "/"
    Private ReadOnly Shown As New System.Text.StringBuilder()

    Private Function MakeIso(ParamArray files As String()) As String
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Drive)
        For Each name In files
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Work, "iso", name)))
            File.WriteAllText(Path.Combine(Work, "iso", name), name)
        Next
        Dim iso = Path.Combine(Work, "image.iso")
        Process.Start("genisoimage", "-quiet -J -r -o """ & iso & """ """ & Path.Combine(Work, "iso") & """").WaitForExit()
        Return iso
    End Function

    ' Form1 with the ISO chosen and the drive in the drop-down, after "Valider" has run to its end.
    Private Function Valider(iso As String, Optional ntfs As Boolean = False) As Form1
        InstallStubs()
        Dim form = ShowForm1()
        AddHandler form.TxtCons.TextChanged, Sub() Shown.AppendLine(form.TxtCons.Text)
        form.OpenFileDialogIso.FileName = iso
        form.GrpbUSB.Enabled = True
        form.CmbUsbDisks.Items.Add(Drive)
        form.CmbUsbDisks.SelectedIndex = 0
        If ntfs Then form.RdBNTFS.Checked = True
        Click(form.BtnValidDisk)
        Assert.True(form.Timer1.Enabled)
        Pump(Function() form.FlatClose1.Visible)
        Return form
    End Function

    Private Function Script() As String()
        Return File.ReadAllLines(Path.Combine(Bin, "diskpart_cmd.txt"))
    End Function

    <Fact>
    Sub Valider_WithMarkerFile_FormatsUnpacksAndAddsBootFiles()
        Dim form = Valider(MakeIso("setup.exe", "sources/mividex.xml"))
        Try
            Dim letter = Drive.Substring(0, Drive.Length - 2)
            Assert.Equal({"select volume " & letter, "clean", "create partition primary", "format fs=fat32 quick", "active", "assign letter=" & letter, "exit"}, Script())
            Assert.Contains("DISKPART> format fs=fat32 quick", Shown.ToString())
            Assert.Contains("Everything is Ok", Shown.ToString())
            Assert.Equal("setup.exe", File.ReadAllText(Drive & "setup.exe"))
            Assert.True(File.Exists(Drive & "efi/boot/README.txt"))
            Assert.Equal({"Votre média USB est prêt, vous pouvez l'éjecter."}, Dialogs)
            Assert.Equal("Opération terminée. Vous pouvez quitter l'application.", form.LbWelcome.Text)
            Assert.Equal("Merci d'avoir utilisé cet outil :)", form.TxtCons.Text)
            Assert.False(form.PGB.Visible)
        Finally
            CloseForm1(form)
        End Try
    End Sub

    <Fact>
    Sub Valider_NtfsWithoutMarkerFile_AddsNoBootFiles()
        Dim form = Valider(MakeIso("setup.exe"), ntfs:=True)
        Try
            Assert.False(form.LbInfoSize.Visible)
            Assert.Equal("format fs=ntfs quick", Script()(3))
            Assert.True(File.Exists(Drive & "setup.exe"))
            Assert.False(Directory.Exists(Drive & "efi"))
            Assert.Equal("Merci d'avoir utilisé cet outil :)", form.TxtCons.Text)
        Finally
            CloseForm1(form)
        End Try
    End Sub

    <Fact>
    Sub Valider_FileThatIsNoIso_ReportsError()
        MakeIso()
        File.WriteAllText(Path.Combine(Work, "image.iso"), "no image")
        Dim form = Valider(Path.Combine(Work, "image.iso"))
        Try
            Assert.Equal({"Une erreur est survenue."}, Dialogs)
            Assert.Equal(Color.Maroon, form.TxtCons.BackColor)
            Assert.False(form.PGB.Visible)
        Finally
            CloseForm1(form)
        End Try
    End Sub

    <Fact>
    Sub Valider_WithoutDrive_OnlyWarns()
        InstallStubs()
        File.Delete(Path.Combine(Bin, "diskpart_cmd.txt"))
        Dim form = ShowForm1()
        Try
            form.GrpbUSB.Enabled = True
            Click(form.BtnValidDisk)
            Pump(Function() Dialogs.Count > 0)
            Assert.Equal({"Veuillez sélectionner un disque USB à formater !"}, Dialogs)
            Assert.True(form.GrpbUSB.Enabled)
            Assert.False(File.Exists(Path.Combine(Bin, "diskpart_cmd.txt")))
        Finally
            CloseForm1(form)
        End Try
    End Sub

    <Fact>
    Sub FileSystemChoice_ShowsFat32Warning()
        InstallStubs()
        Dim form = ShowForm1()
        Try
            form.RdBNTFS.Checked = True
            Assert.False(form.LbInfoSize.Visible)
            form.RdBFat32.Checked = True
            Assert.True(form.LbInfoSize.Visible)
        Finally
            CloseForm1(form)
        End Try
    End Sub

    <Fact>
    Sub Timer_CountsSecondsAndMovesProgress()
        InstallStubs()
        Dim form = ShowForm1()
        Try
            form.Timer1.Enabled = True
            Raise(form.Timer1, "OnTick", EventArgs.Empty)
            Assert.Equal("1", form.LbChrono.Text)
            form.LbChrono.Text = "84"
            Raise(form.Timer1, "OnTick", EventArgs.Empty)
            Assert.Equal(3, form.PGB.Value)
            form.LbChrono.Text = "144"
            Raise(form.Timer1, "OnTick", EventArgs.Empty)
            Assert.Equal(ProgressBarStyle.Marquee, form.PGB.Style)
            Assert.False(form.Timer1.Enabled)
        Finally
            CloseForm1(form)
        End Try
    End Sub
End Class
