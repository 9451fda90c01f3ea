''' <summary>
''' Runs the main MDI window. At load it builds the shared lists, the element and material data and
''' the child windows in a fixed order, then asks for the licence and a welcome choice before any
''' project exists. Menu and toolbar items either call a shared project routine (new, open, save,
''' exit) or attach a default child form instance to this window and bring it forward. Closing is
''' always cancelled and handed to ExitProgram, which the Exit item also calls, so both paths end
''' the program the same way.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Prepares the program once: config names, lists, elements, settings, geometries, material
    ''' database and the child windows, then the licence, the welcome dialog and the command line.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Names are filled first; then ReDim gives Project.ConfigFile MaxConfigSettings + 1 slots,
        ' since a VB upper bound is inclusive.
        ConfigFileFillNames(ConfigSettingNames)
        ReDim Project.ConfigFile(MaxConfigSettings)

        FillSomeLists()
        InitColors()
        TempDirectory = IO.Path.GetTempPath()
        ' Adds a trailing separator so file names can be appended directly: "/tmp" becomes
        ' "/tmp/", and "/tmp/" stays as it is.
        If Not TempDirectory.EndsWith(IO.Path.DirectorySeparatorChar) Then TempDirectory = TempDirectory & IO.Path.DirectorySeparatorChar
        modResults.ResultImage = New CoordSystemPicBox
        class_ResultArray_LineProfile.InitLineColors()
        class_TargetObjects.InitClass()
        ReDim MaterialsInTarget(10)

        ' The element table is sized and read from elements.dat before FillPSEDialog runs.
        ReDim Elements(MaxElement)
        ReadElementData("elements.dat")
        FillPSEDialog()

        ' Settings must be loaded before the material database, whose file name comes from
        ' Settings.MaterialDataBaseFileName.
        LoadSettings()

        class_special_geometries.InitGeometries()
        class_dynamic.CheckDynamicAvailability()
        class_dynamic.InitAndUpdateDynamics()

        LoadMaterialsFromFile(Settings.MaterialDataBaseFileName, MatDataBase, MatDBCounter)
        ' The context menu is built from the database just loaded, with MatDBCounter passed
        ' reduced by one.
        MaterialCreateContextMenu(frmMaterials.MatDBContextMenu, MatDataBase, AddressOf frmMaterials.MatDBClickHandler, MatDBCounter - 1)

        frmIonBeam.FillValues()
        frmRunIradina.FillMyData()
        frmTargetStructure.FillTables()
        frmObjectBasedTarget.FillTables()
        frmSimPars.FillValues()

        InitIraProcess()

        ' The licence must be accepted once; the answer is kept with the other settings.
        If GetSetting("iraUI", "Settings", "LicenseAccepted", "") <> "1" Then
            ' Any answer but OK ends the program at once. The flag is stored only after OK, so a
            ' declined licence is asked again at the next start.
            If frmFirstStart.ShowDialog() <> Windows.Forms.DialogResult.OK Then End
            SaveSetting("iraUI", "Settings", "LicenseAccepted", "1")
        End If

        If frmWelcome.ShowDialog() <> Windows.Forms.DialogResult.OK Then End
        ' 0 starts a new project, 1 opens one through OpenClick(True), and 2 reloads the path
        ' stored under project/lastfilename. Any other value loads nothing, but the windows are
        ' still shown.
        Select Case frmWelcome.WelcomeResult
            Case 0
                StartNewProject()
            Case 1
                OpenClick(True)
            Case 2
                Project.FileName = GetSetting("iraUI", "project", "lastfilename", "")
                LoadProject(Project)
        End Select
        ShowWindows()

        ' Command-line arguments are handled last, once a project and its windows exist.
        HandleCommandLine(Command())
    End Sub

    ''' <summary>
    ''' Child forms cancel their own closing, so the exit routine decides and ends the program.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The form stays open unless ExitProgram ends the program.
        e.Cancel = True
        ExitProgram()
    End Sub

    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click, NewToolStripButton.Click
        StartNewProject()
        ShowWindows()
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
        OpenClick()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click, SaveToolStripButton.Click
        ' False here and True in Save As is the only difference between the two items.
        SaveClick(False)
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        SaveClick(True)
    End Sub

    Private Sub ProjectPropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProjectPropertiesToolStripMenuItem.Click
        LoadProjectSettingToDialog(Project)
        frmProjectSettings.ShowDialog()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ExitProgram()
    End Sub

    Private Sub ShowChild(ByVal frm As Form)
        ' Each child is a default instance, so a window that is already open is brought to the
        ' front rather than opened a second time.
        frm.MdiParent = Me
        frm.Show()
        frm.Activate()
    End Sub

    Private Sub IonBeamToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IonBeamToolStripMenuItem.Click
        ShowChild(frmIonBeam)
    End Sub

    Private Sub MaterialsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaterialsToolStripMenuItem.Click
        ShowChild(frmMaterials)
    End Sub

    Private Sub SimParsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimParsToolStripMenuItem.Click
        ShowChild(frmSimPars)
    End Sub

    Private Sub TargetStructureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TargetStructureToolStripMenuItem.Click
        ShowChild(frmTargetStructure)
    End Sub

    Private Sub RunIradinaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunIradinaToolStripMenuItem.Click
        ShowChild(frmRunIradina)
    End Sub

    Private Sub ResultLoaderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResultLoaderToolStripMenuItem.Click
        ShowChild(frmResultLoader)
    End Sub

    Private Sub ResultToolBoxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResultToolBoxToolStripMenuItem.Click
        ShowChild(frmResultDisplayToolBox)
    End Sub

    Private Sub DebugToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebugToolStripMenuItem.Click
        ' Debug messages are switched on before the window opens, and nothing here switches them
        ' off.
        DebugMessagesOn = True
        ShowChild(frmDebug)
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        DisplaySettings()
        ' Edits are applied and saved only on OK; any other result leaves the settings unchanged.
        If frmSettings.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TakeOverSettings()
            SaveSettings()
        End If
    End Sub

    Private Sub ToolStripHideText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripHideText.Click
        ' The checked state becomes the setting, and the toolbar is then redrawn; the
        ' small-symbols item works the same way.
        Settings.HideToolBarText = ToolStripHideText.Checked
        UpdateToolBar()
    End Sub

    Private Sub ToolStripUseSmallSymbols_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripUseSmallSymbols.Click
        Settings.UseSmallSymbols = ToolStripUseSmallSymbols.Checked
        UpdateToolBar()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        UpdateInfoDialog()
        frmInfo.ShowDialog()
    End Sub

    Private Sub tsbRunButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRunButton.Click
        ' Called directly: a button on the hidden run window (closing hides it) performs no click.
        frmRunIradina.cmdRunSimulation_Click(sender, e)
    End Sub
End Class
