' Shows the progress of a running simulation by polling on a timer. Each tick re-reads the status
' file into RunningStatus, builds the status label, refreshes the process grid and mirrors the
' captured output text. GenerateStatusString also handles completion: in the "end" state it may
' open and refresh the result loader, and it calls IradinaHasFinished. With multiple energies this
' happens only once the last energy index is reached. A second timer keeps asking for the process
' ID until a usable one is known.
Option Explicit On

Public Class frmIradinaStatus

    Private Sub cmdStopIra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStopIradina.Click
        KillRunningIradina()
    End Sub

    ''' <summary>
    ''' Lets the first timer tick bring the window to the front exactly once.
    ''' </summary>
    Private FirstTick As Boolean = True
    Private Sub stateTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stateTimer.Tick
        If FirstTick Then
            Activate()
            FirstTick = False
        End If

        ' The status file is read first so that RunningStatus is current before the label,
        ' progress bars and grid are built from it.
        ReadIradinaStatusFile()
        lblStatus.Text = GenerateStatusString()
        FillProcessInformation(dGridProcInformation)
        UpdateOutputTextField()
    End Sub

    Function GenerateStatusString() As String
        Dim ReturnStr As String = ""

        Dim MaxIons As Integer
        Dim Ions As Integer

        ' Val turns a missing or non-numeric setting into 0. This count is only displayed; the
        ' progress bars divide by RunningStatus.MaxIons instead.
        MaxIons = Val(GetConfigSetting("max_no_ions", Project.ConfigFile))
        Ions = RunningStatus.Ions


        If Not frmIonBeam.chkMultipleEnergies.Checked Then
            ' A status not matched by any Case returns an empty string, which blanks the label for
            ' that tick.
            Select Case RunningStatus.Status
                Case "sim"
                    'Running:
                    ReturnStr = "Running. Ions: " & Ions & "/" & MaxIons
                    UpdateIonProgressbar()
                Case "init0"
                    'Initializing
                    ReturnStr = "Initializing ..."
                Case "init1"
                    'Initializing
                    ReturnStr = "Initializing ..."
                Case "end"
                    'Finished
                    ReturnStr = "Finished."
                    If Settings.AutoLoadResults Then
                        frmResultLoader.MdiParent = frmMain
                        frmResultLoader.Show()
                        frmResultLoader.cmdUpdate_Click(Me, New EventArgs)
                    End If
                    ' This is reached on every tick whose status reads "end", after the optional
                    ' result loading.
                    IradinaHasFinished(0)

            End Select
        Else
            Select Case RunningStatus.Status
                Case "sim"
                    'Running:
                    ReturnStr = "Running. Ions: " & Ions & "/" & MaxIons & _
                                ", Energy: " & RunningStatus.EnergyIndex + 1 & "/" & Project.EnergiesCount
                    UpdateIonProgressbar()
                Case "init0"
                    'Initializing
                    ReturnStr = "Initializing ..."
                Case "init1"
                    'Initializing
                    ReturnStr = "Initializing ..."
                Case "end"
                    'Finished
                    If RunningStatus.EnergyIndex = RunningStatus.LastEnergyIndex Then
                        ReturnStr = "Finished."

                        'Load results
                        If Settings.AutoLoadResults Then
                            ' Pending UI messages are processed before and after showing the
                            ' loader, so that it is drawn and active before its update runs.
                            Application.DoEvents()

                            frmResultLoader.MdiParent = frmMain
                            frmResultLoader.Show()
                            frmResultLoader.Activate()
                            Application.DoEvents()
                            frmResultLoader.cmdUpdate_Click(Me, New EventArgs)
                        End If

                        If Settings.RunIradinaInSeparateTerminal Then
                            ' In separate-terminal mode the status window closes itself once all
                            ' energies are done.
                            Me.Close()
                        End If

                        IradinaHasFinished(0)

                    End If

            End Select
        End If

GenerateStatusStringQuit:
        Return ReturnStr
    End Function

    Sub UpdateIonProgressbar(Optional ByVal DoOverride As Boolean = False, Optional ByVal OverridePercent As Integer = 0)
        Dim tmpPercentage As Integer
        ' Any runtime error below is skipped and execution carries on. For example, a value
        ' outside a bar's range leaves that bar at its previous value.
        On Error Resume Next
        If DoOverride Then
            'No max/min checking here!
            ProgressBar.Value = ProgressBar.Maximum / 100 * OverridePercent
            ProgressBar1.Value = ProgressBar1.Maximum / 100 * OverridePercent
        Else

            Dim maxIons As Integer = RunningStatus.MaxIons

            ' This avoids dividing by zero before the simulation has reported its ion count.
            If maxIons < 1 Then
                Exit Sub
            End If


            ' Integer percentage of ions done in the current run, clamped to the bar's range.
            tmpPercentage = RunningStatus.Ions / maxIons * 100

            'Constrain to Min/Max
            If tmpPercentage > ProgressBar.Maximum Then
                tmpPercentage = ProgressBar.Maximum
            End If

            If tmpPercentage < ProgressBar.Minimum Then
                tmpPercentage = ProgressBar.Minimum
            End If

            ' The upper bar shows progress within the current energy, e.g. 250 of 1000 ions gives
            ' 25.
            ProgressBar.Value = tmpPercentage

            ' The lower bar shows overall progress across energies. For example, EnergyIndex 1,
            ' 250 of 1000 ions and 4 energies give (1 + 0.25) * 100 / 4 = 31.25, stored as 31.
            tmpPercentage = (RunningStatus.EnergyIndex + RunningStatus.Ions / maxIons) * 100 / Project.EnergiesCount

            If tmpPercentage > ProgressBar1.Maximum Then
                tmpPercentage = ProgressBar1.Maximum
            End If

            If tmpPercentage < ProgressBar1.Minimum Then
                tmpPercentage = ProgressBar1.Minimum
            End If

            ProgressBar1.Value = tmpPercentage

        End If

updateProgressBars_ExitSub:
    End Sub

    Sub UpdateOutputTextField(Optional ByVal TESTME As String = "")
        Dim Pos As Integer
        Dim oldLen As Integer

        'Exit if we don't have to monitor the output:
        If Not chkMonitorOutput.Checked Then
            GoTo UpdateOutputTextField_Quit
        End If

        ' The whole text is replaced when the output changed (replacing resets caret and view).
        ' The old length shows whether new output arrived.
        oldLen = txtIraOutput.TextLength

        ' The caret is saved before the text is replaced, because replacing the text resets it.
        Pos = txtIraOutput.SelectionStart
        Dim NewText As String = iraOutputText.ToString
        ' Assigning only when the text differs avoids resetting the view on ticks with no new
        ' output.
        If txtIraOutput.Text <> NewText Then txtIraOutput.Text = NewText

        If chkAutoScroll.Checked Then
            ' The box scrolls to the end only when the text grew, so an unchanged log does not
            ' jump.
            If oldLen < txtIraOutput.TextLength Then
                txtIraOutput.SelectionStart = Len(txtIraOutput.Text)
                txtIraOutput.ScrollToCaret()
            End If
        Else
            ' Without auto-scroll, the previous caret position is restored only if it still lies
            ' within the text.
            If Pos <= txtIraOutput.TextLength Then
                txtIraOutput.SelectionStart = Pos
                txtIraOutput.ScrollToCaret()
            End If

        End If

UpdateOutputTextField_Quit:

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' The form is hidden, not closed, and its timer stops. Shown enables the timer again the
        ' next time the form appears.
        stateTimer.Enabled = False
        Me.Hide()
    End Sub

    Private Sub frmIradinaStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Frequencies from 1 to 19 set the poll interval to 2000 / frequency ms, e.g. 4 gives 500
        ' ms. Other values keep the designer interval.
        If Settings.UpdateFrequency > 0 And Settings.UpdateFrequency < 20 Then
            stateTimer.Interval = 2000 / Settings.UpdateFrequency
        End If
        If Not Settings.RunIradinaInSeparateTerminal Then
            ' Bringing the terminal forward only applies when the simulation runs in its own
            ' terminal.
            cmdIradinaShow.Enabled = False
        End If
        PrepareInfoDGrid(dGridProcInformation)

        chkAutoScroll.Checked = True
        chkMonitorOutput.Checked = True

        ' In separate-terminal mode the output appears in the terminal, so the output pane is
        ' collapsed. Shown repeats this choice each time the form appears.
        If (Settings.RunIradinaInSeparateTerminal) Then
            txtIraOutput.Visible = False
            SplitContainer1.Panel1Collapsed = True
        Else
            txtIraOutput.Visible = True
            SplitContainer1.Panel1Collapsed = False
        End If
    End Sub

    Private Sub PictureBoxDrink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxDrink.Click

    End Sub

    Private Sub cmdIradinaShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIradinaShow.Click

        On Error Resume Next
        If Settings.RunIradinaInSeparateTerminal Then
            ' Errors are ignored, so an unknown or exited terminal process simply does nothing.
            AppActivate(RunningStatus.TerminalPID)
        End If
    End Sub

    ''' <summary>
    ''' Any value other than Coffee or Tea leaves the image unchanged.
    ''' </summary>
    Sub ShowDrink(ByVal Drink As Integer)
        Select Case Drink
            Case Drinks.Coffee
                Me.PictureBoxDrink.Image = My.Resources.Kaffeetasse
            Case Drinks.Tea
                Me.PictureBoxDrink.Image = My.Resources.Teetasse
        End Select
    End Sub

    Private Sub frmIradinaStatus_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If True Then
            ' Polling starts each time the form is shown, which balances the timer stop in
            ' cmdCancel_Click.
            stateTimer.Enabled = True
        End If
        If (Settings.RunIradinaInSeparateTerminal) Then
            txtIraOutput.Visible = False
            SplitContainer1.Panel1Collapsed = True
        Else
            txtIraOutput.Visible = True
            SplitContainer1.Panel1Collapsed = False
        End If
    End Sub

    Private Sub dGridProcInformation_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dGridProcInformation.Resize
        ' The value column is re-widened whenever the grid's size changes.
        WidenColumnPastScrollBarGap(dGridProcInformation, colValue)
    End Sub

    Private Sub cmdSetPriority_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetPriority.Click
        ' The priority menu opens anchored at the button's top-left corner.
        ContextMenuStripPriority.Show(cmdSetPriority, New Point(0, 0))
    End Sub

    Private Sub NormalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NormalToolStripMenuItem.Click
        SetIradinaPriority(ProcessPriorityClass.Normal)
    End Sub

    Private Sub AboveNormalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboveNormalToolStripMenuItem.Click
        SetIradinaPriority(ProcessPriorityClass.AboveNormal)
    End Sub

    Private Sub BelowNormalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BelowNormalToolStripMenuItem.Click
        SetIradinaPriority(ProcessPriorityClass.BelowNormal)
    End Sub

    Private Sub LowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowToolStripMenuItem.Click
        ' The "Low" menu entry maps to the Idle priority class.
        SetIradinaPriority(ProcessPriorityClass.Idle)
    End Sub

    Private Sub dGridProcInformation_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridProcInformation.CellDoubleClick
        On Error Resume Next
        ' Double-clicking any cell re-queries the process ID and refills the grid. Errors are
        ' ignored.
        RunningStatus.PID = GetIradinaProcessID(IradinaProcess)
        FillProcessInformation(dGridProcInformation)
    End Sub

    Private Sub txtIraOutput_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIraOutput.DoubleClick

        Dim dlgFont As New FontDialog

        ' Clones are passed so that the dialog and the text box do not share one Font object.
        dlgFont.Font = txtIraOutput.Font.Clone
        dlgFont.ShowColor = True
        dlgFont.Color = txtIraOutput.ForeColor

        If dlgFont.ShowDialog() = DialogResult.OK Then
            txtIraOutput.Font = dlgFont.Font.Clone
            txtIraOutput.ForeColor = dlgFont.Color

            'Set settings
            Settings.iraOutputFont = FontToString(dlgFont.Font)
            Settings.iraOutputForeColor = dlgFont.Color
        End If

        dlgFont.Dispose()

    End Sub

    Private Sub txtIraOutput_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtIraOutput.MouseUp
        Dim dlgColor As ColorDialog
        ' Only the middle mouse button opens the background colour dialog.
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            dlgColor = New ColorDialog
            dlgColor.Color = txtIraOutput.BackColor
            dlgColor.SolidColorOnly = True
            If dlgColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtIraOutput.BackColor = dlgColor.Color
                Settings.iraOutputBackColor = dlgColor.Color
            End If
            dlgColor.Dispose()
        End If
    End Sub

    Private Sub TimerProcID_Tick(sender As Object, e As EventArgs) Handles TimerProcID.Tick
        If iraIsRunning Then
            ' The values 0 and 99999 are both treated as "no process ID known yet".
            If RunningStatus.PID = 0 Or RunningStatus.PID = 99999 Then
                GetIradinaProcessID(IradinaProcess)
            End If

            If Not (RunningStatus.PID = 0 Or RunningStatus.PID = 99999) Then
                ' The timer disables itself once RunningStatus.PID holds neither placeholder
                ' value. Until then it keeps retrying on each tick while the simulation runs.
                TimerProcID.Enabled = False
            End If
        End If

    End Sub
End Class
