''' <summary>
''' Sets up and edits the target's simulation grid through a three-row table in which rows 0, 1 and
''' 2 stand for x, y and z, and each row holds a cell count, a cell size and a periodic-boundary
''' flag. FillTables seeds the table and its column rules. Edits to size or flag cells are copied
''' into TargetStructure at once, while cell counts are read only when the Update button rebuilds
''' the structure. Closing the form hides it rather than disposing it, and the mouse wheel adjusts
''' GridLayoutScalingValue and redraws the grid view.
''' </summary>
Public Class frmTargetStructure
    ''' <summary>
    ''' The wheel handler keeps this between 1 and 100 and redraws after each change.
    ''' </summary>
    Public GridLayoutScalingValue As Integer = 18

    Public Sub FillTables()

        ' The code below writes rows 0 to 2, so it expects the grid to start with no rows.
        dgridCells.Rows.Add(3)
        dgridCells.Rows.Item(0).Cells(0).Value = "x"
        dgridCells.Rows.Item(1).Cells(0).Value = "y"
        dgridCells.Rows.Item(2).Cells(0).Value = "z"

        dgridCells.Rows.Item(0).Cells(1).Value = "8"
        dgridCells.Rows.Item(1).Cells(1).Value = "8"
        dgridCells.Rows.Item(2).Cells(1).Value = "8"

        dgridCells.Rows.Item(0).Cells(2).Value = "10" 'Cell size in nm
        dgridCells.Rows.Item(1).Cells(2).Value = "10" 'Cell size in nm
        dgridCells.Rows.Item(2).Cells(2).Value = "10" 'Cell size in nm

        dgridCells.Rows.Item(0).Cells(3).Value = False 'Periodic boundary conditions
        dgridCells.Rows.Item(1).Cells(3).Value = False 'Periodic boundary conditions
        dgridCells.Rows.Item(2).Cells(3).Value = False 'Periodic boundary conditions

        ' The axis-label column is locked, and count, size and flag stay editable.
        dgridCells.Columns(3).ReadOnly = False
        dgridCells.Columns(2).ReadOnly = False
        dgridCells.Columns(1).ReadOnly = False
        dgridCells.Columns(0).ReadOnly = True

        dgridCells.Columns(0).Resizable = DataGridViewTriState.NotSet
        dgridCells.Columns(1).Resizable = DataGridViewTriState.NotSet
        dgridCells.Columns(2).Resizable = DataGridViewTriState.NotSet
        dgridCells.Columns(3).Resizable = DataGridViewTriState.NotSet

        ' The special-geometry tables are filled only after the standard grid is seeded.
        class_special_geometries.FillAllTables()
    End Sub


    Private Sub tabGeometryStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabGeometryStandard.Click

    End Sub


    Private Sub dgridCells_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridCells.CellContentClick

    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        ' The confirmation appears only once a structure exists; answering No leaves everything as
        ' it was.
        If StructureHasBeenCreated = True Then
            If (MsgBox("Current structure will be lost! Are you sure you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbNo) Then
                Exit Sub
            End If
        End If

        ' The wait cursor covers the whole rebuild and is reset at the end.
        Me.Cursor = Cursors.WaitCursor

        ' Val reads leading digits, so "8abc" gives 8 and text with no number gives 0.
        TargetStructure.CellCountX = Val(dgridCells.Rows(0).Cells(1).Value)
        TargetStructure.CellCountY = Val(dgridCells.Rows(1).Cells(1).Value)
        TargetStructure.CellCountZ = Val(dgridCells.Rows(2).Cells(1).Value)

        ' Sizes are assigned straight from the cell value with implicit conversion; the edit
        ' handler has already replaced sizes of zero or below.
        TargetStructure.CellSizeX = dgridCells.Rows(0).Cells(2).Value
        TargetStructure.CellSizeY = dgridCells.Rows(1).Cells(2).Value
        TargetStructure.CellSizeZ = dgridCells.Rows(2).Cells(2).Value

        ' CInt(CBool(...)) gives -1 for a checked box, so Math.Abs stores 1 (as the cell edit
        ' handler does) and 0 for an unchecked one.
        TargetStructure.PBC_X = Math.Abs(CInt(CBool(dgridCells.Rows(0).Cells(3).Value)))
        TargetStructure.PBC_Y = Math.Abs(CInt(CBool(dgridCells.Rows(1).Cells(3).Value)))
        TargetStructure.PBC_Z = Math.Abs(CInt(CBool(dgridCells.Rows(2).Cells(3).Value)))


        ' The steps run in this order: dimensions are corrected and the composition resized before
        ' the text fields refresh and the grid is drawn.
        CorrectCellDimensions()
        RedimTargetComposition()
        UpdateFrmTxtFields()
        StructureHasBeenCreated = True
        DisplayTargetGridStructure()
        Me.Cursor = Cursors.Arrow
    End Sub


    Private Sub frmTargetStructure_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps this instance and its table values for the next time it is
        ' shown.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmTargetStructure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tabGeometries.TabPages.Remove(tabGeometryNW)
        ' The camera and canvas are sized to the picture box here, before anything is drawn.
        InitCamera(TargetGridLayout.Camera)
        InitMy3DCanvas(TargetGridLayout, picGridLayout.ClientRectangle.Width, picGridLayout.ClientRectangle.Height)

    End Sub

    Private Sub dgridMaterials_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub dgridCells_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridCells.CellValueChanged
        ' Guards against column indexes past the grid.
        If e.ColumnIndex >= dgridCells.ColumnCount Then
            Exit Sub
        End If
        ' A row index of -1 is the header row, which holds no data.
        If e.RowIndex < 0 Then Exit Sub


        If e.ColumnIndex = 2 Then 'Cell size
            ' Any size of zero or below, or text Val reads as 0, becomes 0.00001. Writing the cell
            ' raises this event again, but the new value is positive, so the second pass just
            ' stores it.
            If Val(dgridCells.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) <= 0 Then
                dgridCells.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0.00001
            End If

            ' Only the edited axis is copied; counts (column 1) are not synced here.
            If e.RowIndex = 0 Then
                TargetStructure.CellSizeX = dgridCells.Rows(0).Cells(2).Value
            End If
            If e.RowIndex = 1 Then
                TargetStructure.CellSizeY = dgridCells.Rows(1).Cells(2).Value
            End If
            If e.RowIndex = 2 Then
                TargetStructure.CellSizeZ = dgridCells.Rows(2).Cells(2).Value
            End If
        End If

        If e.ColumnIndex = 3 Then 'periodic boundary conditions
            If e.RowIndex = 0 Then
                ' A checked box converts to -1, so Abs stores 1.
                TargetStructure.PBC_X = Math.Abs(CDbl(dgridCells.Rows(0).Cells(3).Value))
            End If
            If e.RowIndex = 1 Then
                TargetStructure.PBC_Y = Math.Abs(CDbl(dgridCells.Rows(1).Cells(3).Value))
            End If
            If e.RowIndex = 2 Then
                TargetStructure.PBC_Z = Math.Abs(CDbl(dgridCells.Rows(2).Cells(3).Value))
            End If
        End If

        ' Runs for every edit that passes the guards, including count edits, which change no
        ' TargetStructure field here.
        UpdateFrmTxtFields()
    End Sub

    Private Sub dGridNanowire_CellClick(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles dGridNanowire.CellClick

    End Sub

    Private Sub cmdNWUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNWUpdate.Click
    End Sub

    Private Sub dGridNanowire_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridNanowire.CellEndEdit
    End Sub

    Private Sub cmdObjectStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdObjectStructure.Click
        ' The beam object is defined before the object-based form opens as a child window of
        ' frmMain.
        DefineIonBeamObject(IonBeamObject)
        frmObjectBasedTarget.MdiParent = frmMain
        frmObjectBasedTarget.Show()
        frmObjectBasedTarget.Activate()

    End Sub

    Private Sub cmdUpdateView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdateView.Click
        DisplayTargetGridStructure()
    End Sub

    Private Sub picGridLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picGridLayout.Click
    End Sub

    Private Sub picGridLayout_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picGridLayout.MouseWheel
    End Sub

    Private Sub frmTargetStructure_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
        ' Each wheel event moves the scale by one step, whatever the size of Delta.
        If e.Delta > 0 Then
            ' At 100, scrolling up does nothing and skips the redraw.
            If (GridLayoutScalingValue < 100) Then
                GridLayoutScalingValue += 1
                DisplayTargetGridStructure()


            End If
        Else
            If (GridLayoutScalingValue > 1) Then
                GridLayoutScalingValue -= 1
                DisplayTargetGridStructure()

            End If
        End If
    End Sub
End Class
