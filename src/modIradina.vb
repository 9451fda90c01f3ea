Module modIradina

  Structure iraBackwardsInfoEntries
    Dim Version As String
    Dim VersionDate As String
  End Structure

  'Class holding all output data from iradina process including status information
  Structure IradinaRunningState
    Dim Energy As Double 'Current energy in keV (not eV !!!)
    Dim EnergyIndex As Integer 'Index of the current energy in project data energies array [Take care. This neednt be synchronous to the iradina process!]
    Dim Status As String 'Iradina status
    Dim IradinaVersion As String 'Iradina version
    Dim Ions As Integer 'Ions simulated
    Dim MaxIons As Integer 'Ions to simulate
    ''' <summary>
    ''' 99999 means no process was found.
    ''' </summary>
    Dim PID As Integer 'PID of the process
    Dim TerminalPID As Integer 'PID of the separate terminal (Shell's result), which Stop ends
    Dim LastEnergyIndex As Integer 'Index of the last energy Runner.bat runs (skipped ones are not run)
    Dim iraBackwardsInfo As iraBackwardsInfoEntries
  End Structure


  'All Configuration settings, used by iradina
  ' (From class_SimParameters.vb in visual basic GUI)
  Public Const MaxConfigSettings = 72
  ''' <summary>
  ''' The upper bound is inclusive, so this holds 73 names, indices 0 to 72.
  ''' </summary>
  Public ConfigSettingNames(MaxConfigSettings) As String
  ''' <summary>
  ''' Each index is the slot in every ConfigFile array and sets the order of the saved file. Indices
  ''' are not in order, and all slots from 0 to 72 are used once, so a new setting needs
  ''' MaxConfigSettings raised and the next free index.
  ''' </summary>
  Public Sub ConfigFileFillNames(ByRef strArray() As String)
    strArray(0) = "GUI_ProjectName"
    strArray(1) = "GUI_chkWaitIradina"
    strArray(2) = "GUI_chkMonitorState"
    strArray(3) = "GUI_chkWaitClose"
    strArray(4) = "GUI_chkManualEdit"
    strArray(5) = "GUI_cmdLine"
    strArray(6) = "GUI_SpecGeomExtension"
    strArray(7) = "GUI_UseMultipleEnergies"
    strArray(8) = "GUI_MultiEnergies"
    strArray(9) = "GUI_chkNoExistingEnergies"
    strArray(10) = "GUI_Comment"
    strArray(11) = "GUI_MultipleEnergyFactors"
    strArray(12) = "GUI_ObjectAutoRedraw"
    strArray(13) = "GUI_ObjectDrawGrid"
    strArray(14) = "GUI_ObjectDrawIonBeam"
    strArray(15) = "GUI_ObjectDrawScaling"
    strArray(16) = "GUI_3dBlockAutoRedraw"
    strArray(17) = "GUI_3dBlockDrawGrid"
    strArray(18) = "GUI_3dBlockDrawIonBeam"
    strArray(19) = "GUI_3dBlockDrawScaling"
    strArray(20) = "ionZ"
    strArray(21) = "ionM"
    strArray(22) = "ionE0"
    strArray(23) = "ion_vx"
    strArray(24) = "ion_vy"
    strArray(25) = "ion_vz"
    strArray(26) = "ion_distribution"
    strArray(27) = "max_no_ions"
    strArray(28) = "storage_interval"
    strArray(67) = "status_update_interval"
    strArray(29) = "store_transmitted_ions"
    strArray(30) = "store_ion_paths"
    strArray(31) = "store_recoil_cascades"
    strArray(32) = "store_path_limit"
    strArray(68) = "store_path_limit_rec"
    strArray(33) = "OutputFileBaseName"
    strArray(34) = "simulation_type"
    strArray(35) = "detailed_sputtering"
    strArray(36) = "min_energy"
    strArray(37) = "seed1"
    strArray(38) = "seed2"
    strArray(39) = "straggling_model"
    strArray(40) = "TargetstructureFileName"
    strArray(41) = "MaterialsFileName"
    strArray(42) = "display_interval"
    strArray(43) = "flight_length_type"
    strArray(44) = "flight_length_constant"
    strArray(45) = "normalize_output"
    strArray(46) = "multiple_collisions"
    strArray(47) = "scattering_calculation"
    strArray(48) = "transport_type"
    strArray(64) = "store_energy_deposit"
    strArray(49) = "dynamic_type"
    strArray(50) = "dynamic_ion_step"
    strArray(51) = "dynamic_store_step"
    strArray(52) = "dynamic_proj_factor"
    strArray(57) = "dynamic_threshold"
    strArray(58) = "dynamic_sputtered_only"
    strArray(59) = "dynamic_fixed_x_pos"
    strArray(53) = "GUI_dynamic_activated"
    strArray(60) = "GUI_dynamic_combine_elements"
    strArray(61) = "dynamic_multirelax"
    strArray(62) = "dynamic_shiftexert_cutoff"
    strArray(63) = "dynamic_fixed_cell_coords"
    strArray(65) = "dynamic_store_intermediate_fields"
    strArray(66) = "dynamic_iso_cell_density_min_stress"
    strArray(54) = "enter_y"
    strArray(55) = "enter_z"
    strArray(69) = "enter_x"
    strArray(56) = "beam_spread"
    strArray(70) = "store_range3d"
    strArray(71) = "store_info_file"
    strArray(72) = "store_joined_output"
  End Sub


  Public Function GetConfigSetting(ByVal strSetting As String, ByRef ConfigFile() As String) As String
    'Returns the config setting string for the requested setting
    Dim I As Integer
    ' An unknown setting name yields "0", not an empty string.
    GetConfigSetting = "0"
    For I = 0 To MaxConfigSettings
      If LCase(ConfigSettingNames(I)) = LCase(strSetting) Then
        GetConfigSetting = ConfigFile(I)
        I = MaxConfigSettings
      End If
    Next I
  End Function


  Public Function SetConfigSetting(ByVal strSetting As String, ByVal strValue As String, ByRef ConfigFile() As String) As Integer
    'Sets the config setting string for the requested setting
    Dim I As Integer
    ' This returns -1 when the name is not in the table, and 0 after a successful store.
    SetConfigSetting = -1
    For I = 0 To MaxConfigSettings
      If LCase(ConfigSettingNames(I)) = LCase(strSetting) Then
        ConfigFile(I) = strValue
        I = MaxConfigSettings
        SetConfigSetting = 0
      End If
    Next I
  End Function

  Public Function ReadConfigFile(ByVal strFileName As String, ByRef ConfigFile() As String) As Integer
    DebugMessage("Reading config file ... " & strFileName)
    On Error Resume Next
    Dim mySR As System.IO.StreamReader

    Dim LineString As String
    Dim ConfigParameters(2) As String
    Dim Readmode As Integer
    Dim I As Integer
    Dim isError As Integer
    isError = 0 'No error
    Readmode = 0 'Configuration settings
    'Open config file
    mySR = My.Computer.FileSystem.OpenTextFileReader(strFileName)
    If IsNothing(mySR) Then Return -1 'cannot be opened: the loop below would never end
    Do Until mySR.EndOfStream
      LineString = mySR.ReadLine
      If Len(LineString) > 0 Then
        If Mid(LineString, 1, 1) <> "#" Then
          If Mid(LineString, 1, 1) = "[" Then
            'If the line starts with a "[", make a section header out of it.
            Select Case LineString
              Case "[GUI_ObjectDefinedTarget]"
                Readmode = 1
              Case Else
                Readmode = 0
            End Select
          Else
            'Else, check if it's a setting line:
            If InStr(LineString, "=") Then
              'If it's a setting line, split it to get setting and value
              ConfigParameters = Split(LineString, "=", 2)

              Select Case Readmode
                Case 0
                  'Configuration settings
                  ' GUI_version, which SaveConfigFile writes, has no slot in the table and is no error.
                  If SetConfigSetting(ConfigParameters(0), ConfigParameters(1), ConfigFile) <> 0 And LCase(ConfigParameters(0)) <> "gui_version" Then isError = -1
                Case 1
                  'Objects data:
                  If Len(ConfigParameters(1)) > 0 Then
                    ' The first character of the value is passed through Val as a number, and a
                    ' non-digit gives 0.
                    class_TargetObjects.AddObject(Val(Mid(ConfigParameters(1), 1, 1)), ConfigParameters(1))
                  End If
              End Select
            End If
          End If
        End If
      End If
    Loop
    mySR.Close()
    DebugMessage(" successfull.", True)
    ReadConfigFile = isError
  End Function

  Public Function SaveConfigFile(ByVal strFileName As String, ByRef ConfigFile() As String)
    On Error GoTo L0
    DebugMessage("Saving config file " & strFileName & "...")
    'Saves config file to strFileName
    '(From class_SimParameters.vb in visual basic GUI)
    Dim strtemp As String
    Dim I As Integer
    strtemp = "##############################################################" & vbNewLine
    strtemp = strtemp & "# This file was auto-generated by the iradina user interface #" & vbNewLine
    strtemp = strtemp & "##############################################################" & vbNewLine
    strtemp = strtemp & "GUI_version=" & GUI_Version & vbNewLine
    For I = 0 To MaxConfigSettings
      If Len(ConfigSettingNames(I)) > 0 Then
        strtemp = strtemp & ConfigSettingNames(I) & "=" & ConfigFile(I) & vbNewLine
      End If
    Next I
    'Save Object data to file:
    strtemp = strtemp & vbNewLine & "[GUI_ObjectDefinedTarget]" & vbNewLine
    strtemp = strtemp & class_TargetObjects.GetAllObjectsString() & vbNewLine

    System.IO.File.WriteAllText(strFileName, strtemp)

    DebugMessage("succesful.", True)
    SaveConfigFile = 0
    Exit Function
L0:
    DebugMessage(" error reading config file", True)
    MsgBox("Cannot write config file!", MsgBoxStyle.Critical)
    SaveConfigFile = -1
  End Function


  Public Function CreateCommandLine(Optional ByVal CFExtension As String = "", Optional ByVal GExtension As String = "") As String
    DebugMessage("Creating command line ... ")

    Dim cmdline As String

    If frmSimPars.chkUseDynamic.Checked = True Then
      cmdline = "iradina.exe -c """ & Project.FileName & CFExtension & """"
      cmdline = cmdline & " -conv ira_elem_input.temp"
      If GetConfigSetting("GUI_dynamic_combine_elements", Project.ConfigFile) = "1" Then
        cmdline = cmdline & vbNewLine
      Else
        cmdline = cmdline & " -convsep" & vbNewLine
      End If
      ' In dynamic mode iradina only converts the input into ira_elem_input.temp, and diradina
      ' runs on it as a second batch line. The -p and -g options added below go only on that
      ' diradina line.
      cmdline = cmdline & "diradina.exe"
      cmdline = cmdline & " -c ira_elem_input.temp"
    Else
      cmdline = "iradina"
      ' Any nonzero geometry index selects iradina_<extension>.exe. GetIradinaProcessID must build
      ' the same name to find the process.
      If TheSpecialGeometry.MyGeomIndex Then
        cmdline = cmdline & "_" & TheSpecialGeometry.Extension
      End If
      cmdline = cmdline & ".exe -c "
      cmdline = cmdline & """" & Project.FileName & CFExtension & """"
    End If
    cmdline = cmdline & " -p " & Settings.iradinaPrintLevel

    ' Each energy passes its own extension, so each run writes its own status output.
    If frmRunIradina.chkRunningStatus.Checked Then cmdline = cmdline & " -g IG" & GExtension

    DebugMessage("OK", True)
    CreateCommandLine = cmdline
  End Function

  Public Function CreateRunfile() As Integer
    On Error Resume Next
    DebugMessage("Creating run file ...", True)
    Dim haveCommand As Boolean = False
    Dim I As Integer, UseExistingEnergies As Boolean
    Dim ErrText, Iradinastring, strEnergy As String
    Iradinastring = "echo off" & vbNewLine
    Iradinastring = Iradinastring & "color 1f" & vbNewLine
    Iradinastring = Iradinastring & "mode con cols=" & Settings.TerminalWidth & " lines=" & Settings.TerminalHeight & vbNewLine
    Iradinastring = Iradinastring & "title iradina" & vbNewLine
    Iradinastring = Iradinastring & "cd " & Settings.iradinaWorkingDirectory & vbNewLine
    ' cd does not change the drive in cmd, so the first two characters of the directory are run as
    ' their own command. For example, "D:\sim" gives "D:".
    Iradinastring = Iradinastring & Mid(Settings.iradinaWorkingDirectory & vbNewLine, 1, 2) & vbNewLine
    If frmIonBeam.chkMultipleEnergies.Checked = True Then
      ' A nonzero value means energies whose config file already exists are not run again.
      UseExistingEnergies = (Val(GetConfigSetting("GUI_chkNoExistingEnergies", Project.ConfigFile)) <> 0)
      If UseExistingEnergies Then
        ' This must run before the loop below, because that loop writes a config file named
        ' Project.FileName & "E" & energy for every energy, and FindExistingEnergies checks
        ' exactly those names; checked afterwards, every energy would count as existing.
        FindExistingEnergies()
      End If

      Dim RawBaseName As String = GetConfigSetting("OutputFileBaseName", Project.ConfigFile)

      Dim IndString As String
      For I = 0 To Project.EnergiesCount - 1 Step 1
        'Write corresponding config file here
        strEnergy = Project.Energies(I)
        ' Energies are held in keV, while ionE0 is written in eV. For example, "10" becomes 10000.
        ' ionE0 is left at the last energy of the list.
        SetConfigSetting("ionE0", Val(strEnergy) * 1000, Project.ConfigFile)
        SetConfigSetting("OutputFileBaseName", RawBaseName & "E" & strEnergy, Project.ConfigFile)
        If Settings.SingleFileMode Then
          SaveProject(Project, "E" & strEnergy, True)
        Else
          SaveConfigFile(Project.FileName & "E" & strEnergy, Project.ConfigFile)
        End If
        ' A run is skipped only when reuse is switched on and the file for that energy already
        ' exists. The config file is still rewritten for skipped energies.
        If Not UseExistingEnergies Or Not Project.EnergiesExist(I) Then
          ' Do run
          Iradinastring = Iradinastring & CreateCommandLine("E" & strEnergy, "E" & strEnergy) & vbNewLine
          haveCommand = True
          RunningStatus.LastEnergyIndex = I
        End If
      Next I
      ' Only the base name is restored after the loop; the per-energy names were needed just for
      ' the files written above.
      SetConfigSetting("OutputFileBaseName", RawBaseName, Project.ConfigFile)
    Else
      Iradinastring = Iradinastring & CreateCommandLine() & vbNewLine
      haveCommand = True
      RunningStatus.LastEnergyIndex = 0
    End If
    If frmRunIradina.chkPauseFinish.Checked = True Then Iradinastring = Iradinastring & "pause" & vbNewLine

    DebugMessageDetail("Writing run batch file...")
    Err.Clear()
    System.IO.File.WriteAllText(Settings.iradinaWorkingDirectory & "\Runner.bat", Iradinastring)
    If Err.Number <> 0 Then Return -2 'Runner.bat could not be written
    DebugMessageDetail("Batch file written.", True)

    ' -1 means no run line was written, either because the energy list is empty or because all
    ' energies were skipped. Runner.bat is still written in that case.
    If Not haveCommand Then
      Return -1
    Else
      Return 0
    End If
  End Function

  Public Sub FindExistingEnergies()
    Dim I As Integer
    Dim strEnergy As String

    For I = 0 To Project.EnergiesCount - 1 Step 1
      strEnergy = Project.Energies(I)
      Project.EnergiesExist(I) = My.Computer.FileSystem.FileExists(Project.FileName & "E" & strEnergy)
    Next I
  End Sub

  Public RunningStatus As IradinaRunningState
  Public iraStreamWriter As System.IO.StreamWriter
  Public WithEvents IraProcess As System.Diagnostics.Process
  ''' <summary>
  ''' IraProcess is the hidden shell. This one is the simulator process itself, found by name in
  ''' GetIradinaProcessID.
  ''' </summary>
  Public IradinaProcess As System.Diagnostics.Process
  Public iraOutputText As New System.Text.StringBuilder(1024)
  Public CommHandleMutex As New System.Threading.Mutex()
  Public iraGetOutPut As System.IO.StreamReader
  Public iraIsRunning As Boolean

  Public Function ReadIradinaStatusFile()
    On Error Resume Next
    If My.Computer.FileSystem.FileExists(Settings.iradinaWorkingDirectory & "\ir_state.dat") = False Then
      ReadIradinaStatusFile = -1
      Exit Function
    End If
    On Error GoTo L0
    Dim iraFileLines() As String
    ' This keeps its value between calls. The PID is looked up again only when the energy index
    ' changes, because every energy of a batch runs as a new simulator process.
    Static iradinaPreviousEnergyIndex As Integer
    iraFileLines = System.IO.File.ReadAllLines(Settings.iradinaWorkingDirectory & "\ir_state.dat")

    ' A file with fewer than four lines is treated like a missing one.
    If iraFileLines.Count < 4 Then
      ReadIradinaStatusFile = -1
      Exit Function
    End If

    RunningStatus.IradinaVersion = iraFileLines(0)

    If Len(iraFileLines(1)) > 3 Then
      ' The first three characters of the line are skipped before Val reads the energy.
      RunningStatus.Energy = Val(Mid(iraFileLines(1), 4))

      RunningStatus.EnergyIndex = FindEnergyFromMultiple(RunningStatus.Energy)

      'find out if energy was changed to new project energy, then refresh process info
      If (RunningStatus.EnergyIndex <> iradinaPreviousEnergyIndex) Then
        RunningStatus.PID = GetIradinaProcessID(IradinaProcess)
      End If
      iradinaPreviousEnergyIndex = RunningStatus.EnergyIndex
    End If

    RunningStatus.Status = iraFileLines(2)
    ' The ion count is only ever raised here; StartUpIradinaProcess resets it to 0.
    If RunningStatus.Ions < Val(iraFileLines(3)) Then _
      RunningStatus.Ions = Val(iraFileLines(3))

    ReadIradinaStatusFile = 0
    Exit Function
' On this path no result is assigned, so callers get neither 0 nor -1.
L0:
    DebugMessageDetail("Error reading ir_state file. Not critical.", True)
  End Function

  ' Check if all neccessary files exist etc.
  Public Function CheckExistingFiles(Optional ByRef ErrorText As String = "") As Boolean
    On Error Resume Next
    DebugMessage("Checking if files exist...")
    Dim RetVal As Boolean = True
    'Check for iradina.exe:
    If My.Computer.FileSystem.FileExists(Settings.iradinaWorkingDirectory & "\iradina.exe") = False Then
      RetVal = False
      ErrorText = ErrorText & "Iradina executable file not found. Check paths in the 'Settings'-dialog." & vbNewLine & vbNewLine
    End If
    'Check for any data file:
    If My.Computer.FileSystem.FileExists(Settings.iradinaWorkingDirectory & "\data\1.asp") = False Then
      RetVal = False
      ErrorText = ErrorText & "Iradina data path not in order. Make sure all data file are in the \data subdirectory of iradina." & vbNewLine & vbNewLine
    End If
    Dim MyFileName As String

    'Check for special geometries:
    If TargetStructure.SpecialGeometry = True Then
      MyFileName = "iradina"
      MyFileName = MyFileName & "_" & GetConfigSetting("GUI_SpecGeomExtension", Project.ConfigFile)
      MyFileName = MyFileName & ".exe"
      If My.Computer.FileSystem.FileExists(Settings.iradinaWorkingDirectory & "\" & MyFileName) = False Then
        RetVal = False
        ErrorText = ErrorText & "Iradina executable for selected geometry not found. Check paths in the 'Settings'-dialog." & vbNewLine & vbNewLine
      End If
    End If

    'Check if the '.' delimiter is supported by the system:
    MyFileName = CStr(1.1)
    If Mid(MyFileName, 2, 1) <> "." Then
      RetVal = False
      ErrorText = ErrorText & "The decimal separator of your system is not a '.' This may cause trouble. It is recommended to use a full stop as the decimal separator." & vbNewLine & vbNewLine
    End If

    If RetVal Then
      DebugMessage("OK", True)
    Else
      DebugMessage("Files missing!", True)
    End If

    CheckExistingFiles = RetVal
  End Function

  ' The run state at the start of a run, in the hidden shell or in a separate terminal.
  Public Sub StartRunState()
    iraIsRunning = True
    RunningStatus.MaxIons = Val(GetConfigSetting("max_no_ions", Project.ConfigFile))
    RunningStatus.Ions = 0
    ' 99999 is the "no PID found" marker used throughout this module.
    RunningStatus.PID = 99999
    RunningStatus.Status = "before_start"
  End Sub

  Public Function StartUpIradinaProcess() As Integer
    On Error Resume Next
    StartRunState()

    'Clear output window text:
    iraOutputText.Remove(0, iraOutputText.Length)

    DebugMessageDetail("Sending run command to shell ... ")
    ' The path is quoted so that a working directory containing spaces still runs.
    iraStreamWriter.WriteLine("""" & Settings.iradinaWorkingDirectory & "\Runner.bat""")
    Application.DoEvents()
    DebugMessageDetail("done.", True)

    'Need to sleep to let windows find PID of iradina.
    ' Tried it without sleep, frequently getting PID=-1 without any reason.
    SleepWait(300)

    DebugMessageDetail("Attempting to find out iradina process ID", True)
    RunningStatus.PID = GetIradinaProcessID(IradinaProcess)
    DebugMessageDetail("iradina PID found: " & CStr(RunningStatus.PID), True)

    'Enable state  timer for information that isnt sent from the shell
    frmIradinaStatus.stateTimer.Enabled = True

    DebugMessageDetail("Try to set default priority:", True)
    SetIradinaPriority(AvailableProcPrios(Settings.IradinaDefaultPriority))
    DebugMessageDetail("Default priority set.", True)

    StartUpIradinaProcess = 0
  End Function

  Public Sub InitIraProcess()
    On Error Resume Next
    DebugMessageDetail("Creating ira process handler:", True)
    ' This is the hidden shell that stays open; Runner.bat is later sent to it through standard
    ' input.
    IraProcess = New System.Diagnostics.Process
    ' Output lines are handled on the UI thread, where the progress window's default instance lives.
    IraProcess.SynchronizingObject = frmMain
    DebugMessageDetail("Process handler created. Init parameters.", True)

    With IraProcess.StartInfo
      .WorkingDirectory = Settings.iradinaWorkingDirectory
      .Arguments = "" 'all arguments done within .bat file
      .FileName = Settings.CommandLineInterpreter
      If Len(.FileName) < 1 Then .FileName = "cmd.exe"
      .CreateNoWindow = True
      'catch standard output stream:
      .RedirectStandardOutput = True
      .UseShellExecute = False
      .RedirectStandardInput = True
    End With

    DebugMessageDetail("Process parameters are set.", True)
    DebugMessageDetail("Attempting to start shell process.", True)
    IraProcess.Start()
    DebugMessageDetail("Process started. Init reading of output stream.", True)
    ' From here on, every output line raises OutputDataReceived, passed to the UI thread.
    IraProcess.BeginOutputReadLine()
    DebugMessageDetail("Shell output stream is being read. Connecting to input stream...", True)
    iraStreamWriter = IraProcess.StandardInput
    DebugMessageDetail("Shell input stream is connected.", True)
  End Sub

  ' Print iradina output stream OB LINE TERMINATED
  Public Sub IradinaOutputHandler(ByVal sendingProcess As Object, _
     ByVal outLine As System.Diagnostics.DataReceivedEventArgs) Handles IraProcess.OutputDataReceived
    On Error Resume Next
    DebugMessageDetail("Enter mutex for ira-output handling...", True)
    ' Every exit path below must call ReleaseMutex, or the next line would block.
    CommHandleMutex.WaitOne()

    DebugMessageDetail("Read data from iradina:", True)
    ' Data is Nothing when the output stream closes.
    If outLine.Data Is Nothing Then
      DebugMessageDetail("Error: no Data are read.", True)
      CommHandleMutex.ReleaseMutex()
      Exit Sub
    End If

    Dim LineText As String
    LineText = outLine.Data
    DebugMessageDetail("Data are read.", True)

    'Add constraint for maximum length.
    If iraOutputText.Length > (Settings.iraOutputMaximumLength * 1024) Then
      iraOutputText.Remove(0, iraOutputText.Length)
    End If

    Application.DoEvents()

    Dim isFiltered As Boolean = AnalyzeOutPutFromIradina(LineText)
    Application.DoEvents()
    If isFiltered = False Then
      'Not filtered: Append to log
      iraOutputText.Append(LineText)
      iraOutputText.AppendLine()
      'Update progress window label
      frmIradinaStatus.UpdateOutputTextField("")
      Application.DoEvents()
    End If

    CommHandleMutex.ReleaseMutex()
    DebugMessageDetail("Mutex for ira-output handling released.", True)
  End Sub


  Public Sub ClearIraBackwardsInfo()
    On Error Resume Next
    RunningStatus.iraBackwardsInfo.Version = ""
  End Sub

  Public Function AnalyzeOutPutFromIradina(ByRef OutLine As String) As Boolean
    On Error Resume Next
    'Gets current output from iradina, updates needed info and strips output if needed.
    'if function returns "True", then the output line has been stripped and has not to be
    ' added to the iradina output text!
    REM ' Possible output lines from iradina: REM
    REM Enter projectile charge: [1] REM
    REM Enter projectile mass: [1] REM
    REM Enter projectile energy: [11] REM
    REM read config file 1. REM
    REM tilt_y: 75. REM
    REM 780 lines read from ./in/cfg/.. REM
    REM time required for initialization: 5.20000004768372E-02 REM
    REM :) REM
    REM Hello, this is iradina, version 3.3.1, Feb 11 2011. REM
    REM I start with { 1} ions to ion projectile list 1. REM
    REM Screening datafile:./data/919875.asp REM
    REM Inelastic loss datafile:./data/919876.asp REM
    REM Interaction potential of B (? )with O (? )treated with ZBL plus solid-state correction REM
    REM dynamic relaxation in target layer (lat=1) 1 REM
    REM writing storage file: .\out\ir_he-1000eVBat_NL.rec REM
    REM ... 9 of 3000 ions completed: REM
    REM program terminated successfully.      cleaning up REM
    Static OutputLineCount As Long = 0
    ' It is wrapped before the increment so that += 1 cannot overflow.
    If OutputLineCount = Long.MaxValue Then OutputLineCount = 1

    Dim LowLine As String
    Dim ErrorSplit As Boolean = False
    LowLine = LCase(OutLine)
    AnalyzeOutPutFromIradina = False 'By default, dont omit current line from ongoing output.

    ' This counter is never reset between runs, so only the first two lines since program start
    ' are hidden, not the first two lines of each run.
    OutputLineCount += 1
    ' Remove first 2 lines
    If OutputLineCount < 3 Then
      OutLine = ""
      AnalyzeOutPutFromIradina = True
    End If


    If Len(OutLine) > 31 Then
      ' The prefix is exactly 30 characters, so the version text starts at character 31.
      If Mid(OutLine, 1, 30) = "Hello. This is iradina version" Then
        RunningStatus.iraBackwardsInfo.Version = Mid(OutLine, 31)
      End If
    End If

    ' This test runs before any filtering, so a line containing "error" in any case ends the run
    ' as failed at every filter level.
    If InStr(LowLine, "error") Then
      ' something went wrong...
      IradinaHasFinished(1)
    End If

    If InStr(LowLine, "ions completed:") Then
      ' num transm ions, max num transm ions (e.g. " 42 of 100")
      RunningStatus.Ions = Val(Mid(OutLine, 17))
      frmIradinaStatus.UpdateIonProgressbar(False, 0)
    End If

    If Settings.IradinaOutputFilter = 0 Then
      AnalyzeOutPutFromIradina = False
      Exit Function
    End If

    If Settings.IradinaOutputFilter = 3 Then
      'Completely ignore output from iradina
      OutLine = ""
      AnalyzeOutPutFromIradina = True
      Exit Function
    End If

    ' ErrorSplit stays False, so with filter levels other than 0 and 3 only lines containing
    ' "error" are kept.
    If (InStr(LowLine, "error") = 0 And (Settings.IradinaOutputFilter = 1 And ErrorSplit) = 0) Then
      OutLine = ""
      AnalyzeOutPutFromIradina = True
      Exit Function
    Else
      AnalyzeOutPutFromIradina = False
    End If
  End Function

  Public Sub IraShowProgressWindow()
    On Error Resume Next
    frmIradinaStatus.stateTimer.Enabled = True ' Check for update of iradina-stat every second per default
    frmIradinaStatus.ShowDrink(Settings.Drink)
    frmIradinaStatus.MdiParent = frmMain
    frmIradinaStatus.Show()
    frmIradinaStatus.Activate()
  End Sub

  Public Sub IradinaHasFinished(Optional ByVal ExitStatus As Integer = 0)
    On Error Resume Next
    DebugMessageDetail("Iradina has finished was called with status " & ExitStatus & ". Disabling timer!", True)
    ' The timer is turned off even on repeated calls. Only the part below is limited to once per
    ' run.
    frmIradinaStatus.stateTimer.Enabled = False
    If Not iraIsRunning Then
      'only once (timer tick might occur for a very short time after error or similar
      Exit Sub
    End If
    iraIsRunning = False

    Select Case ExitStatus
      Case 0
        frmIradinaStatus.PictureBoxDrink.Image = My.Resources.success
      Case 1
        frmIradinaStatus.PictureBoxDrink.Image = My.Resources.failed
      Case 2
        frmIradinaStatus.PictureBoxDrink.Image = My.Resources.killed
        frmIradinaStatus.lblStatus.Text = "Process killed" & " after simulating " & RunningStatus.Ions & " of " & RunningStatus.MaxIons & " ions."
    End Select

    ' Updates progress bar AND removes max_no_ions from last run
    frmIradinaStatus.UpdateIonProgressbar(True, 100)

    frmIradinaStatus.PictureBoxDrink.Refresh()
  End Sub


  Public Sub FillProcessInformation(ByRef dgrid As DataGridView)
    ' No process yet (a run in a separate terminal hands none over): look it up.
    If IsNothing(IradinaProcess) Then RunningStatus.PID = GetIradinaProcessID(IradinaProcess)
    If IsNothing(IradinaProcess) Then Exit Sub
    On Error Resume Next
    DebugMessageDetail("Trying to display process information.", True)
    With IradinaProcess
      If RunningStatus.PID = 99999 Or RunningStatus.PID < 0 Then
        'This should not take place, get PID again.
        DebugMessageDetail("Process ID " & RunningStatus.PID & " not found. Trying again:", True)
        RunningStatus.PID = GetIradinaProcessID(IradinaProcess)
        If RunningStatus.PID = 99999 Or RunningStatus.PID < 0 Then
          DebugMessageDetail("Still not found!", True)
          Exit Sub
        Else
          DebugMessageDetail("Found now! ID: " & RunningStatus.PID, True)
        End If
      End If

      ' The fixed row indices below rely on the 14 rows created by PrepareInfoDGrid.
      If (dgrid.Rows.Count < 14) Then Exit Sub
      If .HasExited Then Exit Sub

      ' Process caches its values, so without Refresh the grid would show the values from the
      ' first read.
      .Refresh() 'clear retrieved info to refresh on ask.
      dgrid.Rows(1).Cells(1).Value = .Id
      dgrid.Rows(2).Cells(1).Value = .TotalProcessorTime
      dgrid.Rows(3).Cells(1).Value = .UserProcessorTime
      dgrid.Rows(4).Cells(1).Value = .PriorityClass
      dgrid.Rows(5).Cells(1).Value = (.PrivateMemorySize64 / (1000 ^ 2)).ToString("f1") & " MiB"
      dgrid.Rows(6).Cells(1).Value = (.VirtualMemorySize64 / (1000 ^ 2)).ToString("f1") & " MiB"
      dgrid.Rows(7).Cells(1).Value = (.PagedMemorySize64 / (1000 ^ 2)).ToString("f1") & " MiB"
      dgrid.Rows(8).Cells(1).Value = (.WorkingSet64 / (1000 ^ 2)).ToString("f1") & " MiB"
      dgrid.Rows(9).Cells(1).Value = (.NonpagedSystemMemorySize64 / (1000 ^ 1)).ToString("f0") & " KiB" ' << this is correct!!
      dgrid.Rows(10).Cells(1).Value = (.PagedSystemMemorySize64 / (1000 ^ 1)).ToString("f0") & " KiB"
      dgrid.Rows(11).Cells(1).Value = .StartTime
    End With 'IradinaProcess

    dgrid.Rows(13).Cells(1).Value = RunningStatus.iraBackwardsInfo.Version
    dgrid.AutoResizeColumns()
    WidenColumnPastScrollBarGap(dgrid, dgrid.Columns(1))
    DebugMessageDetail("Process info displayed.", True)
  End Sub

  Public Function GetIradinaProcessID(ByRef targetProc As System.Diagnostics.Process) As Integer
    DebugMessageDetail("Searching for ira PID.", True)
    On Error Resume Next 'avoid running into crashes.. usually PID not found..
    Dim MyProcesses() As System.Diagnostics.Process
    Dim myGeometryExtension As String

    GetIradinaProcessID = 99999

    Dim IraExecutable As String

    If frmSimPars.chkUseDynamic.Checked = True Then
      IraExecutable = "diradina"
    Else
      IraExecutable = "iradina"
      myGeometryExtension = TheSpecialGeometry.Extension
      If Len(myGeometryExtension) > 0 Then
        IraExecutable = IraExecutable & "_" & myGeometryExtension
      End If
    End If

    ' Process names are given without ".exe" and must match the executable names built in
    ' CreateCommandLine. If several match, only the first is used. When none matches, targetProc
    ' is left unchanged and 99999 is returned.
    MyProcesses = System.Diagnostics.Process.GetProcessesByName(IraExecutable)
    If MyProcesses.Count > 0 Then
      GetIradinaProcessID = MyProcesses(0).Id
      targetProc = MyProcesses(0)
    End If
    DebugMessageDetail("PID search finished. Result:" & GetIradinaProcessID.ToString, True)
  End Function

  Public Sub PrepareInfoDGrid(ByRef dGrid As DataGridView)
    On Error Resume Next
    With dGrid
      ' Row indices 0 to 13 are the positions FillProcessInformation writes to.
      .Rows.Add(14)
      .Rows(0).Cells(0).Value = "Process info:"
      .Rows(0).Cells(0).Style.BackColor = Color.LightGray
      .Rows(1).Cells(0).Value = "Process ID"
      .Rows(2).Cells(0).Value = "Total CPU time"
      .Rows(3).Cells(0).Value = "User CPU time"
      .Rows(4).Cells(0).Value = "Process priority"
      .Rows(5).Cells(0).Value = "Private memory"
      .Rows(6).Cells(0).Value = "Allocated memory"
      .Rows(7).Cells(0).Value = "Paged memory"
      .Rows(8).Cells(0).Value = "Used memory"
      .Rows(9).Cells(0).Value = "System memory"
      .Rows(10).Cells(0).Value = "Paged system memory"
      .Rows(11).Cells(0).Value = "Process started"
      .Rows(12).Cells(0).Value = "Iradina info:"
      .Rows(12).Cells(0).Style.BackColor = Color.LightGray
      .Rows(13).Cells(0).Value = "Iradina version"

      Dim I As Integer
      'make all rows small.
      For I = 0 To .Rows.Count - 1
        ' Height is an integer, so the result is rounded. For example, 20 becomes 16.
        .Rows(I).Height = 0.8 * .Rows(I).Height
      Next I
      .AutoResizeColumns()
      WidenColumnPastScrollBarGap(dGrid, .Columns(1))
    End With
  End Sub

  Public Sub SetIradinaPriority(ByVal Prio As ProcessPriorityClass)
    ' Any failure, such as the process exiting meanwhile, ends silently at L0.
    On Error GoTo L0
    If IsNothing(IradinaProcess) Then Exit Sub
    If RunningStatus.PID = 99999 Then Exit Sub
    With IradinaProcess
      If .HasExited Then Exit Sub
      If Not iraIsRunning Then Exit Sub
      DebugMessageDetail("Attempt to set ira priority to " & Prio.ToString, True)
      .PriorityClass = Prio
      DebugMessageDetail("Priority has been set.", True)
    End With 'IradinaProcess
L0:
  End Sub

  Public Sub KillRunningIradina()
    On Error Resume Next
    If Settings.RunIradinaInSeparateTerminal Then
        ' taskkill ends the terminal with the simulator it runs (/T: the process tree).
        Shell("taskkill.exe /F /T /PID " & RunningStatus.TerminalPID, AppWinStyle.MinimizedFocus)
        IradinaHasFinished(2)
    Else
      'not shown in separate terminal: user might start another process
      'in the same shell... Have a look for the PID and then kill
      RunningStatus.PID = GetIradinaProcessID(IradinaProcess)
      Application.DoEvents()
      IradinaProcess.Kill()
      Application.DoEvents()
      SleepWait(200)
      RunningStatus.PID = GetIradinaProcessID(IradinaProcess)
      Dim i As Integer = 0
      ' The search is by process name, so each pass also finds a process the batch starts after
      ' the killed one, such as the next energy or diradina after the conversion step. It makes
      ' four more passes at 200 ms, then gives up.
      Do Until ((RunningStatus.PID = 99999) Or i > 3)
        SleepWait(200)
        RunningStatus.PID = GetIradinaProcessID(IradinaProcess)
        IradinaProcess.Kill()
        i = i + 1
      Loop
      If RunningStatus.PID <> 99999 Then
        MsgBox("Iradina could not be stopped, it still seems to be running! " & _
               "Kill the process manually using the task manager.", MsgBoxStyle.Critical)
      End If

      IradinaHasFinished(2)
    End If
  End Sub


End Module
