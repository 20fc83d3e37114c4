' The start, and Form_Load's check of the unpacked 7-Zip.
Public Class StartTests
    <Fact>
    Sub Start_WithStubs_ShowsVersionAndUsbGroup()
        WithForm1(
            Sub(form)
                ' The console must start with the title followed by the assembly version, so the
                ' test follows version changes.
                Assert.StartsWith("Bravoto USB Media Creation Tool " & GetType(Form1).Assembly.GetName().Version.ToString(), form.TxtCons.Text)
                Assert.True(form.GrpbUSB.Visible)
                Assert.Equal("   Bravoto USB Media Creation Tool", form.FormSkin1.Text)
                Assert.Empty(Dialogs)
            End Sub)
    End Sub

    <Fact>
    Sub Start_Without7zDll_WarnsAndHidesUsbGroup()
        InstallStubs()
        ' Removing one file from the freshly installed stubs makes Form_Load find the unpack
        ' incomplete.
        File.Delete(Path.Combine(Bin, "x86", "7z.dll"))
        Dim form = ShowForm1()
        Try
            Assert.Equal({"Programme incomplet. Ne pas décompresser le SFX AUMCT manuellement. Il ne sera pas possible de créer un média USB."}, Dialogs)
            Assert.False(form.GrpbUSB.Visible)
            Assert.Equal("   Bravoto USB Media Creation Tool - Limité", form.FormSkin1.Text)
        Finally
            ' Closed in Finally so that a failed assertion does not leave the form and the dialog
            ' timer running.
            CloseForm1(form)
        End Try
    End Sub
End Class
