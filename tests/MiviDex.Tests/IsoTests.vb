Imports System.Drawing

' Choosing the ISO, with or without its MD5 check, and listing the USB drives.
Public Class IsoTests
    <Fact>
    Sub ChooseIso_WithCheck_ShowsTheMd5OfTheFile()
        Dim iso = Path.Combine(Path.GetTempPath(), "unknown.iso")
        ' 20000 bytes cycling through 0 to 250; the test expects the form to report this content's
        ' hash as unrecognised.
        File.WriteAllBytes(iso, Enumerable.Range(0, 20000).Select(Function(i) CByte(i Mod 251)).ToArray())
        ' The expected text is the lowercase hex digest with no separators, computed apart from
        ' the form.
        Dim expected = BitConverter.ToString(Security.Cryptography.MD5.Create().ComputeHash(File.ReadAllBytes(iso))).Replace("-", "").ToLower()
        WithForm1(
            Sub(form)
                ' What BtnIsoPath_Click does before it starts GetMD5 on its own thread; this thread
                ' catches what ends it: the application restart after the unknown-image message
                ' would restart the test host.
                form.OpenFileDialogIso.FileName = iso
                form.PGB.Visible = True
                StopAt("Cette version ne correspond à aucune version reconnue :(")
                Dim failure As Exception = Nothing
                Dim hashing As New Threading.Thread(
                    Sub()
                        Try
                            CallPrivate(form, "GetMD5")
                        Catch ex As Exception
                            failure = ex
                        End Try
                    End Sub)
                hashing.Start()
                ' Pumps messages on the test thread so that the hashing thread's UI updates and
                ' its message box get processed.
                Pump(Function() Not hashing.IsAlive)
                ' The exception thrown inside the invoked method arrives wrapped by reflection, so
                ' GetBaseException is what reaches StoppedAt.
                Assert.IsType(Of StoppedAt)(failure.GetBaseException())
                Assert.Equal("Calcul du MD5 en cours... (100 %)", form.LbWelcome.Text)
                Assert.Equal(expected, form.LbMd5.Text)
                Assert.Equal(Color.Red, form.LbMd5.BackColor)
                Assert.False(form.GrpbUSB.Enabled)
            End Sub)
    End Sub

    <Fact>
    Sub Md5_KnownHashInAnyCase_EnablesUsbGroup()
        WithForm1(
            Sub(form)
                ' Calls SetResult directly with a lowercase hash that the form recognises,
                ' skipping the hashing itself.
                CallPrivate(form, "SetResult", "e2fc55b471ff59de75ad54cabeb544c6")
                Assert.Equal({"Cette version correspond à Bravoto 10.LTSC-1801 :)"}, Dialogs)
                Assert.Equal(Color.Green, form.LbMd5.BackColor)
                Assert.True(form.GrpbUSB.Enabled)
                Assert.False(form.GrpHome.Enabled)
                ' Lets the background drive listing that the enabled group started finish before
                ' the form is closed.
                Pump(Function() Not form.BkwUsbList.IsBusy)
            End Sub)
    End Sub

    <Fact>
    Sub ChooseIso_WithoutCheck_EnablesUsbGroupAndListsDrives()
        WithForm1(
            Sub(form)
                ' Unticks the MD5 check, so choosing a file goes straight to the USB group with no
                ' hashing.
                Click(form.CkBMd5)
                Assert.False(form.CkBMd5.Checked)
                ' The dialog answerer types this path into the open dialog that the next click
                ' shows, and then presses Open.
                ChooseFile(form.OpenFileDialogIso, "/etc/hostname")
                Click(form.BtnIsoPath)
                Assert.Equal("/etc/hostname", form.OpenFileDialogIso.FileName)
                Assert.False(form.BtnIsoPath.Visible)
                Assert.True(form.GrpbUSB.Enabled)
                Assert.True(form.RtxbUsbDisks.Visible)
                Assert.False(form.GrpHome.Enabled)
                Pump(Function() Not form.BkwUsbList.IsBusy)
                Assert.Empty(Dialogs)
            End Sub)
    End Sub

    <Fact>
    Sub RefreshDrives_ClearsAndListsAgain()
        WithForm1(
            Sub(form)
                form.GrpbUSB.Enabled = True
                form.CmbUsbDisks.Items.Add("Z:\")
                form.RtxbUsbDisks.Text = "Z:\ OLD - FAT32"
                ' PerformClick acts only on an enabled button, which is why the group is enabled
                ' first.
                form.BtnRefreshDisk.PerformClick()
                Assert.Empty(form.CmbUsbDisks.Items)
                Assert.Equal("", form.RtxbUsbDisks.Text)
                Pump(Function() Not form.BkwUsbList.IsBusy)
            End Sub)
    End Sub
End Class
