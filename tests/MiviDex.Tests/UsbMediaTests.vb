Imports System.Drawing

' "Valider" formats the chosen drive with DiskPart, then 7-Zip unpacks the ISO and
' the boot files onto it. A folder stands for the drive, since Mono lists no removable drive.
Public Class UsbMediaTests
    ''' <summary>
    ''' A scratch folder that MakeIso deletes and rebuilds for each test.
    ''' </summary>
    Private ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "mividex-test")
    ''' <summary>
    ''' Ends with a slash so that file names can be appended directly, as on a drive root.
    ''' </summary>
    Private ReadOnly Drive As String = Path.Combine(Work, "drive") & "/"
    ''' <summary>
    ''' Keeps every console text the run shows, because each new text replaces the last one.
    ''' </summary>
    Private ReadOnly Shown As New System.Text.StringBuilder()

    Private Function MakeIso(ParamArray files As String()) As String
        ' Starts from an empty folder so that files from an earlier test never end up in this
        ' image.
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Drive)
        For Each name In files
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Work, "iso", name)))
            ' Each file holds its own name, so after unpacking its content shows which file it
            ' came from.
            File.WriteAllText(Path.Combine(Work, "iso", name), name)
        Next
        Dim iso = Path.Combine(Work, "image.iso")
        ' Builds the image from the iso folder with Joliet and Rock Ridge names and waits for the
        ' tool to finish.
        Process.Start("genisoimage", "-quiet -J -r -o """ & iso & """ """ & Path.Combine(Work, "iso") & """").WaitForExit()
        Return iso
    End Function

    ' Chooses iso and the drive, clicks "Valider" and waits for the end of the run.
    Private Sub Valider(form As Form1, iso As String)
        AddHandler form.TxtCons.TextChanged, Sub() Shown.AppendLine(form.TxtCons.Text)
        form.OpenFileDialogIso.FileName = iso
        form.GrpbUSB.Enabled = True
        ' The folder path sits in the drive list where a drive letter would be.
        form.CmbUsbDisks.Items.Add(Drive)
        form.CmbUsbDisks.SelectedIndex = 0
        Click(form.BtnValidDisk)
        ' The timer is already running once the click returns, which shows the run has started.
        Assert.True(form.Timer1.Enabled)
        Pump(Function() form.FlatClose1.Visible)
    End Sub

    Private Function Script() As String()
        Return File.ReadAllLines(Path.Combine(Bin, "diskpart_cmd.txt"))
    End Function

    <Fact>
    Sub Valider_WithMarkerFile_FormatsUnpacksAndAddsBootFiles()
        Dim iso = MakeIso("setup.exe", "sources/mividex.xml")
        WithForm1(
            Sub(form)
                Valider(form, iso)
                ' Drops the last two characters of the folder path; for example, with /tmp/ as the
                ' temp folder, /tmp/mividex-test/drive/ gives /tmp/mividex-test/driv, the volume
                ' the script should name.
                Dim letter = Drive.Substring(0, Drive.Length - 2)
                ' The whole DiskPart script in order, with FAT32 as the default file system.
                Assert.Equal({"select volume " & letter, "clean", "create partition primary", "format fs=fat32 quick", "active", "assign letter=" & letter, "exit"}, Script())
                Assert.Contains("DISKPART> format fs=fat32 quick", Shown.ToString())
                Assert.Contains("Everything is Ok", Shown.ToString())
                Assert.Equal("setup.exe", File.ReadAllText(Drive & "setup.exe"))
                ' The boot files come with the marker file sources/mividex.xml in the image; the
                ' NTFS test, whose image lacks that file, finds no efi folder.
                Assert.True(File.Exists(Drive & "efi/boot/README.txt"))
                Assert.Equal({"Votre média USB est prêt, vous pouvez l'éjecter."}, Dialogs)
                Assert.Equal("Opération terminée. Vous pouvez quitter l'application.", form.LbWelcome.Text)
                Assert.Equal("Merci d'avoir utilisé cet outil :)", form.TxtCons.Text)
                Assert.False(form.PGB.Visible)
            End Sub)
    End Sub

    <Fact>
    Sub Valider_NtfsWithoutMarkerFile_AddsNoBootFiles()
        Dim iso = MakeIso("setup.exe")
        WithForm1(
            Sub(form)
                ' Choosing NTFS hides the FAT32 size note, and going back to FAT32 at the end
                ' shows it again.
                form.RdBNTFS.Checked = True
                Assert.False(form.LbInfoSize.Visible)
                Valider(form, iso)
                ' Only the fourth line of the script, the format line, changes with the file
                ' system.
                Assert.Equal("format fs=ntfs quick", Script()(3))
                Assert.True(File.Exists(Drive & "setup.exe"))
                Assert.False(Directory.Exists(Drive & "efi"))
                Assert.Equal("Merci d'avoir utilisé cet outil :)", form.TxtCons.Text)
                form.RdBFat32.Checked = True
                Assert.True(form.LbInfoSize.Visible)
            End Sub)
    End Sub

    <Fact>
    Sub Valider_FileThatIsNoIso_ReportsError()
        ' Called only for its clean scratch and drive folders; the empty image it builds is then
        ' overwritten with plain text.
        MakeIso()
        Dim notIso = Path.Combine(Work, "image.iso")
        File.WriteAllText(notIso, "no image")
        WithForm1(
            Sub(form)
                Valider(form, notIso)
                Assert.Equal({"Une erreur est survenue."}, Dialogs)
                Assert.Equal(Color.Maroon, form.TxtCons.BackColor)
                Assert.False(form.PGB.Visible)
            End Sub)
    End Sub

    ' An image cut short, as by an unfinished download, makes 7-Zip write an error line for each
    ' file it can't unpack: more than its error pipe holds.
    <Fact>
    Sub Valider_IsoCutShort_ShowsEachErrorAndEnds()
        ' 2000 files give a long error output, and cutting the image to a quarter of its length
        ' leaves most of them unreadable.
        Dim iso = MakeIso(Enumerable.Range(1, 2000).Select(Function(i) "sources/install_part_" & i & ".swm").ToArray())
        Using image = File.Open(iso, FileMode.Open)
            image.SetLength(image.Length \ 4)
        End Using
        WithForm1(
            Sub(form)
                Valider(form, iso)
                Assert.Equal({"Une erreur est survenue."}, Dialogs)
                ' An error line for a file from the middle is still shown, so the error lines were
                ' all read through and not lost.
                Assert.Contains("ERROR: Data Error : sources/install_part_999.swm", form.TxtCons.Text)
            End Sub)
    End Sub

    <Fact>
    Sub Valider_WithoutDrive_OnlyWarns()
        WithForm1(
            Sub(form)
                ' The script is deleted first, so that its absence afterwards proves none was
                ' written.
                File.Delete(Path.Combine(Bin, "diskpart_cmd.txt"))
                form.GrpbUSB.Enabled = True
                ' No drive is selected, so the click only warns and leaves the group enabled.
                Click(form.BtnValidDisk)
                Assert.Equal({"Veuillez sélectionner un disque USB à formater !"}, Dialogs)
                Assert.True(form.GrpbUSB.Enabled)
                Assert.False(File.Exists(Path.Combine(Bin, "diskpart_cmd.txt")))
            End Sub)
    End Sub

    <Fact>
    Sub Timer_CountsSecondsAndMovesProgress()
        WithForm1(
            Sub(form)
                form.Timer1.Enabled = True
                ' Each tick adds one second to the counter label.
                Raise(form.Timer1, "OnTick", EventArgs.Empty)
                Assert.Equal("1", form.LbChrono.Text)
                ' Jumping the counter tests later thresholds: the tick after 84 should bring the
                ' progress value to 3.
                form.LbChrono.Text = "84"
                Raise(form.Timer1, "OnTick", EventArgs.Empty)
                Assert.Equal(3, form.PGB.Value)
                ' The tick after 144 should switch the bar to marquee and stop the timer.
                form.LbChrono.Text = "144"
                Raise(form.Timer1, "OnTick", EventArgs.Empty)
                Assert.Equal(ProgressBarStyle.Marquee, form.PGB.Style)
                Assert.False(form.Timer1.Enabled)
            End Sub)
    End Sub
End Class
