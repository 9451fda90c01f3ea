''' <summary>The start sequence and the main window's jobs.</summary>
Public Class StartTests
    <Fact>
    Public Sub StartFormOpensWithItsChildWindowsBehindTheLicence()
        ' The simulation parameters window must open as an MDI child of the main window.
        Assert.True(OnUI(Function() Forms.frmMain.Visible AndAlso Forms.frmSimPars.MdiParent Is Forms.frmMain), "main window")
        ' The licence answer is read from the stored application settings, and it must be "1".
        Assert.Equal("1", GetSetting("iraUI", "Settings", "LicenseAccepted", ""))
        ' The start sequence filled elements, the material database and the dynamic check.
        Assert.Equal("Silicon", OnUI(Function() PSE_ZtoName(14)))
        ' At least seven database materials are loaded, and each appears in the material context
        ' menu.
        Assert.True(OnUI(Function() MatDBCounter >= 7 AndAlso Forms.frmMaterials.MatDBContextMenu.Items.Count >= 7), "material database")
        Assert.True(OnUI(Function() class_dynamic.DYNAMIC), "dynamic")
    End Sub

    <Fact>
    Public Sub NewProjectAsksForANameAndClearsTheMaterialsAndSavesItsOwnFiles()
        ' Each run gets a fresh folder: "N" formats the GUID as 32 hex digits without hyphens.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "iraUI-start-" & Guid.NewGuid.ToString("N"))
        OnUI(Sub()
                 Assert.True(SaveTo(Path.Combine(dir, "a", "a.irad"), False))
                 ' The first project's structure file is read now, so the later save can be shown
                 ' to leave it untouched.
                 Dim other As String = Path.Combine(dir, "a", SimplifyName(Project.Name) & "_struct.in")
                 Dim before As String = File.ReadAllText(other)
                 AddNewTargetMaterial("Old material")
                 Forms.frmMain.NewToolStripMenuItem.PerformClick()
                 Assert.Equal(0, MatInTargetCounter)
                 Assert.Equal("iraUI: New project", Forms.frmMain.Text)
                 Assert.True(Forms.frmRunIradina.Visible)
                 ' Its first save writes its own part files; the other project's stay as they were.
                 TargetStructure.CellCountX += 1
                 Project.FileName = Path.Combine(dir, "b.irad")
                 Project.FileNameIsSet = True
                 SetConfigSetting("OutputFileBaseName", dir & "/out", Project.ConfigFile)
                 Assert.True(SaveClick(False))
                 ' The new project's part files take the prefix new_project, from the project name
                 ' the title shows.
                 Assert.True(File.Exists(Path.Combine(dir, "new_project_struct.in")))
                 Assert.True(File.Exists(Path.Combine(dir, "new_project_mat.in")))
                 Assert.True(File.Exists(Path.Combine(dir, "new_project_compo.in")))
                 Assert.Equal(before, File.ReadAllText(other))
             End Sub)
    End Sub

    ''' <summary>
    ''' Clears the materials, structure and composition file names, so the save chooses them itself.
    ''' SingleFileMode decides between one combined file and separate part files.
    ''' </summary>
    Private Function SaveTo(ByVal fileName As String, ByVal singleFile As Boolean) As Boolean
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        Settings.SingleFileMode = singleFile
        Project.FileName = fileName
        Project.FileNameIsSet = True
        SetConfigSetting("MaterialsFileName", "", Project.ConfigFile)
        SetConfigSetting("TargetstructureFileName", "", Project.ConfigFile)
        TargetStructure.CompositionFileName = ""
        SetConfigSetting("OutputFileBaseName", Path.GetDirectoryName(fileName) & "/out", Project.ConfigFile)
        ' Returns what SaveClick returns; callers assert it is True.
        Return SaveClick(False)
    End Function

    <Theory>
    <InlineData(False, "irad")>
    <InlineData(True, "ircpr")>
    Public Sub SavedProjectOpensBackIntoTheDialogs(ByVal singleFile As Boolean, ByVal extension As String)
        Dim dir As String = Path.Combine(Path.GetTempPath(), "iraUI-start-" & extension & "-" & Guid.NewGuid.ToString("N"))
        Dim fileName As String = Path.Combine(dir, "demo." & extension)
        OnUI(Sub()
                 ClearAllMaterials()
                 AddNewTargetMaterial("Saved material")
                 Forms.frmIonBeam.txtIonEnergy.Text = "123"
                 Assert.True(SaveTo(fileName, singleFile))
                 If singleFile Then
                     Assert.True(IsCombinedProjectFile(fileName))
                 Else
                     ' The saved config reads back without errors; a missing file returns -1 at once.
                     Dim scratch(MaxConfigSettings) As String
                     Assert.Equal(0, ReadConfigFile(fileName, scratch))
                     ' The missing-file read runs on a task with a five-second limit. A hang then
                     ' fails the assert instead of blocking the UI thread.
                     Dim missing = Threading.Tasks.Task.Run(Function() ReadConfigFile(fileName & ".missing", scratch))
                     Assert.True(missing.Wait(5000) AndAlso missing.Result = -1)
                     Assert.True(File.Exists(Path.Combine(dir, SimplifyName(Project.Name) & "_mat.in")))
                     Assert.True(File.Exists(Path.Combine(dir, SimplifyName(Project.Name) & "_struct.in")))
                     Assert.True(File.Exists(Path.Combine(dir, SimplifyName(Project.Name) & "_compo.in")))
                 End If
                 ' Materials and ion energy are changed after saving, so the reload must bring
                 ' back "123" and the one material.
                 ClearAllMaterials()
                 Forms.frmIonBeam.txtIonEnergy.Text = "1"
                 ' Open and "Open last project" both end in LoadProject.
                 Project.FileName = GetSetting("iraUI", "project", "lastfilename", "")
                 Assert.Equal(fileName, Project.FileName)
                 LoadProject(Project)
                 Assert.Equal("123", Forms.frmIonBeam.txtIonEnergy.Text)
                 Assert.Equal(1, MatInTargetCounter)
                 Assert.Equal("Saved material", MaterialsInTarget(0).Name)
             End Sub)
    End Sub

    <Fact>
    Public Sub ProjectPropertiesReachTheProjectAndMoveItsFiles()
        Dim fileName As String = Path.Combine(Path.GetTempPath(), "iraUI-props-" & Guid.NewGuid.ToString("N"), "props.irad")
        OnUI(Sub()
                 Assert.True(SaveTo(fileName, False))
                 ' The dialog is filled from the project first, so pressing OK carries over every
                 ' field except the new name.
                 LoadProjectSettingToDialog(Project)
                 Forms.frmProjectSettings.Show()
                 Forms.frmProjectSettings.txtProjectName.Text = "Renamed"
                 Forms.frmProjectSettings.cmdOK.PerformClick()
                 Assert.Equal("Renamed", Project.Name)
                 Assert.Equal("iraUI: Renamed", Forms.frmMain.Text)
                 ' Moving names the part files after the project file, for example
                 ' props.irad_compo.in, and the composition file name follows the move.
                 MoveAllFilesToProjectDir()
                 Assert.True(File.Exists(fileName & "_compo.in"))
                 Assert.Equal(fileName & "_compo.in", TargetStructure.CompositionFileName)
             End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAreTakenFromTheDialogAndKept()
        OnUI(Sub()
                 ' The current settings are kept and saved again at the end, so the stored options
                 ' are as they were before the test.
                 Dim before = Settings
                 DisplaySettings()
                 Forms.frmSettings.chkAutoLoadResults.Checked = True
                 Forms.frmSettings.cmbOutputFilter.SelectedIndex = 3
                 Forms.frmSettings.radTea.Checked = True
                 ' The dialog values are taken into Settings and saved. The in-memory values are
                 ' then changed so LoadSettings must restore them.
                 TakeOverSettings()
                 SaveSettings()
                 Settings.AutoLoadResults = False
                 Settings.IradinaOutputFilter = 0
                 Settings.Drink = Drinks.Coffee
                 LoadSettings()
                 Assert.True(Settings.AutoLoadResults)
                 Assert.Equal(3, Settings.IradinaOutputFilter)
                 Assert.Equal(Drinks.Tea, Settings.Drink)
                 Settings = before
                 SaveSettings()
             End Sub)
    End Sub

    <Fact>
    Public Sub ToolbarOptionsChangeTheToolbar()
        OnUI(Sub()
                 Dim main = Forms.frmMain
                 ' The asserts compare against the state after the click, so they hold whichever
                 ' state the option started in.
                 main.ToolStripHideText.PerformClick()
                 Assert.Equal(main.ToolStripHideText.Checked, Settings.HideToolBarText)
                 Assert.Equal(If(Settings.HideToolBarText, ToolStripItemDisplayStyle.Image, ToolStripItemDisplayStyle.ImageAndText), main.ToolStrip.Items(0).DisplayStyle)
                 ' Small symbols switch the run button to SizeToFit scaling, and normal symbols
                 ' switch it to no scaling.
                 main.ToolStripUseSmallSymbols.PerformClick()
                 Assert.Equal(If(Settings.UseSmallSymbols, ToolStripItemImageScaling.SizeToFit, ToolStripItemImageScaling.None), main.tsbRunButton.ImageScaling)
             End Sub)
    End Sub

    <Fact>
    Public Sub AboutDebugWindowAndItsCommands()
        OnUI(Sub()
                 ' The OK answer is queued before the About click, for the dialog that click
                 ' opens.
                 DialogAnswers.Enqueue(DialogResult.OK)
                 Forms.frmMain.AboutToolStripMenuItem.PerformClick()
                 Assert.Contains(GUI_Version, Forms.frmInfo.lblVersion.Text)

                 Forms.frmMain.DebugToolStripMenuItem.PerformClick()
                 Assert.True(DebugMessagesOn AndAlso Forms.frmDebug.Visible)
                 ' The "catcherrorstate" command writes the catch-errors state to the debug
                 ' window.
                 HandleCommandLine("catcherrorstate")
                 Assert.Contains("Catch errors: True", Forms.frmDebug.txtDebugField.Text)
                 HandleCommandLine("oldresultanalyzer")
                 Assert.True(Forms.frmAnalyzeResults.Visible AndAlso Forms.frmAnalyzeResults.MdiParent Is Forms.frmMain)
                 DebugMessagesOn = False ' debug output slows every later step down
             End Sub)
    End Sub

    <Fact>
    Public Sub ClosingTheMainWindowAsksAndCancelKeepsItOpen()
        OnUI(Sub()
                 ' The queued Cancel answers the close question, so the main window must stay
                 ' visible.
                 DialogAnswers.Enqueue(DialogResult.Cancel)
                 Forms.frmMain.Close()
                 Assert.True(Forms.frmMain.Visible)
             End Sub)
    End Sub
End Class
