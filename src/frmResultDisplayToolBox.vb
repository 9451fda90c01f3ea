''' <summary>
''' A tool window that edits the display settings of whichever result array ResultArrayPointer
''' refers to, and every handler that touches that array first returns when it is Nothing. Each
''' collapsible panel toggles between its full height and a label-only height, and the full height
''' is captured on the first click. Setting changes (plane, third index, log scale, end colours,
''' histogram drags) write to the array and then call DoAutoRedraw, while the display and
''' custom-scale buttons call DisplayPlane and then UpdateResultArrayDisplayWindow. A histogram drag
''' is split across two events: MouseDown records which half was pressed, and MouseUp moves a
''' colour-map segment to the horizontal fraction where the button was released. Closing only hides
''' the form, so the same instance and its pointer stay available for reuse.
''' </summary>
Public Class frmResultDisplayToolBox
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''Variables
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Const LABEL_ONLY_HEIGHT As Integer = 15
    ''' <summary>
    ''' Assigned from outside this form, and can be Nothing when no array is attached.
    ''' </summary>
    Public ResultArrayPointer As class_ResultArray
    ''' <summary>
    ''' Set to True on a left press in the histogram and reset on any button release.
    ''' </summary>
    Public PicBoxMouseButtonDown As Boolean = False
    ''' <summary>
    ''' Fixed at MouseDown and read at MouseUp to choose the Boolean passed to MoveSegment.
    ''' </summary>
    Public PicBoxMouseBottom As Boolean 'true if in the lower half, false if in the upper half (used for histogram pictureBox)

    'Temp heights of panels for minimizing all (yes, I know, shitty way of doing it, but since everything is hard-coded here, it'll work :p)
    Dim ArrayHeight As Integer
    Dim ScaleHeight As Integer
    Dim PointHeight As Integer
    Dim MoreHeight As Integer

    Private Sub openDataArray_Click(sender As System.Object, e As System.EventArgs) Handles openDataArray.Click
        ' A stored height of zero means "not captured yet", so the first click records the
        ' designer height. For example, with a designer height of 120, the first click sets the
        ' panel to 15 and the second restores 120.
        If ArrayHeight = 0 Then ArrayHeight = panArrayProperties.Height
        If panArrayProperties.Height = ArrayHeight Then
            panArrayProperties.Height = LABEL_ONLY_HEIGHT
        Else
            panArrayProperties.Height = ArrayHeight
        End If
    End Sub

    Private Sub openScaling_Click(sender As Object, e As System.EventArgs) Handles openScaling.Click
        ' Same capture-then-toggle pattern as openDataArray_Click, applied to panScaling.
        If ScaleHeight = 0 Then ScaleHeight = panScaling.Height
        If panScaling.Height = ScaleHeight Then
            panScaling.Height = LABEL_ONLY_HEIGHT
        Else
            panScaling.Height = ScaleHeight
        End If
    End Sub

    Private Sub openPointInfo_Click(sender As Object, e As System.EventArgs) Handles openPointInfo.Click
        ' Same capture-then-toggle pattern, applied to panPointInfo.
        If PointHeight = 0 Then PointHeight = panPointInfo.Height
        If panPointInfo.Height = PointHeight Then
            panPointInfo.Height = LABEL_ONLY_HEIGHT
        Else
            panPointInfo.Height = PointHeight
        End If
    End Sub


    Private Sub trackPlaneSelect_Scroll(sender As System.Object, e As System.EventArgs) Handles trackPlaneSelect.Scroll
        ' The label is updated before the Nothing check, so it follows the slider even when no
        ' array is attached.
        lblThird.Text = CStr(trackPlaneSelect.Value)

        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If

        ResultArrayPointer.SelectedThirdIndex = trackPlaneSelect.Value
        ResultArrayPointer.DoAutoRedraw()
    End Sub

    Private Sub lblUpperColor_Click(sender As System.Object, e As System.EventArgs) Handles lblUpperColor.Click
        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If

        ' The dialog opens on the current upper colour, which pairs ColorLast with index -1 in
        ' SetSingleColor. The lower-colour handler pairs Colors(0) with index 0 in the same way.
        colorDialog.Color = ResultArrayPointer.ColorMap.ColorLast
        If colorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ResultArrayPointer.ColorMap.SetSingleColor(-1, colorDialog.Color)
            ResultArrayPointer.ColorizeScale(True, True)
        End If
        ' The redraw runs even when the dialog is cancelled.
        ResultArrayPointer.DoAutoRedraw()
    End Sub

    Private Sub lblLowerColor_Click(sender As System.Object, e As System.EventArgs) Handles lblLowerColor.Click
        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If

        colorDialog.Color = ResultArrayPointer.ColorMap.Colors(0)
        If colorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ResultArrayPointer.ColorMap.SetSingleColor(0, colorDialog.Color)
            ResultArrayPointer.ColorizeScale(True, True)
        End If
        ResultArrayPointer.DoAutoRedraw()
    End Sub

    Private Sub picBoxHistogram_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picBoxHistogram.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            picBoxHistogram.Cursor = Cursors.SizeWE
            PicBoxMouseButtonDown = True
            ' The `/` operator gives a Double, so the midpoint is exact. For example, with a
            ' height of 100, Y=60 counts as bottom (60 > 50), while Y=50 counts as top.
            If e.Y > picBoxHistogram.ClientRectangle.Height / 2 Then
                PicBoxMouseBottom = True
            Else
                PicBoxMouseBottom = False
            End If
        End If
    End Sub

    Private Sub picBoxHistogram_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picBoxHistogram.MouseMove
    End Sub

    Private Sub picBoxHistogram_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picBoxHistogram.MouseUp
        ' Drag state and cursor are reset before the Nothing check, so they are cleared even with
        ' no array attached.
        PicBoxMouseButtonDown = False
        picBoxHistogram.Cursor = Cursors.Default

        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If

        ' e.Button is the button just released, so only a left release moves a segment. The redraw
        ' after this block still runs for any button.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If PicBoxMouseBottom Then
                ' The release X is turned into a fraction of the control width. For example, X=150
                ' on a 300-wide box gives 0.5.
                ResultArrayPointer.ColorMap.MoveSegment(e.X / picBoxHistogram.Width, True)
            Else
                ResultArrayPointer.ColorMap.MoveSegment(e.X / picBoxHistogram.Width, False)
            End If
        End If
        ResultArrayPointer.DoAutoRedraw()
    End Sub

    Private Sub openMore_Click(sender As System.Object, e As System.EventArgs) Handles openMore.Click
        ' Same capture-then-toggle pattern, applied to panMore.
        If MoreHeight = 0 Then MoreHeight = panMore.Height
        If panMore.Height = MoreHeight Then
            panMore.Height = LABEL_ONLY_HEIGHT
        Else
            panMore.Height = MoreHeight
        End If
    End Sub

    Private Sub cmdCreateLineProfile_Click(sender As System.Object, e As System.EventArgs) Handles cmdCreateLineProfile.Click
        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If

        ' Line profiles are started only for class_ResultArray_NormalData; other array types are
        ' ignored.
        If Not TypeOf ResultArrayPointer Is class_ResultArray_NormalData Then
            Exit Sub
        End If

        ' Nothing is drawn here; the only effect is to set the array's own window to the
        ' LineProfileInit click state.
        ResultArrayPointer.MyWindow.SetClickState(frmResultArrayDisplay.ClickStates.LineProfileInit)

    End Sub

    Private Sub cmdDisplayPlane_Click(sender As System.Object, e As System.EventArgs) Handles cmdDisplayPlane.Click
        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If
        ResultArrayPointer.DisplayPlane()
        ResultArrayPointer.UpdateResultArrayDisplayWindow()
    End Sub

    Private Sub Display_Enter(sender As System.Object, e As System.EventArgs) Handles Display.Enter

    End Sub

    Private Sub radXY_CheckedChanged(sender As Object, e As System.EventArgs) Handles radXY.CheckedChanged
        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If
        ' CheckedChanged fires for the radio being unchecked as well as the one being checked, so
        ' this test makes only the newly selected plane act. The same test appears in the XZ and
        ' YZ handlers.
        If radXY.Checked Then
            ResultArrayPointer.SelectedPlane = class_ResultArray.PlaneNames.XY
            ' The toolbox contents are refreshed for the new plane before the redraw.
            ResultArrayPointer.DisplayDataInToolBox(True)
            ResultArrayPointer.DoAutoRedraw()
        End If
    End Sub

    Private Sub radXZ_CheckedChanged(sender As Object, e As System.EventArgs) Handles radXZ.CheckedChanged
        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If
        If radXZ.Checked Then
            ResultArrayPointer.SelectedPlane = class_ResultArray.PlaneNames.XZ
            ResultArrayPointer.DisplayDataInToolBox(True)
            ResultArrayPointer.DoAutoRedraw()
        End If
    End Sub

    Private Sub radYZ_CheckedChanged(sender As Object, e As System.EventArgs) Handles radYZ.CheckedChanged
        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If
        If radYZ.Checked Then
            ResultArrayPointer.SelectedPlane = class_ResultArray.PlaneNames.YZ
            ResultArrayPointer.DisplayDataInToolBox(True)
            ResultArrayPointer.DoAutoRedraw()
        End If
    End Sub

    Private Sub chkLogScale_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkLogScale.CheckedChanged
        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If
        ResultArrayPointer.UseLogScale = chkLogScale.Checked
        ResultArrayPointer.DoAutoRedraw()
    End Sub

    Private Sub chkAutoRedraw_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkAutoRedraw.CheckedChanged
        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If

        ' This only stores the flag and does not trigger a redraw itself.
        ResultArrayPointer.AutoRedraw = chkAutoRedraw.Checked

    End Sub

    Private Sub frmResultDisplayToolBox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Close is cancelled for every CloseReason, so the form is hidden rather than disposed.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmResultDisplayToolBox_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Calling the More toggle at load captures panMore's designer height and collapses it, so
        ' the window opens with that panel folded.
        openMore_Click(Me, New System.EventArgs)
    End Sub

    Private Sub cmdCustomScale_Click(sender As System.Object, e As System.EventArgs) Handles cmdCustomScale.Click
        If IsNothing(ResultArrayPointer) Then
            Exit Sub
        End If
        ' The plane is redisplayed and the window updated only when the colour-map editor returns
        ' OK.
        If ResultArrayPointer.ColorMap.EditColorMap() = Windows.Forms.DialogResult.OK Then
            ResultArrayPointer.DisplayPlane()
            ResultArrayPointer.UpdateResultArrayDisplayWindow()
        End If
    End Sub
End Class
