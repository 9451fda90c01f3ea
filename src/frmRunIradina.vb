''' <summary>
''' Collects run options for an iradina simulation and launches it. cmdRunSimulation_Click saves the
''' project, asks the user about a second run, parameter problems or existing output files, then has
''' CreateRunfile write Runner.bat and starts it in a cmd.exe window or through
''' StartUpIradinaProcess. The option checkboxes call UpdateCommandLine, which empties the
''' command-line box unless manual entry is on. Closing by the user only hides the form.
''' </summary>
Public Class frmRunIradina

    Private Sub frmRunIradina_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling a user's close and hiding instead keeps this form instance and its checkbox
        ' state for the next time it is shown; other closes (application exit, shutdown) go ahead.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub
    Private Sub frmRunIradina_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reuses the main toolbar's run-button image so both run controls look alike.
        cmdRunSimulation.Image = frmMain.tsbRunButton.Image
    End Sub

    Sub FillMyData()
        chkManualCMDLine.Checked = False
        chkRunningStatus.Checked = True
        chkWaitToFinish.Checked = True
        ' CheckedChanged fires only when the value changes, so setting True then False raises it
        ' whatever the prior state, running UpdateCommandLine; the box ends unchecked.
        chkWaitToFinish.Checked = False
    End Sub

    Public Sub cmdRunSimulation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRunSimulation.Click
        On Error Resume Next

        ' Nothing is checked or started unless the project saves first; a save that raises an
        ' error leaves Saved False.
        Dim Saved As Boolean = modProject.SaveClick(False)
        If Saved Then
            ' iraIsRunning is shared state; when it is set, the user may still choose to start
            ' another run.
            If iraIsRunning = True Then
                If MsgBox("Iradina seems to be running already! Are you sure you want to proceed and start iradina again?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
            End If

            ' Each pre-run check can be switched off separately in Settings.
            If Not Settings.SkipParameterCheck Then
                Dim Reason As String = ""
                ' The message below shows whatever text Reason holds after the check.
                If Not modProject.ParameterSafetyCheck(Project, Reason) Then
                    If MsgBox("Some parameters are not within the expected range, " & _
                              "which might cause problems during the simulation." & vbCrLf & _
                              "Do you still want to continue? Click 'no' to abort and change parameters." & _
                              vbCrLf & vbCrLf & _
                              "The following problems were detected:" & vbCrLf & vbCrLf & _
                              Reason, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Problems detected") = MsgBoxResult.No Then Exit Sub

                End If
            End If

            If Not Settings.SkipOutputDirectoryFileExistCheck Then
                ' The directory shown is the folder part of the OutputFileBasename setting in the
                ' project's config file.
                If modProject.CheckOutputFilesExist = True Then
                    If MsgBox("Some output files already exist. Running iradina may overwrite them!" & vbCrLf & vbCrLf _
                              & "Output directory:" & vbCrLf & GetDirectoryFromFileName _
                            (modIradina.GetConfigSetting("OutputFileBasename", Project.ConfigFile)) _
                              & vbCrLf & vbCrLf & "Do you want to continue?" & vbCrLf & _
                              "You can change the output directory by clicking ""No"" and then ""File -> Project properties""", vbQuestion + vbYesNo) = vbNo Then Exit Sub
                End If
            End If

            ' The command-line box is emptied before the run file is made, unless manual entry is
            ' on.
            UpdateCommandLine()
            ' -2 means that Runner.bat could not be written; any other nonzero result is taken to
            ' mean that no energies remain to simulate. Either stops the run.
            Dim RunfileResult As Integer = CreateRunfile()
            If RunfileResult = -2 Then MsgBox("Cannot write the run file " & Settings.iradinaWorkingDirectory & "\Runner.bat!", vbCritical) : Exit Sub
            If RunfileResult <> 0 Then
                MsgBox("No energies need to be simulated. If you want to simulate them again, unselect the 'Skip energies ... ' box!", vbCritical)
                Exit Sub
            End If
            Application.DoEvents()

            On Error Resume Next
            ' Any ir_state.dat left in the working directory is deleted before the run; if none
            ' exists, the error from Kill is passed over by On Error Resume Next.
            Kill(Settings.iradinaWorkingDirectory & "\ir_state.dat")
            Application.DoEvents()

            ' Without waiting, the progress window is shown; when waiting, focus stays on this
            ' form.
            If chkWaitToFinish.Checked = False Then
                IraShowProgressWindow()
            Else
                Me.Activate()
            End If

            Application.DoEvents()
            If Settings.RunIradinaInSeparateTerminal Then
                StartRunState()
                ' cmd /C runs Runner.bat and closes the window when done, and /T:F1 sets its
                ' colours; Shell with Wait False returns at once with the process ID, kept in
                ' TerminalPID.
                RunningStatus.TerminalPID = Shell("cmd.exe /T:F1 /C """ & Settings.iradinaWorkingDirectory & "\Runner.bat""", AppWinStyle.NormalFocus, False)
            Else
                StartUpIradinaProcess()
            End If
        Else
            MsgBox("Error: cannot save project!", vbCritical)
        End If

    End Sub

    Private Sub chkWaitToFinish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWaitToFinish.CheckedChanged
        UpdateCommandLine()
    End Sub

    Private Sub chkRunningStatus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRunningStatus.CheckedChanged
        UpdateCommandLine()
    End Sub

    Private Sub chkPauseFinish_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPauseFinish.CheckedChanged
        UpdateCommandLine()
    End Sub

    Private Sub chkManualCMDLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkManualCMDLine.CheckedChanged
        ' The text box can be edited only in manual mode.
        txtCommandLine.Enabled = chkManualCMDLine.Checked
    End Sub

    Sub UpdateCommandLine()
        ' In manual mode the typed text is kept; otherwise it is cleared.
        If chkManualCMDLine.Checked = False Then
            txtCommandLine.Text = ""
        End If
    End Sub

    Private Sub cmdMoveFileToProjDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveFileToProjDir.Click
        ' Moving files also saves the project, so the user confirms first.
        If MsgBox("iraUI will try to move the target structure file, the composition file and the material file to the project directory and then save the project. Do you want to continue?", vbYesNo + vbQuestion) = vbYes Then
            MoveAllFilesToProjectDir()
        End If
    End Sub
End Class
