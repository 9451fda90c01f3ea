Imports System.Threading

Public Class RunTests
    ''' <summary>A project in a new temp folder, saved by the run: 0 to 2 materials from the
    ''' database, ions, the energies ("" = single energy 20 keV), output base name out\run.</summary>
    Private Function Setup(ByVal mats As Integer, ByVal energies As String, Optional ByVal ions As String = "200") As String
        Dim d = Path.Combine(Path.GetTempPath(), "iraRun" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(d, "out"))
        OnUI(Sub()
                 Settings.RunIradinaInSeparateTerminal = False
                 Settings.AutoLoadResults = False
                 Settings.IradinaOutputFilter = 0
                 ClearAllMaterials()
                 For m = 0 To mats - 1
                     Forms.frmMaterials.MatDBContextMenu.Items(m).PerformClick()
                 Next
                 TargetStructure.CellCountX = 4 : TargetStructure.CellCountY = 2 : TargetStructure.CellCountZ = 2
                 TargetStructure.CellSizeX = 10 : TargetStructure.CellSizeY = 10 : TargetStructure.CellSizeZ = 10
                 CorrectCellDimensions()
                 RedimTargetComposition()
                 If mats > 1 Then TargetComposition(3, 0, 0) = 1
                 Project.FileName = Path.Combine(d, "p.irad")
                 Project.FileNameIsSet = True
                 SetConfigSetting("OutputFileBaseName", Path.Combine(d, "out", "run"), Project.ConfigFile)
                 Forms.frmSimPars.txtMaxNoIons.Text = ions
                 Forms.frmIonBeam.chkMultipleEnergies.Checked = energies <> ""
                 Forms.frmIonBeam.txtMultipleEnergies.Text = energies
                 Forms.frmIonBeam.txtIonEnergy.Text = "20"
                 Forms.frmRunIradina.chkNoExistingEnergies.Checked = False
             End Sub)
        Return d
    End Function

    ''' <summary>Waits until the progress window's status line starts with s (at most 30 s).</summary>
    Private Function WaitStatus(ByVal s As String) As String
        Dim t = ""
        For i = 1 To 150
            Thread.Sleep(200)
            t = OnUI(Function() Forms.frmIradinaStatus.lblStatus.Text)
            If t.StartsWith(s) Then Exit For
        Next
        Return t
    End Function

    <Fact>
    Public Sub RunSingleEnergyEndsWithResults()
        Dim d = Setup(2, "")
        OnUI(Sub() Forms.frmRunIradina.cmdRunSimulation.PerformClick())
        Assert.Equal("Finished.", WaitStatus("Finished."))
        Assert.True(File.Exists(Path.Combine(d, "out", "run.ions.total")))
        Assert.True(File.Exists(Path.Combine(d, "out", "run.vac.z8.m15.999.mat1.elem1")))
        Assert.Contains("Ions completed: 200 of 200", OnUI(Function() Forms.frmIradinaStatus.txtIraOutput.Text))
    End Sub

    <Fact>
    Public Sub RunFailsWhenOutputSaysError()
        Setup(0, "") ' no materials: the stand-in says "Error: cannot read the input"
        OnUI(Sub()
                 Settings.Drink = 2 ' no drink picture, so a picture shown is the end state's
                 Forms.frmIradinaStatus.PictureBoxDrink.Image = Nothing
                 Forms.frmRunIradina.cmdRunSimulation.PerformClick()
             End Sub)
        Thread.Sleep(2000)
        Assert.False(OnUI(Function() iraIsRunning))
        Assert.NotNull(OnUI(Function() Forms.frmIradinaStatus.PictureBoxDrink.Image))
        Assert.Equal("", OnUI(Function() Forms.frmIradinaStatus.lblStatus.Text))
    End Sub
End Class
