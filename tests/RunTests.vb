Imports System.Threading

Public Class RunTests
    ''' <summary>A project in a new temp folder, saved by the run: 0 to 2 materials from the
    ''' database, ions, the energies ("" = single energy 20 keV), output base name out\run.</summary>
    Private Function Setup(ByVal mats As Integer, ByVal energies As String, Optional ByVal ions As String = "200") As String
        ' A GUID folder gives each run its own output, so files from other tests never count.
        Dim d = Path.Combine(Path.GetTempPath(), "iraRun" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(d, "out"))
        OnUI(Sub()
                 ShowWindows()
                 ' These settings are reset on every setup, so values changed by an earlier test
                 ' do not carry over.
                 Settings.RunIradinaInSeparateTerminal = False
                 Settings.AutoLoadResults = False
                 Settings.IradinaOutputFilter = 0
                 Settings.Drink = Drinks.Coffee
                 ' Clearing the status lets WaitStatus see only text written by this run.
                 Forms.frmIradinaStatus.lblStatus.Text = ""
                 PlainRunOptions()
                 ClearAllMaterials()
                 For m = 0 To mats - 1
                     ' Each of the first mats entries of the database context menu adds one
                     ' material.
                     Forms.frmMaterials.MatDBContextMenu.Items(m).PerformClick()
                 Next
                 ' A 4 x 2 x 2 target of 10-unit cells keeps runs short.
                 TargetStructure.CellCountX = 4 : TargetStructure.CellCountY = 2 : TargetStructure.CellCountZ = 2
                 TargetStructure.CellSizeX = 10 : TargetStructure.CellSizeY = 10 : TargetStructure.CellSizeZ = 10
                 CorrectCellDimensions()
                 RedimTargetComposition()
                 ' With two materials, cell (3, 0, 0) gets material 1; the other cells keep what
                 ' RedimTargetComposition gave them.
                 If mats > 1 Then TargetComposition(3, 0, 0) = 1
                 Project.FileName = Path.Combine(d, "p.irad")
                 Project.FileNameIsSet = True
                 ' Output goes to d\out\run; the tests look for files such as run.ions.total
                 ' there.
                 SetConfigSetting("OutputFileBaseName", Path.Combine(d, "out", "run"), Project.ConfigFile)
                 Forms.frmSimPars.txtMaxNoIons.Text = ions
                 Forms.frmIonBeam.chkMultipleEnergies.Checked = energies <> ""
                 Forms.frmIonBeam.txtMultipleEnergies.Text = energies
                 ' 20 keV is the energy used when the multi-energy box is unticked.
                 Forms.frmIonBeam.txtIonEnergy.Text = "20"
                 Forms.frmRunIradina.chkNoExistingEnergies.Checked = False
             End Sub)
        Return d
    End Function

    ''' <summary>Waits until the progress window's status line starts with s, a Like pattern
    ''' (at most 30 s).</summary>
    Private Function WaitStatus(ByVal s As String) As String
        Dim t = ""
        ' 150 polls of 200 ms each make 30 s at most.
        For i = 1 To 150
            Thread.Sleep(200)
            t = OnUI(Function() Forms.frmIradinaStatus.lblStatus.Text)
            ' Like with a trailing "*" is a prefix match. "Running. Ions: [1-9]" only matches once
            ' the count starts with a non-zero digit.
            If t Like s & "*" Then Exit For
        Next
        ' The last text read is returned even without a match, so the caller's assertion shows
        ' what the status said.
        Return t
    End Function

    ''' <summary>The running simulator that the progress window's process table shows (after a
    ''' run, the table catches up on the timer's next tick).</summary>
    Private Function Simulator() As Process
        Dim pid = 0
        SpinWait.SpinUntil(Function()
                               ' The PID is read from row 1, column 1 of the process table; Val
                               ' gives 0 while the cell is empty. Polling lasts up to 5 s until a
                               ' process with that id exists.
                               pid = OnUI(Function() CInt(Val(Forms.frmIradinaStatus.dGridProcInformation.Rows(1).Cells(1).Value)))
                               Return Process.GetProcesses.Any(Function(x) x.Id = pid)
                           End Function, 5000)
        ' If none appeared, GetProcessById throws and the test fails.
        Return Process.GetProcessById(pid)
    End Function

    ''' <summary>Whether the result loader is shown and lists the file.</summary>
    Private Function Listed(ByVal name As String) As Boolean
        ' Both must hold: a hidden loader with the file listed counts as not listed.
        Return OnUI(Function() Forms.frmResultLoader.Visible AndAlso
                        Forms.frmResultLoader.dGridAvailableFiles.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells("Filename").Value) = name))
    End Function

    <Fact>
    Public Sub RunSingleEnergyEndsWithResults()
        Dim d = Setup(2, "")
        OnUI(Sub()
                 ' Automatic loading is on, so a finished run must open the loader with its files.
                 Settings.AutoLoadResults = True
                 Forms.frmRunIradina.cmdRunSimulation.PerformClick()
             End Sub)
        Assert.Equal("Finished.", WaitStatus("Finished."))
        ' The second material's first element, oxygen, is written as mat1.elem1 with its mass in
        ' the name.
        Assert.True(File.Exists(Path.Combine(d, "out", "run.vac.z8.m15.999.mat1.elem1")))
        Assert.True(Listed("run.ions.total"))
        ' The simulator's output window must show that all 200 ions were completed.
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
        ' This run ends on its own after the error, so a fixed wait is enough before the state is
        ' checked.
        Thread.Sleep(2000)
        Assert.False(OnUI(Function() iraIsRunning))
        Assert.NotNull(OnUI(Function() Forms.frmIradinaStatus.PictureBoxDrink.Image))
        ' No "Finished." or other status is written on an error.
        Assert.Equal("", OnUI(Function() Forms.frmIradinaStatus.lblStatus.Text))
    End Sub

    <Fact>
    Public Sub RunMultipleEnergiesLoadsResultsAndSkipsExisting()
        Dim d = Setup(1, "10,50")
        OnUI(Sub()
                 Settings.AutoLoadResults = True
                 Forms.frmRunIradina.Close() ' hides it; the toolbar's Run still runs
                 Forms.frmMain.tsbRunButton.PerformClick()
             End Sub)
        ' Runner.bat gets one line per energy, each with its own config copy (p.iradE10) and its
        ' own -g name (IGE10).
        Dim bat = File.ReadAllText(Path.Combine(WorkDir, "Runner.bat"))
        Assert.Contains("iradina.exe -c """ & Path.Combine(d, "p.iradE10") & """ -p 0 -g IGE10", bat)
        Assert.Contains("iradina.exe -c """ & Path.Combine(d, "p.iradE50") & """ -p 0 -g IGE50", bat)
        Assert.Equal("Finished.", WaitStatus("Finished."))
        Assert.True(File.Exists(Path.Combine(d, "out", "runE10.ions.total")))
        Assert.True(Listed("runE50.ions.total"))
        ' Again with "Skip energies whose files exist": nothing left to run.
        OnUI(Sub()
                 ' With both energies' files present, Runner.bat must contain no iradina.exe call.
                 Forms.frmRunIradina.chkNoExistingEnergies.Checked = True
                 Forms.frmMain.tsbRunButton.PerformClick()
             End Sub)
        Assert.DoesNotContain("iradina.exe", File.ReadAllText(Path.Combine(WorkDir, "Runner.bat")))
        ' A new energy before the last one: it runs alone and, the last one skipped, ends the run.
        OnUI(Sub()
                 ' Only 30 keV lacks files; it must run, and the run must end even though the last
                 ' energy, 50, is skipped.
                 Forms.frmIonBeam.txtMultipleEnergies.Text = "10,30,50"
                 Forms.frmIradinaStatus.lblStatus.Text = ""
                 Forms.frmMain.tsbRunButton.PerformClick()
             End Sub)
        Assert.Equal("Finished.", WaitStatus("Finished."))
        Assert.True(Listed("runE30.ions.total"))
        Assert.False(OnUI(Function() iraIsRunning))
    End Sub

    <Fact>
    Public Sub PriorityAndStopActOnTheRunningSimulator()
        ' 20 million ions keep the run going while priority and stop are tried.
        Setup(1, "", "20000000")
        OnUI(Sub()
                 ' A large display interval reduces console output during the long run.
                 Forms.frmSimPars.txtDisplayInterval.Text = "100000"
                 Forms.frmRunIradina.cmdRunSimulation.PerformClick()
             End Sub)
        Dim p As Process = Nothing
        Try
            Assert.StartsWith("Running.", WaitStatus("Running."))
            p = Simulator()
            Assert.Equal("iradina", p.ProcessName)
            OnUI(Sub() Forms.frmIradinaStatus.BelowNormalToolStripMenuItem.PerformClick())
            ' The priority menu must reach the real simulator process, not only the window.
            Assert.Equal(ProcessPriorityClass.BelowNormal, p.PriorityClass)
            OnUI(Sub() Forms.frmIradinaStatus.cmdStopIradina.PerformClick())
            ' Stop writes how many of the 20 million ions were done.
            Assert.Matches("^Process killed after simulating \d+ of 20000000 ions.$", OnUI(Function() Forms.frmIradinaStatus.lblStatus.Text))
            ' (Mono's WaitForExit does not see the end of a process that it did not start.)
            Assert.True(SpinWait.SpinUntil(Function() p.HasExited, 5000))
        Finally
            ' A failed step leaves no endless run behind for the later tests.
            If p IsNot Nothing AndAlso Not p.HasExited Then p.Kill()
            ' iraIsRunning is reset here as well, so later runs are not blocked by this test's
            ' state.
            OnUI(Sub() iraIsRunning = False)
        End Try
        OnUI(Sub() Forms.frmSimPars.txtDisplayInterval.Text = "100")
    End Sub

    <Fact>
    Public Sub RunInSeparateTerminalFollowsStateFile()
        ' 5 million ions take long enough for the progress bars to be read mid-run.
        Dim d = Setup(2, "", "5000000")
        Dim results = Path.Combine(d, "out", "run.ions.total")
        OnUI(Sub()
                 Settings.RunIradinaInSeparateTerminal = True
                 Forms.frmSimPars.txtDisplayInterval.Text = "100000"
                 Forms.frmRunIradina.cmdRunSimulation.PerformClick()
             End Sub)
        Dim p As Process = Nothing
        Try
            ' Both bars move, and the process table shows the simulator that the terminal runs.
            Assert.StartsWith("Running. Ions: ", WaitStatus("Running. Ions: [1-9]"))
            p = Simulator()
            Assert.Equal("iradina", p.ProcessName)
            OnUI(Sub()
                     ' "Running. Ions: i/5000000": both bars at i / 5000000 * 100 %
                     Dim done = CInt(Val(Forms.frmIradinaStatus.lblStatus.Text.Substring(15)) / 50000)
                     Assert.InRange(done, 1, 99)
                     Assert.Equal(done, Forms.frmIradinaStatus.ProgressBar.Value)
                     Assert.Equal(done, Forms.frmIradinaStatus.ProgressBar1.Value)
                 End Sub)
            Assert.Equal("Finished.", WaitStatus("Finished."))
            ' The run in the terminal must finish and write its results.
            Assert.True(File.Exists(results))
            ' Stop ends the terminal, and the terminal the simulator: no results are written.
            File.Delete(results)
            OnUI(Sub()
                     ' The second run gets 20 million ions, so it is still running when Stop is
                     ' pressed.
                     Forms.frmSimPars.txtMaxNoIons.Text = "20000000"
                     Forms.frmRunIradina.cmdRunSimulation.PerformClick()
                 End Sub)
            Assert.StartsWith("Running.", WaitStatus("Running."))
            p = Simulator()
            ' Stop works with only the stand-ins on PATH, as Windows has no "kill" command.
            Dim path0 = Environment.GetEnvironmentVariable("PATH")
            ' With only the stubs folder on PATH, Stop must work without a system kill command.
            Environment.SetEnvironmentVariable("PATH", Path.Combine(Root, "stubs"))
            Try
                OnUI(Sub() Forms.frmIradinaStatus.cmdStopIradina.PerformClick())
            Finally
                ' PATH is restored in Finally, so later tests see the normal search path.
                Environment.SetEnvironmentVariable("PATH", path0)
            End Try
            Assert.Matches("^Process killed after simulating \d+ of 20000000 ions.$", OnUI(Function() Forms.frmIradinaStatus.lblStatus.Text))
            Assert.True(SpinWait.SpinUntil(Function() p.HasExited, 5000))
            Assert.False(File.Exists(results))
        Finally
            If p IsNot Nothing AndAlso Not p.HasExited Then p.Kill()
            OnUI(Sub() iraIsRunning = False)
        End Try
        OnUI(Sub() Forms.frmSimPars.txtDisplayInterval.Text = "100")
    End Sub

    <Fact>
    Public Sub SafetyCheckRules()
        Dim d = Setup(1, "")
        Dim reason = ""
        OnUI(Sub()
                 ' The project is saved once before the config values are broken one by one.
                 SaveProject(Project)
                 SetConfigSetting("OutputFileBaseName", Path.Combine(d, "missing", "run"), Project.ConfigFile)
                 SetConfigSetting("ion_vx", "0", Project.ConfigFile)
                 SetConfigSetting("transport_type", "0", Project.ConfigFile)
                 SetConfigSetting("flight_length_type", "3", Project.ConfigFile)
                 ' All three problems must be reported together in one reason string.
                 Assert.False(ParameterSafetyCheck(Project, reason))
             End Sub)
        Assert.Contains("Ion velocity in x direction is very small", reason)
        Assert.Contains("output directory does not exist", reason)
        Assert.Contains("Transport type 0 (Full steps) cannot be used", reason)
        ' The run is stopped when the user answers No to the warning; a wrong working directory
        ' is reported too.
        Dim old = OnUI(Function() Settings.iradinaWorkingDirectory)
        OnUI(Sub()
                 ' A working directory without the executable must be reported, and
                 ' CheckExistingFiles must return False.
                 Settings.iradinaWorkingDirectory = d
                 reason = ""
                 Assert.False(CheckExistingFiles(reason))
                 Settings.iradinaWorkingDirectory = old
                 ' Runner.bat is deleted, so its absence afterwards shows the run wrote nothing.
                 File.Delete(Path.Combine(WorkDir, "Runner.bat"))
                 ' No is the answer to the safety warning that the run button raises.
                 DialogAnswers.Enqueue(DialogResult.No)
                 Forms.frmRunIradina.cmdRunSimulation.PerformClick()
             End Sub)
        Assert.Contains("Iradina executable file not found", reason)
        Assert.False(File.Exists(Path.Combine(WorkDir, "Runner.bat")))
        ' A save that fails with an error (the structure file's folder is gone) stops the run too.
        OnUI(Sub()
                 ' The structure file points into a folder that does not exist, so saving fails
                 ' and the run must stop.
                 SetConfigSetting("TargetstructureFileName", Path.Combine(d, "gone", "p_struct.in"), Project.ConfigFile)
                 Forms.frmRunIradina.cmdRunSimulation.PerformClick()
                 ' The setting is emptied again after the attempt.
                 SetConfigSetting("TargetstructureFileName", "", Project.ConfigFile)
             End Sub)
        Assert.False(File.Exists(Path.Combine(WorkDir, "Runner.bat")))
    End Sub

    <Fact>
    Public Sub OutputFilterLevels()
        Dim kept = OnUI(Function()
                            Dim r = ""
                            AnalyzeOutPutFromIradina("x") : AnalyzeOutPutFromIradina("x") ' the shell's two banner lines
                            For Each level In {0, 1, 2, 3}
                                Settings.IradinaOutputFilter = level
                                For Each l In {"Ions completed: 1 of 9", "Error: x"}
                                    ' "-" marks a line for which the call returns True. The
                                    ' expected "++-+-+--" means: level 0 returns False for both
                                    ' lines, levels 1 and 2 return True only for the progress
                                    ' line, and level 3 returns True for both.
                                    r &= If(AnalyzeOutPutFromIradina(l), "-", "+")
                                Next
                            Next
                            ' The filter is put back to 0 for later tests.
                            Settings.IradinaOutputFilter = 0
                            Return r
                        End Function)
        Assert.Equal("++-+-+--", kept)
    End Sub

    <Fact>
    Public Sub StatusFileAndProgressBars()
        Dim f = Path.Combine(WorkDir, "ir_state.dat")
        ' With only three lines the state file is incomplete, and -1 is returned.
        File.WriteAllText(f, "1.0" & vbLf & "E: 20" & vbLf & "sim" & vbLf)
        Assert.Equal(-1, OnUI(Function() ReadIradinaStatusFile()))
        ' The fourth line, 300, is the ion count; reading it returns 0 and sets
        ' RunningStatus.Ions.
        File.WriteAllText(f, "1.0" & vbLf & "E: 20" & vbLf & "sim" & vbLf & "300" & vbLf)
        OnUI(Sub()
                 RunningStatus.Ions = 0
                 RunningStatus.MaxIons = 200
                 Forms.frmIradinaStatus.ProgressBar.Value = 0
                 Assert.Equal(0, ReadIradinaStatusFile())
                 ' 300 ions of a maximum of 200 must leave the bar at 100.
                 Forms.frmIradinaStatus.UpdateIonProgressbar()
             End Sub)
        ' The state file is deleted so later runs do not read this test's values.
        File.Delete(f)
        Assert.Equal(300, OnUI(Function() RunningStatus.Ions))
        Assert.Equal(100, OnUI(Function() Forms.frmIradinaStatus.ProgressBar.Value))
    End Sub
End Class
