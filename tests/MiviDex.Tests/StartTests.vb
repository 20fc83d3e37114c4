Public Class StartTests
    <Fact>
    Sub Start_WithStubs_ShowsVersionAndUsbGroup()
        InstallStubs()
        Dim form = ShowForm1()
        Try
            Assert.StartsWith("Bravoto USB Media Creation Tool " & form.ProductVersion, form.TxtCons.Text)
            Assert.True(form.GrpbUSB.Visible)
            Assert.Empty(Dialogs)
            Assert.Equal("   Bravoto USB Media Creation Tool", form.FormSkin1.Text)
        Finally
            CloseForm1(form)
        End Try
    End Sub

    <Fact>
    Sub Start_Without7zDll_WarnsAndHidesUsbGroup()
        InstallStubs()
        File.Delete(Path.Combine(Bin, "x86", "7z.dll"))
        Dim form = ShowForm1()
        Try
            Assert.Contains("Programme incomplet. Ne pas décompresser le SFX AUMCT manuellement. Il ne sera pas possible de créer un média USB.", Dialogs)
            Assert.False(form.GrpbUSB.Visible)
            Assert.EndsWith(" - Limité", form.FormSkin1.Text)
        Finally
            CloseForm1(form)
        End Try
    End Sub
End Class
