' Builds a bootable USB drive from a chosen ISO image. On load it checks for the unpacked 7-Zip
' files in the temp folder, for administrator rights and for the OS version, and hides the USB
' group when any check fails. Picking an ISO either starts a thread that hashes it with MD5 and
' compares the hash to two known values, or goes straight to listing removable drives on a
' background worker. Validating a drive writes a diskpart script, then chains three workers:
' diskpart formats the volume, 7z extracts the ISO onto it, and on success a boot-file archive is
' extracted when a marker file exists. Console output of the tools streams into TxtCons, and
' worker code updates controls through Invoke on the UI thread.
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Security.Cryptography
Imports System.Security.Principal
Imports System.ComponentModel
Public Class Form1
    Dim identity = WindowsIdentity.GetCurrent()
    Dim principal = New WindowsPrincipal(identity)
    Dim isElevated As Boolean = principal.IsInRole(WindowsBuiltInRole.Administrator)
    ''' <summary>
    ''' Set in Form_Load to "x64" or "x86"; it names the subfolder of the temp bin directory that
    ''' 7z.exe is run from.
    ''' </summary>
    Dim OsType As String
    ''' <summary>
    ''' Drive letter without its ":\" suffix, e.g. "E:\" becomes "E"; used both to select the volume
    ''' and to reassign its letter in the diskpart script.
    ''' </summary>
    Private LUsbDisk As String
    Private LabelDisk As String = "Usb Install"

    ''' <summary>
    ''' Every tool and script path below is built as _tempPath &amp; "\AUMCT\bin\...", so the
    ''' package must already be unpacked there.
    ''' </summary>
    Private _tempPath As String = Path.GetTempPath()

    Dim th_MD5 As Thread
    Dim th_Extract As Thread
    ''' <summary>
    ''' Delegates used by SetResult and SetValue to re-enter themselves on the UI thread.
    ''' </summary>
    Private Delegate Sub GetResult(s As String)
    Private Delegate Sub GetValue(ByVal status As String, ByVal value As Integer)


    ''' <summary>
    ''' Each of the three checks hides GrpbUSB and appends " - Limité" on its own, so a limited
    ''' account on XP ends with the suffix twice.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'seven zip exist ?

        If File.Exists(_tempPath & "\AUMCT\bin\x86\7z.dll") Then

        Else
            'warning '
            MsgBox("Programme incomplet. Ne pas décompresser le SFX AUMCT manuellement. Il ne sera pas possible de créer un média USB.", MsgBoxStyle.Exclamation)
            GrpbUSB.Visible = False
            FormSkin1.Text = FormSkin1.Text & " - Limité"

        End If

        'user có quyền admin (windows 7 trở lên)
        If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) Then
        Else
            ' warning '
            MsgBox("Votre compte utilisateur est limité. Il ne sera pas possible de créer un média USB.", MsgBoxStyle.Exclamation)
            GrpbUSB.Visible = False
            FormSkin1.Text = FormSkin1.Text & " - Limité"
        End If


        'check du system ..
        If My.Computer.Info.OSFullName.Contains("Vista") Then
            'warning '
            MsgBox("Le support de Windows Vista n'est pas pris en charge pour le média USB !", MsgBoxStyle.Exclamation)
            GrpbUSB.Visible = False
            FormSkin1.Text = FormSkin1.Text & " - Limité"
        ElseIf My.Computer.Info.OSFullName.Contains("XP") Then
            'warning '
            MsgBox("Le support de Windows XP n'est pas pris en charge pour le média USB !", MsgBoxStyle.Exclamation)
            GrpbUSB.Visible = False
            FormSkin1.Text = FormSkin1.Text & " - Limité"
        Else

        End If

        ' get architecture (x86 / x64)
        If Environment.Is64BitOperatingSystem = True Then

            OsType = "x64"
        Else
            OsType = "x86"
        End If

        'version app
        TxtCons.Text = String.Format("Bravoto USB Media Creation Tool {0}", My.Application.Info.Version)

        TxtCons.Text = TxtCons.Text + Environment.NewLine & ""

    End Sub

    ''' <summary>
    ''' Kills every running process named 7z or diskpart, not only those started here, then deletes
    ''' the bin folder; On Error Resume Next keeps a locked or missing folder from raising.
    ''' </summary>
    Private Sub Form1_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        MsgBox("L'application va se fermer. Les tâches en cours vont s'arrêter, les processus '7-Zip' et 'Diskpart' seront terminés.", MsgBoxStyle.Exclamation)
        For Each p As Process In Process.GetProcessesByName("7z")
            p.Kill()
        Next
        For Each p As Process In Process.GetProcessesByName("diskpart")
            p.Kill()
        Next
        On Error Resume Next ' ignore error object 
        System.IO.Directory.Delete(_tempPath & "\AUMCT\bin", True) ' xoa
    End Sub


    ''' <summary>
    ''' Deletes the temp bin folder with errors ignored, the same delete the Closing handler
    ''' performs.
    ''' </summary>
    Private Sub FlatClose1_Click(sender As Object, e As EventArgs) Handles FlatClose1.Click

        On Error Resume Next ' ignore error object 
        System.IO.Directory.Delete(_tempPath & "\AUMCT\bin", True) ' xoa
    End Sub

    ''' <summary>
    ''' Called from the hashing thread; when off the UI thread it calls itself again through Invoke
    ''' with the same arguments, so the progress bar and label are only set on the UI thread.
    ''' </summary>
    Private Sub SetValue(ByVal status As String, ByVal value As Integer)

        If PGB.InvokeRequired Then
            Dim d As New GetValue(AddressOf SetValue)
            Me.Invoke(d, New Object() {status, value})
        Else
            PGB.Value = value
            LbWelcome.Text = status & " (" & value & " %)"

            If value > 100 Then Return

        End If
    End Sub

    'GET MD5
    Private Sub GetMD5()

        ' Runs on the hashing thread, so even showing the bar goes through Invoke.
        Invoke(New MethodInvoker(Sub() PGB.Visible = True))

        ' Read on the worker thread after BtnIsoPath_Click got OK from the dialog, so FileName
        ' holds the chosen ISO.
        Dim fileFullPath As String = OpenFileDialogIso.FileName

        Dim buffer(8191) As Byte
        Using fs As New FileStream(fileFullPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim count As Long = 0
            Dim totalSize As Long = fs.Length
            Using hashProvider As New MD5CryptoServiceProvider
                ' In Read mode every byte pulled through the CryptoStream is fed to the MD5
                ' transform, so the loop only drains the stream; the buffer contents are
                ' discarded.
                Using ch As New CryptoStream(fs, hashProvider, CryptoStreamMode.Read)
                    Dim received As Integer
                    Do
                        received = ch.Read(buffer, 0, buffer.Length)
                        count += received

                        ' An empty file would divide by zero below, so it reports 100 directly.
                        If totalSize = 0 Then

                            SetValue("Calcul du MD5 en cours...", 100)

                        Else
                            ' E.g. 1,073,741,824 bytes read of 4,294,967,296 gives 25; the Double
                            ' result is rounded into the Integer parameter.
                            SetValue("Calcul du MD5 en cours...", (count * 100) / totalSize)
                        End If

                    Loop While Not (received = 0)
                    ' The hash is read only after the stream reached its end and was closed.
                    ch.Close()
                    ' Lowercase hex without dashes, e.g. bytes 0A-1B give "0a1b"; SetResult
                    ' compares ignoring case, so uppercase constants still match.
                    SetResult(BitConverter.ToString(hashProvider.Hash).ToLower.Replace("-", String.Empty))
                End Using
            End Using

        End Using

    End Sub

    ''''''''''''''''''''''''''''''''
    '''''' proc output/errors
    ''''''''''''''''''''''''''''''''

    Function StartProcess(ByVal filename As String, ByVal arguments As String) As String

        ' Runs a console tool hidden with all three streams redirected; output and error lines
        ' both go to DisplayOutput, and the return value is the whole TxtCons text, earlier lines
        ' included.
        Dim Process1 As New Process
        AddHandler Process1.OutputDataReceived, AddressOf DisplayOutput
        AddHandler Process1.ErrorDataReceived, AddressOf DisplayOutput
        Process1.StartInfo.CreateNoWindow = True
        Process1.StartInfo.UseShellExecute = False
        ' Code page 850 decodes the console output so accented characters from the tools display
        ' correctly.
        Process1.StartInfo.StandardOutputEncoding = Encoding.GetEncoding(850)
        Process1.StartInfo.StandardErrorEncoding = Encoding.GetEncoding(850)
        Process1.StartInfo.RedirectStandardInput = True
        Process1.StartInfo.RedirectStandardOutput = True
        Process1.StartInfo.RedirectStandardError = True
        Process1.StartInfo.FileName = filename
        Process1.StartInfo.Arguments = arguments
        Process1.Start()
        ' Output events are then raised on TxtCons's UI thread, letting DisplayOutput append
        ' directly; it is set before BeginOutputReadLine, so no line arrives earlier.
        Process1.SynchronizingObject = TxtCons
        Process1.BeginOutputReadLine()
        Process1.BeginErrorReadLine()

        Dim EntreeStandardConsole As StreamWriter = Process1.StandardInput
        EntreeStandardConsole.WriteLine()

        ' With asynchronous output, WaitForExit() with no timeout also waits for the output and error
        ' streams to end. All lines are therefore in TxtCons before the return below.
        Process1.WaitForExit()
        Process1.Close()

        Return TxtCons.Text & Environment.NewLine
    End Function


    'Output stdout/stderr
    Private Sub DisplayOutput(ByVal sendingProcess As Object, ByVal output As DataReceivedEventArgs)

        ' When a stream closes, Data is Nothing, so each of the two streams adds one empty line at
        ' the end.
        TxtCons.AppendText(output.Data & vbCrLf)

    End Sub

    ''' <summary>
    ''' Every change moves the caret to the end and scrolls, keeping the latest tool output in view;
    ''' Refresh repaints at once while tools are running.
    ''' </summary>
    Private Sub TxtCons_TextChanged(sender As Object, e As EventArgs) Handles TxtCons.TextChanged


        TxtCons.ScrollBars = ScrollBars.Vertical
        TxtCons.SelectionStart = TxtCons.Text.Length
        TxtCons.SelectionLength = TxtCons.Text.Length
        TxtCons.ScrollToCaret()
        TxtCons.Refresh()
    End Sub

    ''' <summary>
    ''' Synchronous variant: reads standard output to its end before WaitForExit, so a full pipe
    ''' cannot block the child; standard error is not captured, and any exception is shown and an
    ''' empty string returned.
    ''' </summary>
    Function StartProc(ByVal filename As String, ByVal arguments As String) As String
        Dim processInfoObj2 As New ProcessStartInfo 'primary use is to set file and arguments'
        processInfoObj2.FileName = filename
        processInfoObj2.Arguments = arguments
        processInfoObj2.UseShellExecute = False
        processInfoObj2.StandardOutputEncoding = Encoding.GetEncoding(850)
        processInfoObj2.RedirectStandardOutput = True
        processInfoObj2.CreateNoWindow = True
        Dim result As String = String.Empty
        Try
            Dim p As Process = Process.Start(processInfoObj2)
            result = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            p.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

        Return result
    End Function


    ''' <summary>
    ''' Started with the formatting chain; LbChrono counts ticks, and fixed tick counts add
    ''' estimated steps to PGB, since extraction reports no progress of its own.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick


        LbChrono.Text = Val(LbChrono.Text) + 1

        If LbChrono.Text = 60 Then

            ' CmbUsbDisks.Text is a root such as "E:\", giving "E:\sources\boot.wim"; the 9 points
            ' are only added once extraction has written that file.
            If File.Exists(CmbUsbDisks.Text & "sources\boot.wim") Then
                PGB.Value += 9
            End If
        End If
        If LbChrono.Text = 85 Then

            PGB.Value += 3
        End If
        If LbChrono.Text = 105 Then

            PGB.Value += 3
        End If
        If LbChrono.Text = 125 Then

            PGB.Value += 3
        End If
        ' After 145 ticks the estimate ends: the bar switches to marquee and the timer stops for
        ' good.
        If LbChrono.Text = 145 Then
            PGB.Style = ProgressBarStyle.Marquee
            Timer1.Stop()
            Timer1.Enabled = False
        End If
    End Sub


    Private Sub BtnIsoPath_Click(sender As Object, e As EventArgs) Handles BtnIsoPath.Click

        ' Leftover diskpart and 7z processes are killed before a new run starts.
        If OpenFileDialogIso.ShowDialog = Windows.Forms.DialogResult.OK Then

            'kill diskpart and 7z'
            For Each p As Process In Process.GetProcessesByName("diskpart")
                p.Kill()
            Next
            For Each p As Process In Process.GetProcessesByName("7z")
                p.Kill()
            Next
            ' check md5 or not
            CkBMd5.Enabled = False
            ' With the box checked, control continues in GetMD5 and then SetResult, which either
            ' opens drive selection or restarts; the check box is disabled first so the choice
            ' cannot change mid-run.
            If CkBMd5.Checked = True Then
                BtnIsoPath.Enabled = False
                PGB.Visible = True
                th_MD5 = New Thread(AddressOf GetMD5)
                th_MD5.Start()

            Else
                BtnIsoPath.Visible = False
                GrpbUSB.Enabled = True
                RtxbUsbDisks.Visible = True
                GrpHome.Enabled = False
                ' RunWorkerAsync raises an exception if BkwUsbList is still busy.
                BkwUsbList.RunWorkerAsync()

            End If

        End If
    End Sub


    ''' <summary>
    ''' Runs on the UI thread; a match with either known hash opens drive selection exactly as the
    ''' no-MD5 path does, any other hash restarts the application.
    ''' </summary>
    Private Sub SetResult(ByVal s As String)

        'Si dans un autre thread (LbMd5, still hidden, has no handle: Mono then never asks for Invoke)
        If Me.InvokeRequired Then
            'Appel depuis un Thread secondaire
            Dim d As New GetResult(AddressOf SetResult)
            Me.Invoke(d, New Object() {s})
        Else
            'Appel depuis le Thread principal
            LbMd5.Visible = True
            LbMd5.Text = s

            'Verification MD5
            If String.Equals(s, "F7809E660BF0E6ACF97C36688AE264E8", StringComparison.InvariantCultureIgnoreCase) Then
                LbMd5.BackColor = Color.Green
                MessageBox.Show("Cette version correspond à Bravoto 10.4-1805 :)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                GrpbUSB.Enabled = True
                RtxbUsbDisks.Visible = True
                GrpHome.Enabled = False
                BkwUsbList.RunWorkerAsync()

            ElseIf String.Equals(s, "E2FC55B471FF59DE75AD54CABEB544C6", StringComparison.InvariantCultureIgnoreCase) Then
                LbMd5.BackColor = Color.Green
                MessageBox.Show("Cette version correspond à Bravoto 10.LTSC-1801 :)", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                GrpbUSB.Enabled = True
                RtxbUsbDisks.Visible = True
                GrpHome.Enabled = False
                BkwUsbList.RunWorkerAsync()
            Else
                LbMd5.BackColor = Color.Red
                MessageBox.Show("Cette version ne correspond à aucune version reconnue :(", "Information", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Restart()
            End If
        End If
    End Sub

    ''' <summary>
    ''' LbInfoSize is visible only while FAT32 is selected.
    ''' </summary>
    Private Sub RdBFat32_CheckedChanged(sender As Object, e As EventArgs) Handles RdBFat32.CheckedChanged
        LbInfoSize.Visible = True
    End Sub

    Private Sub RdBNTFS_CheckedChanged(sender As Object, e As EventArgs) Handles RdBNTFS.CheckedChanged
        LbInfoSize.Visible = False
    End Sub
    Private Sub BtnRefreshDisk_Click(sender As Object, e As EventArgs) Handles BtnRefreshDisk.Click
        ' Cleared first because BkwUsbList only appends to the list and the text box.
        CmbUsbDisks.Items.Clear()
        RtxbUsbDisks.Text = Nothing
        BkwUsbList.RunWorkerAsync()
    End Sub

    Private Sub BkwUsbList_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BkwUsbList.DoWork

        'Usb pour bootable iso

        For Each drive As DriveInfo In System.IO.DriveInfo.GetDrives()

            ' Drives that are not ready or not removable are skipped without any entry.
            If drive.IsReady Then

                If drive.DriveType = IO.DriveType.Removable Then

                    ' The limit is 7,111,111,360 bytes, about 7.1 GB, so drives sold as 8 GB still
                    ' pass. Smaller drives are listed as incompatible and never added to the combo
                    ' box.
                    ' Controls are set on the UI thread, as in the workers below.
                    Invoke(New MethodInvoker(
                        Sub()
                            If drive.TotalSize > 7111111360 Then

                                CmbUsbDisks.Items.Add(drive.Name)

                                RtxbUsbDisks.Text = RtxbUsbDisks.Text & drive.Name & " " & drive.VolumeLabel & " - " & drive.DriveFormat
                                RtxbUsbDisks.Text = RtxbUsbDisks.Text & Environment.NewLine


                            Else


                                RtxbUsbDisks.Text = RtxbUsbDisks.Text & drive.Name & " " & drive.VolumeLabel & " | Incompatible"
                                RtxbUsbDisks.Text = RtxbUsbDisks.Text & Environment.NewLine

                            End If
                        End Sub))

                End If

            End If


        Next drive
    End Sub

    ''' <summary>
    ''' An empty selection is refused; otherwise the format and extraction chain starts.
    ''' </summary>
    Private Sub BtnValidDisk_Click(sender As Object, e As EventArgs) Handles BtnValidDisk.Click

        If CmbUsbDisks.Text = Nothing Then
            MsgBox("Veuillez sélectionner un disque USB à formater !", MsgBoxStyle.Exclamation)
        Else
            PGB.Value = 0
            LbWelcome.Text = "Formatage et décompression sur le média USB (" & CmbUsbDisks.Text & ")..."
            If RdBFat32.Checked = True Then
                LbFUsb.Text = "fat32"
            Else
                LbFUsb.Text = "ntfs"
            End If

            LUsbDisk = CmbUsbDisks.Text

            ' Drops the last two characters, so this assumes names of the form "X:\".
            LUsbDisk = LUsbDisk.Substring(0, LUsbDisk.Length - 2)

            RtxbUsbDisks.Visible = False
            GrpbUSB.Enabled = False
            PGB.Visible = True
            PGB.Style = ProgressBarStyle.Blocks
            PGB.Value += 3
            FlatClose1.Visible = False
            ' The script selects the volume by letter, cleans its disk, creates one primary
            ' partition, quick-formats it, marks it active and gives back the same letter, so
            ' CmbUsbDisks.Text still points at it for extraction.
            Dim file As System.IO.StreamWriter  ' Put lines in file.  
            file = New System.IO.StreamWriter(_tempPath & "\AUMCT\bin\diskpart_cmd.txt")
            file.WriteLine("select volume " & LUsbDisk)
            file.WriteLine("clean")
            file.WriteLine("create partition primary")
            file.WriteLine("format fs=" & LbFUsb.Text & " quick")
            file.WriteLine("active")
            file.WriteLine("assign letter=" & LUsbDisk)
            file.WriteLine("exit")
            file.Close()
            Timer1.Enabled = True
            ' Starts the chain diskpart, then 7z, then boot files; each worker launches the next.
            BkWDiskpartEnd.RunWorkerAsync()
        End If
    End Sub


    ''' <summary>
    ''' Runs diskpart with /s on the script and waits for it to exit before starting extraction, so
    ''' 7z never writes to a volume being formatted.
    ''' </summary>
    Private Sub BkWDiskpartEnd_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BkWDiskpartEnd.DoWork
        Dim arg As String = ""
        ' The script path is quoted because the temp path may contain spaces.
        arg = " /s " & ControlChars.Quote & _tempPath & "\AUMCT\bin\diskpart_cmd.txt" & ControlChars.Quote
        Dim output As String = StartProcess("DISKPART.exe", arg)
        ' Controls are set on the UI thread: Mono's X11 driver fails when a worker sets them.
        Invoke(New MethodInvoker(
            Sub()
                TxtCons.Text = output
                PGB.Value += 5
            End Sub))
        BWorkDecom.RunWorkerAsync()
    End Sub

    Private Sub BWorkDecom_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BWorkDecom.DoWork
        Dim arg As String = ""
        ' 7z "x" extracts with full paths, "-y" answers yes to every prompt, and "-o" (no space
        ' before the path) targets the drive root.
        arg = " x -y " & ControlChars.Quote & OpenFileDialogIso.FileName & ControlChars.Quote & " -o" & ControlChars.Quote & CmbUsbDisks.Text & ControlChars.Quote
        Dim output As String = StartProcess(_tempPath & "\AUMCT\bin\" & OsType & "\7z.exe", arg)
        Invoke(New MethodInvoker(
            Sub()
                TxtCons.Text = output
                ' Success is decided only by finding 7z's "Everything is Ok" line, ignoring case,
                ' in the console text.
                If InStr(1, TxtCons.Text, "Everything is Ok", vbTextCompare) > 0 Then
                    MsgBox("Votre média USB est prêt, vous pouvez l'éjecter.", MsgBoxStyle.Information)

                    LbWelcome.Text = "Opération terminée. Vous pouvez quitter l'application."
                    ' The boot-file step starts only after a successful extraction; on failure the
                    ' console turns maroon and the close button returns.
                    BWorkDecomp2.RunWorkerAsync()
                Else
                    MsgBox("Une erreur est survenue.", MsgBoxStyle.Critical)
                    TxtCons.BackColor = Color.Maroon
                    PGB.Visible = False
                    FlatClose1.Visible = True

                End If
            End Sub))
    End Sub

    'boot_files.7z
    Private Sub BWorkDecomp2_DoWork(sender As Object, e As DoWorkEventArgs) Handles BWorkDecomp2.DoWork

        ' A marker file on the drive decides whether boot_files.7z is extracted over it; both
        ' branches run the same command, and with neither file nothing is extracted but the
        ' closing message still appears.
        If File.Exists(CmbUsbDisks.Text & "sources\mividex.xml") Then
            Dim argum As String = ""
            argum = " x -y " & ControlChars.Quote & _tempPath & "\AUMCT\bin\boot_files.7z" & ControlChars.Quote & " -o" & ControlChars.Quote & CmbUsbDisks.Text & ControlChars.Quote
            StartProcess(_tempPath & "\AUMCT\bin\" & OsType & "\7z.exe", argum)
        ElseIf File.Exists(CmbUsbDisks.Text & "sources\bravoto.ltsc_release_updater.xml") Then
            Dim argum As String = ""
            argum = " x -y " & ControlChars.Quote & _tempPath & "\AUMCT\bin\boot_files.7z" & ControlChars.Quote & " -o" & ControlChars.Quote & CmbUsbDisks.Text & ControlChars.Quote
            StartProcess(_tempPath & "\AUMCT\bin\" & OsType & "\7z.exe", argum)
        End If
        ' Final step of the chain: hides the progress bar and shows the close button again.
        Invoke(New MethodInvoker(
            Sub()
                TxtCons.Text = "Merci d'avoir utilisé cet outil :)"
                PGB.Visible = False
                FlatClose1.Visible = True
            End Sub))

    End Sub

End Class
