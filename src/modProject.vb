' Keeps the one open iradina project in the shared Project structure and moves its settings
' between the dialog forms, a key/value config array and disk. Saving copies dialog values into
' Project.ConfigFile, fills in any missing part file names, then writes the config, materials,
' structure and composition files. In single-file mode it joins four temporary files into one file
' with section markers. Loading runs the other way: a marked file is split into the same temporary
' files, the config is read and pushed into the dialogs, and then materials and structure are
' loaded. DefineAndSetTemporaryFileNames must run before splitting, combining or clearing, because
' it sets the temporary paths they use.
Imports System.IO
Module modProject
    ''' <summary>
    ''' Folder of the last file opened through OpenClick, used as the open dialog's starting folder;
    ''' it is empty until the first successful open.
    ''' </summary>
    Public LastDirectory As String
    ''' <summary>
    ''' Extension without its dot; it is used both in FileFilter and for the default save name in
    ''' single-file mode.
    ''' </summary>
    Public Const SingleFileExtension = "ircpr"
    ''' <summary>
    ''' Three dialog filters joined by the pipe syntax of the Windows file dialogs: combined files,
    ''' plain config files (.irad), and all files.
    ''' </summary>
    Public Const FileFilter = "iradina combined project files (*." & SingleFileExtension & ")|*." & SingleFileExtension & "|iradina config files (*.irad)|*.irad|All files (*)|*"
    ''' <summary>
    ''' A structure to hold all project information
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure AProject
        'Meta
        Public Name As String 'An alias for this project
        ''' <summary>
        ''' StartNewProject sets this to True and SaveProject sets it to False once every file has
        ''' been written.
        ''' </summary>
        Public Dirty As Boolean 'is true if anyhing changed in the project compared to the last save point
        ''' <summary>
        ''' Full path the user chose; in single-file mode this is the combined file, and the data
        ''' itself lives in the temporary files.
        ''' </summary>
        Public FileName As String 'Self explainatory
        ''' <summary>
        ''' Filename where data is actually stores (can deviate from the descriptive file name above)
        ''' </summary>
        ''' <remarks></remarks>
        Public TempFileName As String
        ''' <summary>
        ''' Contains true if the bundle is kept in a hidden bundle, containing all data
        ''' </summary>
        ''' <remarks></remarks>
        Public CombinedProjectFileInUse As Boolean
        ''' <summary>
        ''' SaveClick derives it from the chosen file name, and SaveProject uses it as the starting
        ''' folder when it asks for a results folder.
        ''' </summary>
        Public HomeDir As String 'The directory in which the project should be placed if files should be generated now
        Public IsLoaded As Boolean 'Is the config already loaded?
        ''' <summary>
        ''' While False, SaveClick always shows the Save As dialog; LoadProject sets it to True, and
        ''' StartNewProject sets it to False.
        ''' </summary>
        Public FileNameIsSet As Boolean 'Is it known whether the objects is where the file name says
        ''' <summary>
        ''' Content of config file of iradina
        ''' </summary>
        ''' <remarks></remarks>
        Public ConfigFile() As String
        'Beam parameters
        ''' <summary>
        ''' An array which contains all running energies
        ''' </summary>
        ''' <remarks></remarks>
        Public Energies() As Double 'An array which contains all running energies
        ''' <summary>
        ''' Contains info on how many energies defined
        ''' </summary>
        ''' <remarks></remarks>
        Public EnergiesCount As Integer 'Contains info on how many energies defined
        ''' <summary>
        ''' Contains information on whether or not a result file for the corresponding energy exists
        ''' </summary>
        ''' <remarks></remarks>
        Public EnergiesExist() As Boolean 'Contains information on whether or not a result file for the corresponding energy exists
    End Structure
    ''' <summary>
    ''' The single project instance that every routine in this module reads and writes, often
    ''' directly even when an AProject is passed in.
    ''' </summary>
    Public Project As AProject
    ''' <summary>
    ''' Returns the index of the last entry in Project.Energies that lies within a relative band of
    ''' ±0.001% around Energy. For example, with energies 100, 200 and 300, a query of 200.001 gives
    ''' the band 199.999 to 200.003, so the result is 1. When nothing matches, the result is 0, the
    ''' same value as a match at index 0. For a negative Energy the lower bound is larger than the
    ''' upper one, so no entry can match.
    ''' </summary>
    Public Function FindEnergyFromMultiple(ByVal Energy As Double) As Integer
        Dim FoundAt As Integer = 0
        If Project.EnergiesCount > 0 Then
            ' Every entry is checked and later matches replace earlier ones, so duplicate energies
            ' give the highest index.
            For n = 0 To Project.EnergiesCount - 1
                If Project.Energies(n) > 0.99999 * Energy And Project.Energies(n) < 1.00001 * Energy Then FoundAt = n
            Next
        End If
        Return FoundAt
    End Function
    ''' <summary>
    ''' Returns True when the project was written, and False when the Save As dialog was cancelled
    ''' or SaveProject did not return 0.
    ''' </summary>
    Function SaveClick(Optional ByVal SaveAs As Boolean = False) As Boolean
        'return true if correct, false if aborted
        DebugMessage("Save Click", True)
        frmMain.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim success As Boolean = False
        ' A project that has never been saved or loaded has no valid target file, so the dialog is
        ' forced.
        If Project.FileNameIsSet = False Then SaveAs = True

        If SaveAs Then
            Dim Savedialog As New SaveFileDialog

            Savedialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            Savedialog.FileName = SimplifyName(Project.Name) & ".irad"
            If Settings.SingleFileMode Then
                Savedialog.FileName = SimplifyName(Project.Name) & "." & SingleFileExtension
            End If

            Savedialog.Filter = FileFilter
            If Savedialog.ShowDialog() = DialogResult.OK Then
                success = True
                Project.FileName = Savedialog.FileName
                ' HomeDir is everything before the last separator, so "C:\sim\a.irad" gives
                ' "C:\sim".
                Project.HomeDir = GetDirectoryFromFileName(Project.FileName)
                Project.FileNameIsSet = True
            Else
                DebugMessage("SaveAs aborted", True)
                frmMain.Cursor = Cursors.Arrow
                ' On cancel, nothing is written and Project keeps its earlier file name and home
                ' folder.
                Return False
            End If
        End If

        SetStatus("Saving project...")
        DebugMessage("Saving project", True)
        ' SaveProject returns 0 on success and -1 when the user cancels the results folder
        ' question.
        If SaveProject(Project) = 0 Then success = True Else success = False
        SetStatus("Project saved.")
        DebugMessage("Project saved", True)
        frmMain.Cursor = Cursors.Arrow
        Return success
    End Function
    ''' <summary>
    ''' Returns -1 when the user refuses to drop the current settings, and 0 otherwise, including
    ''' when the open dialog is cancelled. NoQuestion skips the confirmation.
    ''' </summary>
    Function OpenClick(Optional ByVal NoQuestion As Boolean = False)
        frmMain.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        DebugMessage("Open project clicked", True)

        If NoQuestion = False Then
            If (MsgBox("Opening another project will desregard all current settings. Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No) Then
                Return -1
            End If
        End If

        Dim Opendialog As New OpenFileDialog

        Opendialog.InitialDirectory = LastDirectory

        Opendialog.Filter = FileFilter
        If Opendialog.ShowDialog() = DialogResult.OK Then
            ' The folder is remembered before loading, so the next open dialog starts there even
            ' if loading fails.
            LastDirectory = GetDirectoryFromFileName(Opendialog.FileName)
            Project.FileName = Opendialog.FileName
            SetStatus("Loading project...")
            ' Project is passed ByRef, so LoadProject fills the shared structure itself.
            LoadProject(Project)
            SetStatus("Project loaded.")
        End If
        frmMain.Cursor = Cursors.Arrow
        Return 0
    End Function
    ''' <summary>
    ''' Called with Project ByRef, so Pr and Project name the same structure here; several lines use
    ''' Project.ConfigFile directly and rely on that. Returns 0 whether or not the file existed, and
    ''' reports a missing file only by message box.
    ''' </summary>
    Function LoadProject(ByRef Pr As AProject)
        If My.Computer.FileSystem.FileExists(Pr.FileName) Then
            DebugMessage("Loading project", True)
            SetConfigSetting("normalize_output", "1", Pr.ConfigFile)


            ' Stores the path in the per-user settings store that the VB SaveSetting function
            ' uses, under the iraUI application name.
            SaveSetting("iraUI", "project", "lastfilename", Project.FileName)
            ' Objects, object list, special geometry and results from the previous project are
            ' reset before anything new is read, so nothing carries over.
            class_TargetObjects.ClearAllObjects()
            frmObjectBasedTarget.lstObjectList.Items.Clear()
            class_special_geometries.SelectedGeometry = SpecialGeometries.Standard
            frmTargetStructure.tabGeometries.SelectedTab = frmTargetStructure.tabGeometryStandard
            frmResultLoader.ClearMe() 'to make sure that outdated results are not confused with the current calculation

            'initialize temp structure and materials files, detect whether or not it's a combined file
            If IsCombinedProjectFile(Pr.FileName) Then
                Pr.CombinedProjectFileInUse = True
                ' Temporary names must exist before SplitProjectFile, because it writes its
                ' sections to those paths.
                DefineAndSetTemporaryFileNames()
                SplitProjectFile(Pr.FileName)
            Else
                Pr.CombinedProjectFileInUse = False
                ' For a plain .irad file, the config is read straight from the chosen file.
                Pr.TempFileName = Pr.FileName
            End If

            'read main config file
            ReadConfigFile(Pr.TempFileName, Project.ConfigFile)
            CopyConfigFileSettingsToDialogs(Project.ConfigFile)

            ' The geometry named in the config is activated before the part files load, so the
            ' structure file is read under that geometry.
            class_special_geometries.ActivateSpecialGeometry(GetConfigSetting("GUI_SpecGeomExtension", Pr.ConfigFile))
            'then look for other files and individual links
            Pr.FileNameIsSet = True
            ' Built from the dialog values that CopyConfigFileSettingsToDialogs has just set.
            CreateMultipleEnergyArray()

            'Materials File
            If Pr.CombinedProjectFileInUse Then DefineAndSetTemporaryFileNames()
            Dim MatFileName As String = GetConfigSetting("MaterialsFileName", Project.ConfigFile)
            ' Whatever CheckAndCorrectDirectory leaves in MatFileName, tried against the project
            ' file's folder, is written back to the config on the next line.
            CheckAndCorrectDirectory(MatFileName, My.Computer.FileSystem.GetParentPath(Pr.FileName))
            SetConfigSetting("MaterialsFileName", MatFileName, Project.ConfigFile)
            ' A missing materials file is skipped without a message, and the project then loads
            ' with no materials read from disk.
            If My.Computer.FileSystem.FileExists(MatFileName) Then
                LoadMaterialsFromFile(MatFileName, MaterialsInTarget, MatInTargetCounter)
            End If

            RefreshMaterialList()

            'Structure file
            If Pr.CombinedProjectFileInUse Then DefineAndSetTemporaryFileNames()
            Dim StructFileName As String = GetConfigSetting("TargetstructureFileName", Project.ConfigFile)
            CheckAndCorrectDirectory(StructFileName, My.Computer.FileSystem.GetParentPath(Pr.FileName))
            SetConfigSetting("TargetstructureFileName", StructFileName, Project.ConfigFile)
            ' As with materials, a missing structure file is skipped silently.
            If My.Computer.FileSystem.FileExists(StructFileName) Then
                LoadStructureFile(StructFileName)
            End If
            class_dynamic.RecalculateFluence() 'the fluence per step depends on the structure

            frmObjectBasedTarget.UpdateList(False)
            ' Projects loaded from disk need the energy list refreshed even when that tool window
            ' is hidden, so the update is forced.
            frmToolBoxArrayMath.UpdateEnergies(True) 'Enforce update as not displayed

            DebugMessage("Loading project finished", True)
        Else
            MsgBox("The project file " & Pr.FileName & " could not be opened!", MsgBoxStyle.Critical)
            DebugMessage("Failed opening project: cannot read " & Pr.FileName, True)
        End If
        Return 0
    End Function
    ''' <summary>
    ''' Returns -1 only when the results folder dialog is cancelled, and 0 otherwise. AddString is
    ''' appended to the combined file name, and NoUpdate keeps the config array as it is instead of
    ''' re-reading the dialogs. In single-file mode the four part files go to fixed temporary paths
    ''' and are then joined into Pr.FileName.
    ''' </summary>
    Function SaveProject(ByRef Pr As AProject, Optional ByVal AddString As String = "", Optional ByVal NoUpdate As Boolean = False) As Integer
        DebugMessage("Saving project", True)
        If NoUpdate = False Then
            ' Dialog values go into the config first, so that every later GetConfigSetting
            ' reflects what is currently on screen.
            CopyDialogEntriesToConfigFileSettings(Pr.ConfigFile)
        End If

        'determine which files exist already
        Dim DefaultFileNames, DefaultPath As String
        ' Base for the default part names; with an assumed simplified name "run", the parts become
        ' run_struct.in, run_mat.in and run_compo.in.
        DefaultFileNames = SimplifyName(Project.Name)
        DefaultPath = ""
        ' Only empty entries receive defaults, so part names the user set in project settings are
        ' kept.
        If Not Settings.SingleFileMode Then
            If GetConfigSetting("TargetstructureFileName", Pr.ConfigFile) = "" Then
                DefaultPath = DefaultFileNames & "_struct.in"
                CheckAndCorrectDirectory(DefaultPath, My.Computer.FileSystem.GetParentPath(Pr.FileName))
                SetConfigSetting("TargetstructureFileName", DefaultPath, Pr.ConfigFile)
            End If
            If GetConfigSetting("MaterialsFileName", Pr.ConfigFile) = "" Then
                DefaultPath = DefaultFileNames & "_mat.in"
                CheckAndCorrectDirectory(DefaultPath, My.Computer.FileSystem.GetParentPath(Pr.FileName))
                SetConfigSetting("MaterialsFileName", DefaultPath, Pr.ConfigFile)
            End If
            ' The composition file name lives on TargetStructure rather than in the config array.
            If (TargetStructure.CompositionFileName = "") Then
                DefaultPath = DefaultFileNames & "_compo.in"
                CheckAndCorrectDirectory(DefaultPath, My.Computer.FileSystem.GetParentPath(Pr.FileName))
                TargetStructure.CompositionFileName = DefaultPath
            End If
        Else
            ' In single-file mode the part entries are always replaced by the fixed temporary
            ' paths, whatever they held.
            DefineAndSetTemporaryFileNames()
        End If

        If GetConfigSetting("OutputFileBaseName", Pr.ConfigFile) = "" Then
            ' DefaultPath is reused here as the ByRef result, so after OK it holds the chosen
            ' folder. For example, folder C:\sim with base "run" gives OutputFileBaseName
            ' C:\sim\run.
            If GetMeADirectoryFromUser(Project.HomeDir, "Select a folder where simulation results should be stored:", DefaultPath, True) = DialogResult.OK Then
                SetConfigSetting("OutputFileBaseName", DefaultPath & "\" & DefaultFileNames, Pr.ConfigFile)
            Else
                ' On cancel, the dialog values and default part names have already gone into the
                ' config array, but nothing has been written to disk.
                Return -1
            End If
        End If


        If Settings.SingleFileMode Then
            ClearTempFiles() 'make sure temp files are deleted
            SaveConfigFile(Pr.TempFileName, Pr.ConfigFile)
        Else
            ' In multi-file mode the config is written directly to the project file the user
            ' chose.
            SaveConfigFile(Pr.FileName, Pr.ConfigFile)
        End If

        'Materials File
        StoreMaterialsToFile(GetConfigSetting("MaterialsFileName", Pr.ConfigFile), MaterialsInTarget, MatInTargetCounter, False)

        'Structure File
        WriteStructureFile(GetConfigSetting("TargetstructureFileName", Pr.ConfigFile))

        'Composition File
        If TargetStructure.SpecialGeometry = False Then
            WriteCompositionFile(TargetStructure.CompositionFileName)
        Else
            ' With a special geometry, the geometry object writes its own file and the composition
            ' file is written empty, so the file still exists for the combine step.
            class_special_geometries.TheSpecialGeometry.CreateSpecialGeometryFile()
            System.IO.File.WriteAllText(TargetStructure.CompositionFileName, "")
        End If

        If Settings.SingleFileMode Then
            ' Reads the temporary parts written above; any part that was not written becomes an
            ' empty section.
            CombineProjectFile(Pr.FileName & AddString)
        End If
        SaveSetting("iraUI", "project", "lastfilename", Project.FileName)
        frmToolBoxArrayMath.UpdateEnergies(False)
        DebugMessage("Project saved. --", True)
        ' Cleared only after every write has run, since this point is reached only when nothing
        ' was cancelled.
        Pr.Dirty = False

        Return 0
    End Function
    ''' <summary>
    ''' Returns the dialog's result, and always copies SelectedPath into ResultPath, even on Cancel,
    ''' so callers must check the result first. On Error Resume Next lets any failing step pass
    ''' without raising.
    ''' </summary>
    Function GetMeADirectoryFromUser(ByVal InitPath As String, ByVal Description As String, ByRef ResultPath As String, Optional ByVal ShowNewFolderButton As Boolean = False) As DialogResult
        On Error Resume Next
        Dim FolderBrowse As New FolderBrowserDialog
        FolderBrowse.ShowNewFolderButton = ShowNewFolderButton
        FolderBrowse.Description = Description
        FolderBrowse.SelectedPath = InitPath
        GetMeADirectoryFromUser = FolderBrowse.ShowDialog()
        ResultPath = FolderBrowse.SelectedPath
    End Function
    ''' <summary>
    ''' Copies every dialog setting into ConfigFile as strings. Checkbox values are stored as
    ''' CStr(-Checked); True is -1 in VB, so checked becomes "1" and unchecked "0". Because On Error
    ''' Resume Next is active, a failing line is skipped and the following lines still run. Returns
    ''' 0.
    ''' </summary>
    Function CopyDialogEntriesToConfigFileSettings(ByRef ConfigFile() As String)
        On Error Resume Next
        SetConfigSetting("GUI_ProjectName", Project.Name, ConfigFile)
        SetConfigSetting("ionZ", frmIonBeam.txtIonZ.Text, ConfigFile)
        SetConfigSetting("ionM", frmIonBeam.txtIonM.Text, ConfigFile)
        ' The energy box is multiplied by 1000 before storing, so "2.5" becomes "2500";
        ' CopyConfigFileSettingsToDialogs divides by 1000 on the way back.
        SetConfigSetting("ionE0", CStr(Val(frmIonBeam.txtIonEnergy.Text) * 1000), ConfigFile)

        If Not IsNothing(frmIonBeam) Then
            ' Rows 0 to 2 of the cosine grid map to x, y and z, and column 1 holds the value.
            SetConfigSetting("ion_vx", CStr(frmIonBeam.dgridCosines.Rows.Item(0).Cells(1).Value), ConfigFile)
            SetConfigSetting("ion_vy", CStr(frmIonBeam.dgridCosines.Rows.Item(1).Cells(1).Value), ConfigFile)
            SetConfigSetting("ion_vz", CStr(frmIonBeam.dgridCosines.Rows.Item(2).Cells(1).Value), ConfigFile)
            SetConfigSetting("ion_distribution", CStr(frmIonBeam.cmbIonDistribution.SelectedIndex), ConfigFile)

            SetConfigSetting("enter_x", CStr(frmIonBeam.dgridEntry.Rows.Item(0).Cells(1).Value), ConfigFile)
            SetConfigSetting("enter_y", CStr(frmIonBeam.dgridEntry.Rows.Item(1).Cells(1).Value), ConfigFile)
            SetConfigSetting("enter_z", CStr(frmIonBeam.dgridEntry.Rows.Item(2).Cells(1).Value), ConfigFile)
            ' Row 3 of the entry grid holds the beam spread, after the three entry coordinates.
            SetConfigSetting("beam_spread", CStr(frmIonBeam.dgridEntry.Rows.Item(3).Cells(1).Value), ConfigFile)

            'Further do multiple energy settings
            SetConfigSetting("GUI_UseMultipleEnergies", CStr(-frmIonBeam.chkMultipleEnergies.Checked), ConfigFile)
            SetConfigSetting("GUI_MultiEnergies", frmIonBeam.txtMultipleEnergies.Text, ConfigFile)
        End If
        ' Runs after the checkbox and text are stored, and reads them directly from frmIonBeam.
        CreateMultipleEnergyArray()

        'frmSimpars -------------------------------
        SetConfigSetting("max_no_ions", frmSimPars.txtMaxNoIons.Text, ConfigFile)
        SetConfigSetting("simulation_type", CStr(frmSimPars.cmbSimulationType.SelectedIndex), ConfigFile)
        SetConfigSetting("straggling_model", CStr(frmSimPars.cmbStraggling.SelectedIndex), ConfigFile)
        SetConfigSetting("flight_length_type", CStr(frmSimPars.cmbFlightLengthModel.SelectedIndex), ConfigFile)
        SetConfigSetting("flight_length_constant", frmSimPars.txtConstantFlightLength.Text, ConfigFile)
        SetConfigSetting("detailed_sputtering", CStr(-frmSimPars.chkDetailedSputtering.Checked), ConfigFile)
        SetConfigSetting("min_energy", frmSimPars.txtMinEnergy.Text, ConfigFile)
        SetConfigSetting("storage_interval", frmSimPars.txtStorageInterval.Text, ConfigFile)
        SetConfigSetting("store_transmitted_ions", CStr(-frmSimPars.chkStoreTransmittedIons.Checked), ConfigFile)
        SetConfigSetting("store_ion_paths", CStr(-frmSimPars.chkStoreIonPaths.Checked), ConfigFile)
        SetConfigSetting("store_recoil_cascades", CStr(-frmSimPars.chkStoreRecoilPaths.Checked), ConfigFile)
        SetConfigSetting("store_path_limit", frmSimPars.txtStopPathLimit.Text, ConfigFile)
        SetConfigSetting("store_path_limit_rec", frmSimPars.txtStopRecoilLimit.Text, ConfigFile)
        SetConfigSetting("display_interval", frmSimPars.txtDisplayInterval.Text, ConfigFile)
        SetConfigSetting("seed1", frmSimPars.txtSeed1.Text, ConfigFile)
        SetConfigSetting("seed2", frmSimPars.txtSeed2.Text, ConfigFile)
        SetConfigSetting("multiple_collisions", frmSimPars.txtMultipleCollisions.Text, ConfigFile)
        SetConfigSetting("scattering_calculation", CStr(frmSimPars.cmbScatteringCalculation.SelectedIndex), ConfigFile)
        SetConfigSetting("transport_type", CStr(frmSimPars.cmbTransportType.SelectedIndex), ConfigFile)
        SetConfigSetting("store_energy_deposit", CStr(-frmSimPars.chkStoreEnergyDeposit.Checked), ConfigFile)
        SetConfigSetting("store_range3d", CStr(-frmSimPars.chkStoreRange3D.Checked), ConfigFile)
        SetConfigSetting("store_info_file", CStr(-frmSimPars.chkStoreInfoFile.Checked), ConfigFile)
        SetConfigSetting("store_joined_output", CStr(-frmSimPars.chkStoreJoinedOutput.Checked), ConfigFile)

        'run iradina------------------------------
        SetConfigSetting("GUI_chkWaitIradina", CStr(-frmRunIradina.chkWaitToFinish.Checked), ConfigFile)
        SetConfigSetting("GUI_chkMonitorState", CStr(-frmRunIradina.chkRunningStatus.Checked), ConfigFile)
        SetConfigSetting("GUI_chkWaitClose", CStr(-frmRunIradina.chkPauseFinish.Checked), ConfigFile)
        SetConfigSetting("GUI_chkManualEdit", CStr(-frmRunIradina.chkManualCMDLine.Checked), ConfigFile)
        SetConfigSetting("GUI_cmdLine", frmRunIradina.txtCommandLine.Text, ConfigFile)
        SetConfigSetting("GUI_chkNoExistingEnergies", CStr(-frmRunIradina.chkNoExistingEnergies.Checked), ConfigFile)

        'special geometries
        SetConfigSetting("GUI_SpecGeomExtension", class_special_geometries.TheSpecialGeometry.Extension, ConfigFile)

        'object based target
        SetConfigSetting("GUI_ObjectAutoRedraw", CStr(-frmObjectBasedTarget.chkAutoUpdateObjectView.Checked), ConfigFile)
        SetConfigSetting("GUI_ObjectDrawGrid", CStr(-frmObjectBasedTarget.chkDrawGrid.Checked), ConfigFile)
        SetConfigSetting("GUI_ObjectDrawIonBeam", CStr(-frmObjectBasedTarget.chkDrawIonBeam.Checked), ConfigFile)
        ' Track bar positions are stored as plain integers; on load they are applied only when
        ' they fall inside the bar's range.
        SetConfigSetting("GUI_ObjectDrawScaling", CStr(frmObjectBasedTarget.trackCameraScale.Value), ConfigFile)
        'as well as for blocks test
        SetConfigSetting("GUI_3dBlockAutoRedraw", CStr(-frmObjectBasedTarget.chkBLocksAutoRedraw.Checked), ConfigFile)
        SetConfigSetting("GUI_3dBlockDrawGrid", CStr(-frmObjectBasedTarget.chkBlocksDrawGrid.Checked), ConfigFile)
        SetConfigSetting("GUI_3dBlockDrawIonBeam", CStr(-frmObjectBasedTarget.chkBlockDrawIonBeam.Checked), ConfigFile)
        SetConfigSetting("GUI_3dBlockDrawScaling", CStr(frmObjectBasedTarget.trackBlockScaling.Value), ConfigFile)

        'dynamic settings
        If class_dynamic.DYNAMIC Then
            ' These keys are written only when class_dynamic.DYNAMIC is set; otherwise whatever
            ' values the config already holds stay unchanged.
            SetConfigSetting("GUI_dynamic_activated", CStr(-frmSimPars.chkUseDynamic.Checked), ConfigFile)
            SetConfigSetting("dynamic_type", CStr(frmSimPars.cmbSelectDynamicAlgorithm.SelectedIndex), ConfigFile)
            SetConfigSetting("GUI_dynamic_combine_elements", CStr(-frmSimPars.chkCombineSameElements.Checked), ConfigFile)

            ' The dynamic settings are taken in before the fluence is recalculated, which depends
            ' on them.
            class_dynamic.AcceptDynamicConfigSettings()
            class_dynamic.RecalculateFluence() 'the fluence per step follows the stored beam direction

        End If
        Return 0
    End Function

    ''' <summary>
    ''' Starts a new project with all the required operations
    ''' </summary>
    ''' <remarks></remarks>
    Sub StartNewProject()
        ' Resets the project metadata, objects, materials and part file entries, then asks for a
        ' name. Dirty starts as True, so the new project counts as unsaved.
        DebugMessage("Starting new project", True)
        HideChildWindows()
        Project.Dirty = True
        ' With no file name set, the first SaveClick is forced through the Save As dialog.
        Project.FileNameIsSet = False
        Project.FileName = ""
        Project.HomeDir = ""
        Project.IsLoaded = True
        Project.Name = "New project"
        class_TargetObjects.ClearAllObjects()
        frmObjectBasedTarget.lstObjectList.Items.Clear() 'completely delete all objects
        ClearAllMaterials()
        ' An empty extension leaves no special geometry stored for this project.
        SetConfigSetting("GUI_SpecGeomExtension", "", Project.ConfigFile)
        ' An empty output base name makes the first SaveProject ask for a results folder;
        ' empty part file names make it build name_struct.in etc.
        SetConfigSetting("OutputFileBaseName", "", Project.ConfigFile)
        SetConfigSetting("TargetstructureFileName", "", Project.ConfigFile)
        SetConfigSetting("MaterialsFileName", "", Project.ConfigFile)
        TargetStructure.CompositionFileName = ""
        ' New projects start with energy deposit storage off and a status interval of 10000.
        SetConfigSetting("store_energy_deposit", "0", Project.ConfigFile)
        SetConfigSetting("status_update_interval", "10000", Project.ConfigFile)

        ' InputBox returns an empty string both for empty input and for Cancel; either case gives
        ' the name "Empty".
        Dim NewName As String = InputBox("Enter project name:", , Project.Name)
        If Len(NewName) > 0 Then
            Project.Name = NewName
        Else
            Project.Name = "Empty"
        End If
        UpdateProjectName()
        DebugMessage("New project started", True)
    End Sub

    ''' <summary>
    ''' Reverse of CopyDialogEntriesToConfigFileSettings: it reads each config key and sets the
    ''' matching control. Combo box and track bar values are applied only when in range; otherwise
    ''' the control keeps its current selection. For example, simulation_type "7" with five items
    ''' leaves the combo unchanged. On Error Resume Next skips any failing assignment. Returns 0.
    ''' </summary>
    Function CopyConfigFileSettingsToDialogs(ByRef ConfigFile() As String)
        On Error Resume Next
        Project.Name = GetConfigSetting("GUI_ProjectName", ConfigFile)
        frmMain.Text = "iraUI: " & Project.Name

        'frmIonbeam ---------------------------------------
        frmIonBeam.txtIonZ.Text = GetConfigSetting("ionZ", ConfigFile)
        ' The element label is derived from the atomic number just placed in the text box.
        frmIonBeam.lblElementName.Text = PSE_ZtoName(CInt(Val(frmIonBeam.txtIonZ.Text)))
        frmIonBeam.txtIonM.Text = GetConfigSetting("ionM", ConfigFile)
        ' Written with a point, as Val reads it back on saving.
        frmIonBeam.txtIonEnergy.Text = (1 / 1000 * Val(GetConfigSetting("ionE0", ConfigFile))).ToString(Globalization.CultureInfo.InvariantCulture)

        frmIonBeam.dgridCosines.Rows.Item(0).Cells(1).Value = GetConfigSetting("ion_vx", ConfigFile)
        frmIonBeam.dgridCosines.Rows.Item(1).Cells(1).Value = GetConfigSetting("ion_vy", ConfigFile)
        frmIonBeam.dgridCosines.Rows.Item(2).Cells(1).Value = GetConfigSetting("ion_vz", ConfigFile)
        Dim DummyInt As Integer = CInt(Val(GetConfigSetting("ion_distribution", ConfigFile)))
        ' Val reads the leading number, so "2abc" gives 2; a value outside the item range leaves
        ' the current selection unchanged.
        If DummyInt >= 0 And DummyInt < frmIonBeam.cmbIonDistribution.Items.Count Then frmIonBeam.cmbIonDistribution.SelectedIndex = DummyInt

        frmIonBeam.dgridEntry.Rows.Item(0).Cells(1).Value = GetConfigSetting("enter_x", ConfigFile)
        frmIonBeam.dgridEntry.Rows.Item(1).Cells(1).Value = GetConfigSetting("enter_y", ConfigFile)
        frmIonBeam.dgridEntry.Rows.Item(2).Cells(1).Value = GetConfigSetting("enter_z", ConfigFile)
        frmIonBeam.dgridEntry.Rows.Item(3).Cells(1).Value = GetConfigSetting("beam_spread", ConfigFile)

        ' Any nonzero numeric value counts as checked, so both "1" and "-1" tick the box.
        frmIonBeam.chkMultipleEnergies.Checked = (Val(GetConfigSetting("GUI_UseMultipleEnergies", ConfigFile)) <> 0)
        frmIonBeam.txtMultipleEnergies.Text = GetConfigSetting("GUI_MultiEnergies", ConfigFile)
        'frmSimpars -------------------------------------------------------------
        frmSimPars.txtMaxNoIons.Text = GetConfigSetting("max_no_ions", ConfigFile)
        DummyInt = CInt(Val(GetConfigSetting("simulation_type", ConfigFile)))
        If DummyInt >= 0 And DummyInt < frmSimPars.cmbSimulationType.Items.Count Then frmSimPars.cmbSimulationType.SelectedIndex = DummyInt
        DummyInt = CInt(Val(GetConfigSetting("straggling_model", ConfigFile)))
        If DummyInt >= 0 And DummyInt < frmSimPars.cmbStraggling.Items.Count Then frmSimPars.cmbStraggling.SelectedIndex = DummyInt
        DummyInt = CInt(Val(GetConfigSetting("flight_length_type", ConfigFile)))
        If DummyInt >= 0 And DummyInt < frmSimPars.cmbFlightLengthModel.Items.Count Then frmSimPars.cmbFlightLengthModel.SelectedIndex = DummyInt
        frmSimPars.txtConstantFlightLength.Text = GetConfigSetting("flight_length_constant", ConfigFile)
        frmSimPars.chkDetailedSputtering.Checked = (Val(GetConfigSetting("detailed_sputtering", ConfigFile)) <> 0)
        frmSimPars.txtMinEnergy.Text = GetConfigSetting("min_energy", ConfigFile)
        frmSimPars.txtStorageInterval.Text = GetConfigSetting("storage_interval", ConfigFile)
        frmSimPars.chkStoreTransmittedIons.Checked = (Val(GetConfigSetting("store_transmitted_ions", ConfigFile)) <> 0)
        frmSimPars.chkStoreIonPaths.Checked = (Val(GetConfigSetting("store_ion_paths", ConfigFile)) <> 0)
        frmSimPars.chkStoreRecoilPaths.Checked = (Val(GetConfigSetting("store_recoil_cascades", ConfigFile)) <> 0)
        frmSimPars.chkStoreEnergyDeposit.Checked = (Val(GetConfigSetting("store_energy_deposit", ConfigFile)) <> 0)
        frmSimPars.chkStoreRange3D.Checked = (Val(GetConfigSetting("store_range3d", ConfigFile)) <> 0)
        frmSimPars.chkStoreInfoFile.Checked = (Val(GetConfigSetting("store_info_file", ConfigFile)) <> 0)
        frmSimPars.chkStoreJoinedOutput.Checked = (Val(GetConfigSetting("store_joined_output", ConfigFile)) <> 0)
        frmSimPars.txtStopPathLimit.Text = GetConfigSetting("store_path_limit", ConfigFile)
        frmSimPars.txtStopRecoilLimit.Text = GetConfigSetting("store_path_limit_rec", ConfigFile)
        frmSimPars.txtDisplayInterval.Text = GetConfigSetting("display_interval", ConfigFile)
        frmSimPars.txtSeed1.Text = GetConfigSetting("seed1", ConfigFile)
        frmSimPars.txtSeed2.Text = GetConfigSetting("seed2", ConfigFile)
        frmSimPars.txtMultipleCollisions.Text = GetConfigSetting("multiple_collisions", ConfigFile)
        DummyInt = CInt(Val(GetConfigSetting("scattering_calculation", ConfigFile)))
        If DummyInt >= 0 And DummyInt < frmSimPars.cmbScatteringCalculation.Items.Count Then frmSimPars.cmbScatteringCalculation.SelectedIndex = DummyInt
        DummyInt = CInt(Val(GetConfigSetting("transport_type", ConfigFile)))
        If DummyInt >= 0 And DummyInt < frmSimPars.cmbTransportType.Items.Count Then frmSimPars.cmbTransportType.SelectedIndex = DummyInt

        frmRunIradina.chkWaitToFinish.Checked = (Val(GetConfigSetting("GUI_chkWaitIradina", ConfigFile)) <> 0)
        frmRunIradina.chkPauseFinish.Checked = (Val(GetConfigSetting("GUI_chkWaitClose", ConfigFile)) <> 0)
        frmRunIradina.chkRunningStatus.Checked = (Val(GetConfigSetting("GUI_chkMonitorState", ConfigFile)) <> 0)
        frmRunIradina.chkManualCMDLine.Checked = (Val(GetConfigSetting("GUI_chkManualEdit", ConfigFile)) <> 0)
        frmRunIradina.txtCommandLine.Text = GetConfigSetting("GUI_cmdLine", ConfigFile)
        frmRunIradina.chkNoExistingEnergies.Checked = Val(GetConfigSetting("GUI_chkNoExistingEnergies", ConfigFile)) <> 0

        'special geometries
        class_special_geometries.ActivateSpecialGeometry(GetConfigSetting("GUI_SpecGeomExtension", ConfigFile))

        'run micro target window
        frmObjectBasedTarget.chkAutoUpdateObjectView.Checked = (Val(GetConfigSetting("GUI_ObjectAutoRedraw", ConfigFile)) <> 0)
        frmObjectBasedTarget.chkDrawGrid.Checked = (Val(GetConfigSetting("GUI_ObjectDrawGrid", ConfigFile)) <> 0)
        frmObjectBasedTarget.chkDrawIonBeam.Checked = (Val(GetConfigSetting("GUI_ObjectDrawIonBeam", ConfigFile)) <> 0)
        DummyInt = CInt(Val(GetConfigSetting("GUI_ObjectDrawScaling", ConfigFile)))
        ' Track bar values are kept only inside Minimum..Maximum, because an out-of-range Value
        ' would raise an error.
        If DummyInt >= frmObjectBasedTarget.trackCameraScale.Minimum And DummyInt <= frmObjectBasedTarget.trackCameraScale.Maximum Then frmObjectBasedTarget.trackCameraScale.Value = DummyInt

        frmObjectBasedTarget.chkBLocksAutoRedraw.Checked = (Val(GetConfigSetting("GUI_3dBlockAutoRedraw", ConfigFile)) <> 0)
        frmObjectBasedTarget.chkBlocksDrawGrid.Checked = (Val(GetConfigSetting("GUI_3dBlockDrawGrid", ConfigFile)) <> 0)
        frmObjectBasedTarget.chkBlockDrawIonBeam.Checked = (Val(GetConfigSetting("GUI_3dBlockDrawIonBeam", ConfigFile)) <> 0)
        DummyInt = CInt(Val(GetConfigSetting("GUI_3dBlockDrawScaling", ConfigFile)))
        If DummyInt >= frmObjectBasedTarget.trackBlockScaling.Minimum And DummyInt <= frmObjectBasedTarget.trackBlockScaling.Maximum Then frmObjectBasedTarget.trackBlockScaling.Value = DummyInt

        ''dynamic
        If class_dynamic.DYNAMIC Then
            frmSimPars.chkUseDynamic.Checked = (Val(GetConfigSetting("GUI_dynamic_activated", ConfigFile)) <> 0)

            frmSimPars.chkCombineSameElements.Checked = (Val(GetConfigSetting("GUI_dynamic_combine_elements", ConfigFile)) <> 0)
            DummyInt = CInt(Val(GetConfigSetting("dynamic_type", ConfigFile)))
            If DummyInt >= 0 And DummyInt < frmSimPars.cmbSelectDynamicAlgorithm.Items.Count Then
                class_dynamic.SelectedAlgorithm = DummyInt
                frmSimPars.cmbSelectDynamicAlgorithm.SelectedIndex = DummyInt
            End If

            ' Pending window messages are processed before the dynamic parameters are read into
            ' class_dynamic.
            Application.DoEvents()

            ' The config holds these as text; Val converts them, and CInt rounds the two step
            ' values to integers.
            class_dynamic.dynamic_ion_step = CInt(Val(GetConfigSetting("dynamic_ion_step", ConfigFile)))
            class_dynamic.dynamic_proj_factor = Val(GetConfigSetting("dynamic_proj_factor", ConfigFile))
            class_dynamic.dynamic_store_step = CInt(Val(GetConfigSetting("dynamic_store_step", ConfigFile)))

            class_dynamic.ReadAllAdditionalConfigFileSettings()


            ' Fills the parameter grid from the algorithm at index SelectedAlgorithm, after
            ' ReadAllAdditionalConfigFileSettings has run.
            class_dynamic.ListOfDynamicAlgorithms(class_dynamic.SelectedAlgorithm).FillDataGridWithMyParameters(frmSimPars.dGridDynamicParameters)

        End If
        Return 0
    End Function

    Sub UpdateProjectName()
        frmMain.Text = "iraUI: " & Project.Name
    End Sub
    ''' <summary>
    ''' Rebuilds Project.Energies from frmIonBeam. With multiple energies checked, the
    ''' comma-separated text is split, so "100,200,300" gives EnergiesCount 3. Otherwise, the single
    ''' energy box becomes the only entry. On Error Resume Next skips any failing step.
    ''' </summary>
    Sub CreateMultipleEnergyArray()
        On Error Resume Next
        ''creates array for multiple energies and related hints
        Dim HelpStr() As String
        DebugMessage("Preparing array for multiple energies ... ", False)
        If frmIonBeam.chkMultipleEnergies.Checked = True Then
            ' VB Split returns a one-element array for an empty string, so empty text gives a
            ' count of 1. A trailing comma, as in "100,200,", adds an empty third piece.
            HelpStr = Split(frmIonBeam.txtMultipleEnergies.Text, ",")
            Project.EnergiesCount = Enumerable.Count(HelpStr)
            ' Both arrays are sized to the count; the existence flags start as False.
            ReDim Project.Energies(0 To Project.EnergiesCount - 1)
            ReDim Project.EnergiesExist(0 To Project.EnergiesCount - 1)
            ConvertArrayStringToDouble(HelpStr, Project.Energies, Project.EnergiesCount)
            DebugMessage("created for " & Project.EnergiesCount & " energies.", True)
        Else
            ' In this branch EnergiesExist is not resized, so it keeps whatever size it had
            ' before.
            Project.EnergiesCount = 1
            ReDim Project.Energies(0)
            ' The single energy comes from the text box as shown, not multiplied by 1000 as ionE0
            ' is.
            Project.Energies(0) = Val(frmIonBeam.txtIonEnergy.Text)
            DebugMessage("created for single energy.", True)
        End If
    End Sub

    ''' <summary>
    ''' Only acts on a project that already has a file name. The part names are set to the project
    ''' file path plus a suffix, so C:\sim\a.irad gives C:\sim\a.irad_struct.in. The old files are
    ''' copied there, overwriting any existing copies, and the project is saved. Any error jumps to
    ''' L0.
    ''' </summary>
    Sub MoveAllFilesToProjectDir()
        DebugMessage("Moving files to project dir ...", True)
        On Error GoTo L0
        If Project.FileNameIsSet Then
            Dim Atmp, Amats, Acomps, FileNameStringtmp As String
            Atmp = GetConfigSetting("TargetstructureFileName", Project.ConfigFile)
            Amats = GetConfigSetting("MaterialsFileName", Project.ConfigFile)
            Acomps = TargetStructure.CompositionFileName
            FileNameStringtmp = Project.FileName

            SetConfigSetting("TargetstructureFileName", FileNameStringtmp & "_struct.in", Project.ConfigFile)
            SetConfigSetting("MaterialsFileName", FileNameStringtmp & "_mat.in", Project.ConfigFile)
            TargetStructure.CompositionFileName = FileNameStringtmp & "_compo.in"

            ' Each copy reads the new target back from the config just set, so the source and
            ' target pairs match line by line.
            My.Computer.FileSystem.CopyFile(Atmp, GetConfigSetting("TargetstructureFileName", Project.ConfigFile), True)
            My.Computer.FileSystem.CopyFile(Amats, GetConfigSetting("MaterialsFileName", Project.ConfigFile), True)
            My.Computer.FileSystem.CopyFile(Acomps, TargetStructure.CompositionFileName, True)
            ' SaveClick writes the updated names; FileNameIsSet is True here, so no dialog is
            ' shown.
            SaveClick()
            DebugMessage("OK", True)
            Exit Sub

        End If
        Exit Sub
L0:
        DebugMessage("Error! Cannot move files", True)
        MsgBox("Error copying files!", MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' ParametersOK stays True only if every check passes. Each failing check sets it False and
    ''' appends its message plus a blank line to ErrorText. All checks run rather than stopping at
    ''' the first failure.
    ''' </summary>
    Function ParameterSafetyCheck(ByRef Pr As AProject, Optional ByRef ErrorText As String = "") As Boolean
        'checks Parameter for plausibility
        DebugMessage("Checking parameters", True)
        Dim ParametersOK As Boolean = True
        Dim sim_type, flight_type, transport_type As Integer
        Dim MyString As String
        ' Values below 0.0001, including zero and any negative x cosine, are flagged.
        If Val(GetConfigSetting("ion_vx", Pr.ConfigFile)) < 0.0001 Then
            ParametersOK = False
            ErrorText = ErrorText & "Ion velocity in x direction is very small! It should be significantly larger than 0. Otherwise computation times may become extremely large or infinite." & vbCrLf & vbCrLf
        End If

        ' The limit is on the full path length, directory included.
        If Len(Pr.FileName) > 96 Then
            ParametersOK = False
            ErrorText = ErrorText & "Project filename has > 96 characters (including directory). This may cause trouble in windows systems." & vbCrLf & vbCrLf
        End If

        ' The settings are compared as strings, so only exactly "1" for sputtering and anything
        ' other than exactly "0" for transport trigger this check.
        If GetConfigSetting("detailed_sputtering", Pr.ConfigFile) = "1" Then
            If GetConfigSetting("transport_type", Pr.ConfigFile) <> "0" Then
                ParametersOK = False
                ErrorText = ErrorText & "You chose to calculate detailed sputtering, but selected transport mode 1. For reasonable results, it is recommended to select transport type 0 in this case!" & vbCrLf & vbCrLf
            End If
        End If

        ' The directory part of the output base name must already exist; for example, base
        ' C:\sim\run requires C:\sim.
        MyString = GetDirectoryFromFileName(GetConfigSetting("OutputFileBasename", Pr.ConfigFile))
        If My.Computer.FileSystem.DirectoryExists(MyString) = False Then
            ParametersOK = False
            ErrorText = ErrorText & "The selected output directory does not exist. (" & MyString & ")" & vbCrLf & "Please correct it under File->Project properties." & vbCrLf & vbCrLf
        End If

        ' CheckExistingFiles receives the same ErrorText and may append its own messages.
        If CheckExistingFiles(ErrorText) = False Then ParametersOK = False

        If class_special_geometries.SelectedGeometry = SpecialGeometries.Nanowire Then
            If MatInTargetCounter < 2 Then
                ParametersOK = False
                ErrorText = ErrorText & "You must define at least two materials for the nanowire geometry!" & vbCrLf & vbCrLf
            End If
        End If

        transport_type = CInt(Val(GetConfigSetting("transport_type", Pr.ConfigFile)))
        sim_type = CInt(Val(GetConfigSetting("simulation_type", Pr.ConfigFile)))
        flight_type = CInt(Val(GetConfigSetting("flight_length_type", Pr.ConfigFile)))
        If sim_type > 3 Then
            If transport_type = 0 Then
                ParametersOK = False
                ErrorText = ErrorText & "Kinchin Pease quick calculation of damage can only be used with transport_type=1 (Fast transport)!" & vbCrLf & vbCrLf
            End If
            If flight_type <> 3 Then
                ParametersOK = False
                ErrorText = ErrorText & "Kinchin Pease quick calculation should be used with SRIM like free flight path (no. 3)!" & vbCrLf & vbCrLf
            End If
        End If

        ' Flight length types above 2 are rejected with transport type 0.
        If transport_type = 0 And flight_type > 2 Then
            ParametersOK = False
            ErrorText = ErrorText & "Transport type 0 (Full steps) cannot be used together with flight length type 3 (SRIM like)" & vbCrLf & vbCrLf
        End If

        If TargetStructure.SpecialGeometry Then
            If frmSimPars.chkUseDynamic.Checked Then
                ParametersOK = False
                ErrorText = ErrorText & "The dynamic iradina version and special geometries should not be used together! This will not work as expected." & vbCrLf & vbCrLf
            End If
        End If

        'Check individual settings for dynamic algorithms, if applicable
        If class_dynamic.DYNAMIC Then
            If frmSimPars.chkUseDynamic.Checked Then
                If class_dynamic.SelectedAlgorithm = class_dynamic.Dynamic_Algorithms.DYNAL_x_relax Then 'dynamic x_relax applied
                    Dim MyDynam As class_dynamic_x_relax = CType(class_dynamic.ListOfDynamicAlgorithms(class_dynamic.Dynamic_Algorithms.DYNAL_x_relax), class_dynamic_x_relax)
                    ' The fixed x position is compared against the target's cell count in x, so
                    ' with 100 cells the largest accepted value is 99.
                    If MyDynam.Dynamic_fixed_x_pos >= TargetStructure.CellCountX Then
                        ParametersOK = False
                        ErrorText = ErrorText & "The fixed x position for the dynamic x_relax must be smaller than the number of cells in x direction!" & vbCrLf & vbCrLf
                    End If
                End If
            End If
        End If

        If ParametersOK Then
            DebugMessage("ok", True)
        Else
            DebugMessage("Problems occured", True)
        End If
        Return ParametersOK
    End Function

    ''' <summary>
    ''' True when the plain base name has an .ions.total file, or when any per-energy file exists.
    ''' For example, base C:\sim\run with energy 500 gives C:\sim\runE500.ions.total. CStr formats
    ''' the energy in the current culture. Project.Energies must already be built.
    ''' </summary>
    Function CheckOutputFilesExist() As Boolean
        'checks if output files are present

        Dim AtomBaseName As String = GetConfigSetting("OutputFileBasename", Project.ConfigFile)
        Dim EnergyIndex As Integer
        CheckOutputFilesExist = False
        If My.Computer.FileSystem.FileExists(AtomBaseName & ".ions.total") Then CheckOutputFilesExist = True

        For EnergyIndex = 0 To Project.Energies.Count - 1
            If My.Computer.FileSystem.FileExists(AtomBaseName & "E" & CStr(Project.Energies(EnergyIndex)) & ".ions.total") Then CheckOutputFilesExist = True
        Next
    End Function

    ''' <summary>
    ''' Pr is passed ByVal, but only reads are made, so the copy is never written back.
    ''' </summary>
    Sub LoadProjectSettingToDialog(ByVal Pr As AProject)
        With frmProjectSettings
            .txtProjectName.Text = Pr.Name
            .txtProjectFilename.Text = Pr.FileName
            .txtOutputBaseName.Text = GetConfigSetting("OutputFileBaseName", Pr.ConfigFile)
            .txtMaterialsFile.Text = GetConfigSetting("MaterialsFileName", Pr.ConfigFile)
            .txtStructureFile.Text = GetConfigSetting("TargetstructureFilename", Pr.ConfigFile)
            .txtTargetCompositionFile.Text = TargetStructure.CompositionFileName
            .txtComment.Text = GetConfigSetting("GUI_Comment", Pr.ConfigFile)
        End With
    End Sub

    ''' <summary>
    ''' Writes the project settings dialog back without changing FileNameIsSet or HomeDir, so a
    ''' typed file name is used as it stands on the next save.
    ''' </summary>
    Sub CopyProjectSettingFromDialog(ByRef Pr As AProject)
        With frmProjectSettings
            Pr.Name = .txtProjectName.Text
            Pr.FileName = .txtProjectFilename.Text
            SetConfigSetting("MaterialsFileName", .txtMaterialsFile.Text, Pr.ConfigFile)
            SetConfigSetting("TargetstructureFilename", .txtStructureFile.Text, Pr.ConfigFile)
            TargetStructure.CompositionFileName = .txtTargetCompositionFile.Text
            SetConfigSetting("GUI_Comment", .txtComment.Text, Pr.ConfigFile)
            SetConfigSetting("OutputFileBaseName", .txtOutputBaseName.Text, Pr.ConfigFile)
        End With
    End Sub

    'One project file is a present dummy project containing all the information within one file
    Public SingleProjectFileName As String

    'The function splits the project file into multiple parts. In order not to overwrite existing files
    'such temporary files will be emplyed
    Private tempProjectFile, tempStructFile, tempMatFile, tempCompFile As String

    ''' <summary>
    ''' Reads a combined file line by line. Lines before any marker, and lines after a config,
    ''' structure or materials marker, are joined into one string per section, each line preceded by
    ''' vbCrLf, with empty lines dropped. For example, "a=1", "", "b=2" become vbCrLf &amp; "a=1"
    ''' &amp; vbCrLf &amp; "b=2". After the composition marker, every remaining line, empty or not,
    ''' is copied verbatim to the temporary composition file.
    ''' </summary>
    Sub SplitProjectFile(ByVal strFileName As String)
        On Error Resume Next

        Dim ErrMSG As String = "Unknown error occurred while reading project file."
        DebugMessage("Splitting combined project file... ", False)

        If Not My.Computer.FileSystem.FileExists(strFileName) Then
            DebugMessage(ErrMSG, True)
            MsgBox(ErrMSG, MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim a As FileStream
        Dim w As StreamWriter
        Dim MyStrings(0 To 3) As String, CurrentType As Integer
        CurrentType = 0
        ' The composition temp file is created or truncated before reading begins, so it holds
        ' only this file's section.
        a = New FileStream(tempCompFile, FileMode.Create, FileAccess.Write)
        w = New StreamWriter(a)
        Dim InFile As StreamReader = My.Computer.FileSystem.OpenTextFileReader(strFileName)

        While Not InFile.EndOfStream
            Dim tmpstr As String = InFile.ReadLine
            ' Once the composition section starts, marker lines are no longer recognised and are
            ' copied like ordinary content.
            If CurrentType < 3 Then
                Select Case tmpstr
                    Case "#<<<BEGIN CONFIGFILE"
                        CurrentType = 0
                    Case "#<<<BEGIN STRUCTUREFILE"
                        CurrentType = 1
                    Case "#<<<BEGIN MATFILE"
                        CurrentType = 2
                    Case "#<<<BEGIN COMPFILE"
                        CurrentType = 3
                    Case Else
                        If Len(tmpstr) > 0 Then MyStrings(CurrentType) = MyStrings(CurrentType) & vbCrLf & tmpstr
                End Select
            Else
                w.WriteLine(tmpstr)
            End If
        End While
        InFile.Close()


        'cleanup and write output
        w.Close()
        a.Close()
        ' The first three sections are written only after the whole file has been read; each write
        ' replaces any earlier temporary file.
        System.IO.File.WriteAllText(tempProjectFile, MyStrings(0))
        System.IO.File.WriteAllText(tempStructFile, MyStrings(1))
        System.IO.File.WriteAllText(tempMatFile, MyStrings(2))

        DebugMessage("finished", True)
    End Sub

    ''' <summary>
    ''' Builds the combined file from the four temporary files in the order config, structure,
    ''' materials, composition, each introduced by its marker line. A missing temporary file leaves
    ''' an empty section. The target is overwritten, and on error a message box shows ErrMSG.
    ''' </summary>
    Sub CombineProjectFile(ByVal strFileName As String)
        On Error GoTo L0
        Dim ErrMSG As String = "Unknown error occurred while combining project file!"
        If My.Computer.FileSystem.FileExists(strFileName) Then
            Application.DoEvents()
        End If
        DebugMessage("Combining project file... ", False)
        Dim MyString As String = ""
        ' The first marker must be the file's first line, because IsCombinedProjectFile tests only
        ' that line.
        MyString = "#<<<BEGIN CONFIGFILE" & vbCrLf
        If My.Computer.FileSystem.FileExists(tempProjectFile) Then MyString = MyString & System.IO.File.ReadAllText(tempProjectFile)
        MyString = MyString & vbCrLf & "#<<<BEGIN STRUCTUREFILE" & vbCrLf
        If My.Computer.FileSystem.FileExists(tempStructFile) Then MyString = MyString & System.IO.File.ReadAllText(tempStructFile)
        MyString = MyString & vbCrLf & "#<<<BEGIN MATFILE" & vbCrLf
        If My.Computer.FileSystem.FileExists(tempMatFile) Then MyString = MyString & System.IO.File.ReadAllText(tempMatFile)
        MyString = MyString & vbCrLf & "#<<<BEGIN COMPFILE" & vbCrLf
        If My.Computer.FileSystem.FileExists(tempCompFile) Then MyString = MyString & System.IO.File.ReadAllText(tempCompFile)
        ' ErrMSG is changed just before the write, so only a failure while writing names the
        ' target file.
        ErrMSG = "Error! Cannot write to file " & strFileName
        System.IO.File.WriteAllText(strFileName, MyString)

        DebugMessage("OK.", True)
        Exit Sub
L0:
        MsgBox(ErrMSG, MsgBoxStyle.Critical)
        DebugMessage(ErrMSG, True)
    End Sub

    ''' <summary>
    ''' Builds fixed temporary paths by appending the names directly to TempDirectory, with no
    ''' separator added. It points TempFileName, both part file entries in the config and the
    ''' composition name at those paths, so every later read or write of a part uses them.
    ''' </summary>
    Sub DefineAndSetTemporaryFileNames()
        tempProjectFile = TempDirectory & "iraUI_temp_ProjFile.tmp"
        tempStructFile = TempDirectory & "iraUI_temp_StructFile.tmp"
        tempMatFile = TempDirectory & "iraUI_temp_MatFile.tmp"
        tempCompFile = TempDirectory & "iraUI_temp_CompFile.tmp"

        Project.TempFileName = tempProjectFile

        'structures
        SetConfigSetting("TargetstructureFileName", tempStructFile, Project.ConfigFile)
        SetConfigSetting("MaterialsFileName", tempMatFile, Project.ConfigFile)
        TargetStructure.CompositionFileName = tempCompFile
    End Sub

    ''' <summary>
    ''' Returns True only when the first line is exactly the config marker. A missing file returns
    ''' False, and any error is skipped by On Error Resume Next.
    ''' </summary>
    Function IsCombinedProjectFile(ByVal strFileName) As Boolean
        On Error Resume Next
        IsCombinedProjectFile = False
        If Not My.Computer.FileSystem.FileExists(strFileName) Then
            DebugMessage("Error: File " & strFileName & " does not exist!", True)
            Exit Function
        End If
        Dim InFile As StreamReader = My.Computer.FileSystem.OpenTextFileReader(strFileName)
        Dim Linestring As String = InFile.ReadLine
        ' VB compares Nothing as an empty string, so an empty file, where ReadLine returns
        ' Nothing, is reported as not combined.
        If Linestring = "#<<<BEGIN CONFIGFILE" Then IsCombinedProjectFile = True
        InFile.Close()
    End Function

    ''' <summary>
    ''' Sets the temporary names first so the deletes target the right paths; as a result, the
    ''' config's part entries now point at the temporary files. Only files that exist are deleted.
    ''' </summary>
    Sub ClearTempFiles()
        On Error Resume Next
        DefineAndSetTemporaryFileNames()
        If My.Computer.FileSystem.FileExists(tempProjectFile) Then My.Computer.FileSystem.DeleteFile(tempProjectFile)
        If My.Computer.FileSystem.FileExists(tempStructFile) Then My.Computer.FileSystem.DeleteFile(tempStructFile)
        If My.Computer.FileSystem.FileExists(tempMatFile) Then My.Computer.FileSystem.DeleteFile(tempMatFile)
        If My.Computer.FileSystem.FileExists(tempCompFile) Then My.Computer.FileSystem.DeleteFile(tempCompFile)
        Application.DoEvents()
    End Sub


End Module
