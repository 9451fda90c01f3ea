Public Class StartTests
    <Fact>
    Public Sub StartFormOpensWithItsChildWindows()
        Dim shown = OnUI(Function() Forms.frmMain.Visible AndAlso Forms.frmIonBeam.Visible AndAlso Forms.frmSimPars.MdiParent Is Forms.frmMain)
        Assert.True(shown)
        Assert.Equal("1", GetSetting("iraUI", "Settings", "LicenseAccepted", ""))
    End Sub
End Class
