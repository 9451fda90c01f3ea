' Edits a list of 3D target objects held in class_TargetObjects and edits the target's cells plane
' by plane. The list box rows line up by index with ListOfTargetObjects, so each handler uses
' SelectedIndex directly as the collection index. A typical change goes through the collection,
' then UpdateList rebuilds the rows, then the wanted row is reselected. Reselecting raises
' SelectedIndexChanged, which refreshes the property grid and the selection flag. Both 3D views
' draw only while the form is visible. Camera sliders redraw on change when their auto-redraw box
' is ticked, and mouse drags on the object picture move those sliders.
Imports System.ComponentModel


Public Class frmObjectBasedTarget


    ''' <summary>
    ''' Fills the material grid and starts in single-cell mode. Setting Checked raises
    ''' radSingleCell_CheckedChanged when the state changes, which turns off multi-select on the
    ''' structure grid. The tooltip lists the keys that lstObjectList_KeyUp handles.
    ''' </summary>
    Public Sub FillTables()
        FillColorMaterialBox(dgridMaterials)
        radSingleCell.Checked = True

        ToolTipText.SetToolTip(Me.lstObjectList, "The selected object can be moved" & vbCrLf & "by pressing the following keys:" & vbCrLf & _
                               "x y z: translation" & vbCrLf & _
                               "a b c: rotation" & vbCrLf & _
                               "Shift key reverses direction." & vbCrLf & "u: up" & vbCrLf & "d: down")

    End Sub
    ''' <summary>
    ''' Hide rather than Close keeps the form instance and its control state for the next time it is
    ''' shown.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Hide()
    End Sub

    Private Sub frmObjectBasedTarget_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateList()
    End Sub

    Private Sub lstObjectList_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstObjectList.ItemCheck
        ' ItemCheck is raised before the check state changes; e tells the item and its new state.
        class_TargetObjects.ListOfTargetObjects(e.Index).ObjectIsActive = (e.NewValue = CheckState.Checked)
    End Sub

    ''' <summary>
    ''' Each key moves the selected object by one step. Translation steps by one cell size on that
    ''' axis, so Center_X 5 with CellSizeX 2 becomes 7 on x and 3 on Shift+x. Rotation steps by
    ''' 11.25 times cDeg2rad, so 32 presses make a full 360 degrees.
    ''' </summary>
    Private Sub lstObjectList_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstObjectList.KeyUp
        ' With no selection the index is -1, which would fail as a collection index.
        If lstObjectList.SelectedIndex < 0 Then Exit Sub
        With class_TargetObjects.ListOfTargetObjects(lstObjectList.SelectedIndex)

            ' Both the key and every case label are offset by Keys.A, so matching is the same as
            ' comparing the keys themselves. Keys.A maps to 0 and Keys.X to 23.
            Select Case e.KeyCode - Keys.A
                Case Keys.X - Keys.A
                    If e.Shift Then
                        .Center_X = .Center_X - TargetStructure.CellSizeX
                    Else
                        .Center_X = .Center_X + TargetStructure.CellSizeX
                    End If

                Case Keys.Y - Keys.A
                    If e.Shift Then
                        .Center_Y = .Center_Y - TargetStructure.CellSizeY
                    Else
                        .Center_Y = .Center_Y + TargetStructure.CellSizeY
                    End If

                Case Keys.Z - Keys.A
                    If e.Shift Then
                        .Center_Z = .Center_Z - TargetStructure.CellSizeZ
                    Else
                        .Center_Z = .Center_Z + TargetStructure.CellSizeZ
                    End If

                Case Keys.A - Keys.A
                    If e.Shift Then
                        .Psi = .Psi - 11.25 * cDeg2rad
                    Else
                        .Psi = .Psi + 11.25 * cDeg2rad
                    End If

                Case Keys.B - Keys.A
                    If e.Shift Then
                        .Theta = .Theta - 11.25 * cDeg2rad
                    Else
                        .Theta = .Theta + 11.25 * cDeg2rad
                    End If

                Case Keys.C - Keys.A
                    If e.Shift Then
                        .Phi = .Phi - 11.25 * cDeg2rad
                    Else
                        .Phi = .Phi + 11.25 * cDeg2rad
                    End If

                ' u and d reuse the Up/Down buttons, which swap the entries and move the
                ' selection. The With target was fetched before the swap, so the properties shown
                ' below still belong to the moved object.
                Case Keys.U - Keys.A
                    cmdUp_Click(Me, e)

                Case Keys.D - Keys.A
                    cmdDown_Click(Me, e)
            End Select
            ' Runs for every key released, including keys that match no case, so the grid is
            ' always rebuilt from the object.
            Call .DisplayProperties(gridObjectProperties)

            If chkAutoUpdateObjectView.Checked Then UpdateObjectView()
        End With
    End Sub

    Private Sub lstObjectList_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstObjectList.MouseHover

    End Sub

    ''' <summary>
    ''' A right click turns the list's tooltip on so the key help appears on hover.
    ''' </summary>
    Private Sub lstObjectList_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstObjectList.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.ToolTipText.Active = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the flag on all objects through UnselectAll before setting it on this one, so at most
    ''' one object is flagged from here. The view still redraws when the selection becomes empty.
    ''' </summary>
    Private Sub lstObjectList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstObjectList.SelectedIndexChanged

        If lstObjectList.SelectedIndex > -1 Then
            class_TargetObjects.ListOfTargetObjects(lstObjectList.SelectedIndex).DisplayProperties(gridObjectProperties)

            class_TargetObjects.UnselectAll()
            class_TargetObjects.ListOfTargetObjects(lstObjectList.SelectedIndex).IsSelected = True
        End If

        If chkAutoUpdateObjectView.Checked Then UpdateObjectView()
    End Sub

    ''' <summary>
    ''' Opens the type menu at the button's top-left corner. Its item handlers do the actual adding
    ''' through CallAddAnObject.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        contextmenuObjectTypeSelect.Show(cmdAdd, New Point(0, 0))
    End Sub

    ''' <summary>
    ''' UpdateList(True) keeps the same row selected only while it is still in range. Removing row 2
    ''' of 3 leaves 2 rows, and since 2 &lt; 2 fails, nothing is selected afterwards.
    ''' </summary>
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If lstObjectList.SelectedIndex > -1 Then
            class_TargetObjects.DeleteObject(lstObjectList.SelectedIndex)
            UpdateList(True)
        End If
    End Sub


    Private Sub gridObjectProperties_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridObjectProperties.CellContentDoubleClick

    End Sub

    Private Sub gridObjectProperties_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridObjectProperties.CellEndEdit
        If lstObjectList.SelectedIndex > -1 Then
            ' A result of 1 rebuilds the list text. KeepIndex keeps the same entry selected. The
            ' rebuild redraws this grid, so it waits until the grid has finished with the key or click.
            If class_TargetObjects.ListOfTargetObjects(lstObjectList.SelectedIndex).ChangeProperties(gridObjectProperties) = 1 Then
                BeginInvoke(New MethodInvoker(Sub() UpdateList(True)))
            End If

            ' The redraw runs now, before the deferred list rebuild, so the picture already
            ' reflects the edited properties.
            If chkAutoUpdateObjectView.Checked Then UpdateObjectView()
        End If

    End Sub

    ''' <summary>
    ''' The old index is read before DisplayObjectList refills the rows, because refilling can lose
    ''' the selection. It is restored only when asked for and only if that row still exists. For
    ''' example, index 3 in a list shrunk to 3 rows stays unselected.
    ''' </summary>
    Sub UpdateList(Optional ByVal KeepIndex As Boolean = False)
        Dim Index As Integer

        Index = lstObjectList.SelectedIndex
        class_TargetObjects.DisplayObjectList(lstObjectList)
        If KeepIndex Then If Index > -1 And Index < lstObjectList.Items.Count Then lstObjectList.SelectedIndex = Index
    End Sub

    ''' <summary>
    ''' An index below 1 covers both no selection (-1) and the top row (0), which has nothing above
    ''' it. The explicit reselect after the plain UpdateList follows the object to its new row.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Dim Index As Integer


        Index = lstObjectList.SelectedIndex
        If Index < 1 Then Exit Sub
        class_TargetObjects.ExchangeObject(Index, Index - 1)
        UpdateList()

        lstObjectList.SelectedIndex = Index - 1

    End Sub

    ''' <summary>
    ''' With 5 rows, index 4 is greater than 3 and exits as the bottom row. Index 3 swaps with 4 and
    ''' the selection follows to row 4.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Dim Index As Integer

        Index = lstObjectList.SelectedIndex
        If Index > lstObjectList.Items.Count - 2 Or Index < 0 Then Exit Sub
        class_TargetObjects.ExchangeObject(Index, Index + 1)
        UpdateList()

        lstObjectList.SelectedIndex = Index + 1
    End Sub

    ''' <summary>
    ''' Passes the row and column of the grid's first selected cell, so the object can react to the
    ''' property that was double-clicked.
    ''' </summary>
    Private Sub gridObjectProperties_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles gridObjectProperties.CellMouseDoubleClick
        If lstObjectList.SelectedIndex > -1 Then
            class_TargetObjects.ListOfTargetObjects(lstObjectList.SelectedIndex).CallDoubleClickProp(gridObjectProperties, gridObjectProperties.SelectedCells(0).RowIndex, gridObjectProperties.SelectedCells(0).ColumnIndex)
        End If
    End Sub

    ''' <summary>
    ''' DoEvents lets the wait cursor and progress bar paint before CreateGridFromObjects runs on
    ''' the UI thread. Until it returns, the form handles no other events.
    ''' </summary>
    Private Sub cmdCreateTargetGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateTargetGrid.Click
        Me.Cursor = Cursors.WaitCursor
        ProgressBar.Visible = True
        System.Windows.Forms.Application.DoEvents()
        class_TargetObjects.CreateGridFromObjects()
        Me.Cursor = Cursors.Arrow
        ProgressBar.Visible = False
    End Sub

    ''' <summary>
    ''' In multi-cell mode, clicking a material applies it to every selected structure cell and then
    ''' redraws the plane. In single-cell mode the material click only chooses the material.
    ''' </summary>
    Private Sub dgridMaterials_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridMaterials.CellClick

        If radMultiCell.Checked Then
            SetMultiCellMaterial()
            DisplayPlane(10000)
        End If


    End Sub

    ''' <summary>
    ''' Only stores the plane position and shows it in the label. Nothing is redrawn until Show
    ''' Plane is pressed.
    ''' </summary>
    Private Sub trackPlaneSelect_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackPlaneSelect.ValueChanged
        lblThird.Text = trackPlaneSelect.Value
        SelectedThirdIndex = trackPlaneSelect.Value
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires on the button being unchecked, so the plane is chosen only for the
    ''' newly checked one. The numbers passed are 2 for XY, 1 for XZ and 0 for YZ: each is the index
    ''' of the axis the plane leaves out.
    ''' </summary>
    Private Sub radXY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radXY.CheckedChanged
        If radXY.Checked Then SelectPlane(2)

    End Sub

    Private Sub radXZ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radXZ.CheckedChanged
        If radXZ.Checked Then SelectPlane(1)
    End Sub

    Private Sub radYZ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radYZ.CheckedChanged
        If radYZ.Checked Then SelectPlane(0)
    End Sub

    Private Sub cmdShowPlane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowPlane.Click
        DisplayPlane(10000)
        HideStructureSelection()
    End Sub

    ''' <summary>
    ''' DoEvents lets the grid finish painting the click before the material is written. In
    ''' multi-cell mode clicks only build the selection, and the material is applied from
    ''' dgridMaterials instead.
    ''' </summary>
    Private Sub dGridStructure_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridStructure.CellClick
        System.Windows.Forms.Application.DoEvents()
        If radSingleCell.Checked Then
            SetSingleCellMaterial()
            HideStructureSelection()
        End If

    End Sub

    Private Sub radSingleCell_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSingleCell.CheckedChanged
        If radSingleCell.Checked Then dGridStructure.MultiSelect = False
    End Sub

    ''' <summary>
    ''' Multi-select lets several cells be picked for one material click; ResetSelectionColor runs
    ''' whenever this mode is entered.
    ''' </summary>
    Private Sub radMultiCell_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radMultiCell.CheckedChanged
        If radMultiCell.Checked Then
            dGridStructure.MultiSelect = True
            ResetSelectionColor()
        End If
    End Sub

    ''' <summary>
    ''' The user confirms first, because loading replaces the current structure. The dialog is
    ''' disposed explicitly, since With New gives it no other owner.
    ''' </summary>
    Private Sub cmdLoadStructureFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadStructureFile.Click
        If MsgBox("When opening another structure file all the current information will be lost! Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            With New OpenFileDialog()
                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Call LoadStructureFile(.FileName)
                End If
                .Dispose()
            End With
        End If

    End Sub

    ''' <summary>
    ''' Copy and paste form a pair: CopyPlaneToTemp stores the shown plane, and CopyTempToPlane
    ''' writes it back into whichever plane is shown later.
    ''' </summary>
    Private Sub cmdCopyPlane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopyPlane.Click
        Call CopyPlaneToTemp()
    End Sub

    Private Sub cmdPastePlane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPastePlane.Click
        Call CopyTempToPlane()
    End Sub

    ''' <summary>
    ''' After the rebuild the last row is selected, which raises SelectedIndexChanged for that
    ''' entry.
    ''' </summary>
    Private Sub cmdDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDuplicate.Click
        If lstObjectList.SelectedIndex > -1 Then
            class_TargetObjects.DuplicateObject(lstObjectList.SelectedIndex)
            UpdateList()
            lstObjectList.SelectedIndex = lstObjectList.Items.Count - 1
        End If
    End Sub


    Private Sub cmdShowObjects_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowObjects.Click
        UpdateObjectView()
    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub trackCameraHeight_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trackCameraHeight.Scroll

    End Sub

    Private Sub trackCameraDist_Scroll(sender As Object, e As System.EventArgs) Handles trackCameraDist.Scroll

    End Sub

    Private Sub trackCameraHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackCameraHeight.ValueChanged
        If chkAutoUpdateObjectView.Checked Then UpdateObjectView()
    End Sub

    ''' <summary>
    ''' The visibility check means slider changes made while the form is hidden draw nothing.
    ''' Drawing order matters: camera from the four sliders, then clear to white, then box, objects
    ''' and optional beam over it, and only then is the bitmap shown.
    ''' </summary>
    Sub UpdateObjectView()
        If Not Me.Visible Then Exit Sub

        Call CalculateCameraPositionAndDirection(trackCameraHeight.Value, trackCameraAzi.Value, trackCameraDist.Value, trackCameraScale.Value, Object3dView)

        Call ViewFillWhite(Object3dView)
        Call DrawSimulationBox(Object3dView, chkDrawGrid.Checked, False)
        Call class_TargetObjects.DrawAllObjects(Object3dView)
        If chkDrawIonBeam.Checked Then IonBeamObject.DrawYourself(Object3dView)
        picObject3dView.Image = Object3dView.BMP

    End Sub

    Private Sub trackCameraAzi_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackCameraAzi.ValueChanged
        If chkAutoUpdateObjectView.Checked Then UpdateObjectView()
    End Sub

    Private Sub trackCameraDist_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackCameraDist.ValueChanged
        If chkAutoUpdateObjectView.Checked Then UpdateObjectView()
    End Sub

    Private Sub trackCameraScale_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackCameraScale.ValueChanged
        If chkAutoUpdateObjectView.Checked Then UpdateObjectView()
    End Sub

    Private Sub trackCameraScale_Scroll(sender As Object, e As System.EventArgs) Handles trackCameraScale.Scroll

    End Sub

    ''' <summary>
    ''' Adds with an empty name, then selects the last row so the property grid shows the new entry.
    ''' </summary>
    Public Sub CallAddAnObject(ByVal ObjType As class_TargetObjects.TargetObjectTypes)
        class_TargetObjects.AddObject(ObjType, "")
        UpdateList()
        lstObjectList.SelectedIndex = lstObjectList.Items.Count - 1
    End Sub

    Private Sub lstObjectTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdDrawBlocks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawBlocks.Click
        UpdateBlockView()
    End Sub

    ''' <summary>
    ''' The plane arguments default to -1 and are passed unchanged to Draw3DBlocks.
    ''' Block3DBlackEdges is set from its checkbox before drawing so the edge choice applies to this
    ''' pass.
    ''' </summary>
    Sub UpdateBlockView(Optional ByVal Plane_at_X As Integer = -1, Optional ByVal Plane_at_Y As Integer = -1, Optional ByVal Plane_at_Z As Integer = -1)
        If Not Me.Visible Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        Block3DBlackEdges = chkCellEdges.Checked
        CalculateCameraPositionAndDirection(trackBlocksHeightAngle.Value, trackBlockAzi.Value, trackBlockDistance.Value, trackBlockScaling.Value, Block3dView)
        ViewFillWhite(Block3dView)
        Draw3DBlocks(Block3dView, True, chkBlocksDrawGrid.Checked, Plane_at_X, Plane_at_Y, Plane_at_Z)
        If chkBlockDrawIonBeam.Checked Then IonBeamObject.DrawYourself(Block3dView)
        pic3dBlockView.Image = Block3dView.BMP
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub trackBlocksHeightAngle_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackBlocksHeightAngle.ValueChanged
        If chkBLocksAutoRedraw.Checked Then UpdateBlockView()
    End Sub

    Private Sub trackBlockAzi_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackBlockAzi.ValueChanged
        If chkBLocksAutoRedraw.Checked Then UpdateBlockView()
    End Sub

    Private Sub trackBlockDistance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackBlockDistance.ValueChanged
        If chkBLocksAutoRedraw.Checked Then UpdateBlockView()
    End Sub

    Private Sub trackBlockScaling_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackBlockScaling.ValueChanged
        If chkBLocksAutoRedraw.Checked Then UpdateBlockView()
    End Sub

    ''' <summary>
    ''' Enforces a 640 by 480 minimum and lays out the controls from the client size. For example,
    ''' an 800-wide tab client gives a 535-wide object picture. Both canvases are re-created to the
    ''' new picture sizes, but neither view is redrawn here.
    ''' </summary>
    Private Sub frmObjectBasedTarget_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim MinWidth As Integer = 640
        Dim MinHeight As Integer = 480


        If Me.Width < MinWidth Then Me.Width = MinWidth
        If Me.Height < MinHeight Then Me.Height = MinHeight

        cmdOK.Top = (Me.ClientRectangle.Height - cmdOK.Height) - 1
        cmdOK.Left = Me.ClientRectangle.Width - cmdOK.Width - 1

        TabControl1.Width = Me.ClientRectangle.Width - 1
        TabControl1.Height = Me.ClientRectangle.Height - 4 - cmdOK.Height
        ProgressBar.Top = cmdOK.Top
        ProgressBar.Width = cmdOK.Left
        ProgressBar.Left = 0
        ProgressBar.Height = cmdOK.Height

        picObject3dView.Width = TabControl1.ClientRectangle.Width - 265
        picObject3dView.Height = TabControl1.ClientRectangle.Height - 83

        pic3dBlockView.Width = TabControl1.ClientRectangle.Width - 105
        pic3dBlockView.Height = TabControl1.ClientRectangle.Height - 33


        InitMy3DCanvas(Block3dView, pic3dBlockView.Width, pic3dBlockView.Height)
        InitMy3DCanvas(Object3dView, picObject3dView.Width, picObject3dView.Height)

        cmdCreateTargetGrid.Top = picObject3dView.Top + picObject3dView.Height - cmdCreateTargetGrid.Height - 1
        gridObjectProperties.Height = cmdCreateTargetGrid.Top - gridObjectProperties.Top - 4
        gridObjectProperties.BorderStyle = BorderStyle.Fixed3D


    End Sub

    Private Sub gridObjectProperties_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridObjectProperties.KeyUp

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    ''' <summary>
    ''' Adds one block that fills the whole target: centred at half of each size, with full extent
    ''' on each axis. It assumes the new object sits at TargetListPointer - 1. On Error Resume Next
    ''' skips any failing line silently and carries on.
    ''' </summary>
    Private Sub cmdCreateVac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateVac.Click
        On Error Resume Next

        Dim ScanIndex As Integer
        Call class_TargetObjects.AddObject(class_TargetObjects.TargetObjectTypes.TO_BLOCK, "")
        With CType(class_TargetObjects.ListOfTargetObjects(class_TargetObjects.TargetListPointer - 1), TargetObjectBlock)
            .Center_X = TargetStructure.XSize / 2
            .Center_Y = TargetStructure.YSize / 2
            .Center_Z = TargetStructure.ZSize / 2
            .X_Size = TargetStructure.XSize
            .Y_Size = TargetStructure.YSize
            .Z_Size = TargetStructure.ZSize
            .ObjectIsActive = True
        End With
        ' With no materials the block keeps the material it was created with; the list still shows
        ' it. Only the target's materials are scanned, not the spare slots of the array.
        If MatInTargetCounter < 1 Then
            UpdateList()
            Exit Sub
        End If
        ' Every vacuum material overwrites the previous choice, so the last one wins: with
        ' materials 1 and 2 both vacuum, the block ends with material 2.
        For ScanIndex = 0 To MatInTargetCounter - 1
            If MaterialsInTarget(ScanIndex).IsVacuum Then
                class_TargetObjects.ListOfTargetObjects(class_TargetObjects.TargetListPointer - 1).ObjectMaterial = ScanIndex
            End If
        Next
        UpdateList()
        lstObjectList.SelectedIndex = class_TargetObjects.TargetListPointer - 1
    End Sub

    Private Sub BlockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlockToolStripMenuItem.Click
        Call CallAddAnObject(class_TargetObjects.TargetObjectTypes.TO_BLOCK)
    End Sub

    Private Sub CylinderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CylinderToolStripMenuItem.Click
        Call CallAddAnObject(class_TargetObjects.TargetObjectTypes.TO_CYLINDER)
    End Sub

    Private Sub SphereToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SphereToolStripMenuItem.Click
        Call CallAddAnObject(class_TargetObjects.TargetObjectTypes.TO_SPHERE)
    End Sub

    Private Sub TriangularPrismToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TriangularPrismToolStripMenuItem.Click
        Call CallAddAnObject(class_TargetObjects.TargetObjectTypes.TO_TRIPRISM)
    End Sub


    Private Sub CancelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelToolStripMenuItem.Click
        contextmenuObjectTypeSelect.Hide()
    End Sub

    Private Sub picObject3dView_Click(sender As Object, e As System.EventArgs) Handles picObject3dView.Click

    End Sub
    ''' <summary>
    ''' Drag state: the press point, the two slider values at press time, and the two sliders being
    ''' dragged. Five pixels of mouse movement make one slider step.
    ''' </summary>
    Private MouseDownStartLocation As Point
    Private TrackInit1 As Integer
    Private TrackInit2 As Integer
    Private Track1 As TrackBar
    Private Track2 As TrackBar
    Private Const MousePosDivider As Double = 5
    ''' <summary>
    ''' Left drag moves azimuth (horizontal) and height (vertical). Right drag moves scale and
    ''' distance.
    ''' </summary>
    Private Sub picObject3dView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picObject3dView.MouseDown
        MouseDownStartLocation = e.Location
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                Track1 = trackCameraAzi
                Track2 = trackCameraHeight
            Case Windows.Forms.MouseButtons.Right
                Track1 = trackCameraScale
                Track2 = trackCameraDist
            Case Else
                ' Other buttons drag no slider, not the ones of an earlier drag.
                Track1 = Nothing
                Track2 = Nothing
                Exit Sub
        End Select
        ' Starting values are saved so MouseMove can add an offset from the press point instead of
        ' accumulating deltas.
        TrackInit1 = Track1.Value
        TrackInit2 = Track2.Value
        Me.Cursor = Cursors.SizeAll

    End Sub

    ''' <summary>
    ''' The new value is the start value plus the pixel offset over 5, rounded to an integer: start
    ''' 30 dragged 52 px right gives 40.4, which becomes 40.
    ''' </summary>
    Private Sub picObject3dView_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picObject3dView.MouseMove
        Dim tX, tY As Integer
        If e.Button = Windows.Forms.MouseButtons.None Then Exit Sub
        If Track1 Is Nothing Or Track2 Is Nothing Then Exit Sub

        tX = (e.Location.X - MouseDownStartLocation.X) / MousePosDivider + TrackInit1
        tY = (e.Location.Y - MouseDownStartLocation.Y) / MousePosDivider + TrackInit2
        ' Values outside the slider range are ignored, not clamped, so the slider stops where it
        ' last fitted. Setting Value raises ValueChanged, which redraws when auto-update is on.
        If tX >= Track1.Minimum And tX <= Track1.Maximum Then Track1.Value = tX
        If tY >= Track2.Minimum And tY <= Track2.Maximum Then Track2.Value = tY
        System.Windows.Forms.Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Only the cursor is reset. The drag sliders stay set, but MouseMove ignores moves with no
    ''' button held.
    ''' </summary>
    Private Sub picObject3dView_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picObject3dView.MouseUp
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub contextmenuObjectTypeSelect_Opening(sender As Object, e As CancelEventArgs) Handles contextmenuObjectTypeSelect.Opening

    End Sub

    Private Sub RegularNprismToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RegularNprismToolStripMenuItem.Click
        Call CallAddAnObject(class_TargetObjects.TargetObjectTypes.TO_REGPRISM)
    End Sub
End Class
