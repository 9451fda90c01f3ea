''' <summary>
''' Edits a material's element list in a grid, using the frmPSE dialog to choose a proton number and
''' filling each row's name, symbol and average mass from PSE_ZtoName, PSE_ZtoSymbol and Elements. A
''' vacuum checkbox hides the grid and locks density, and the colour label opens a colour dialog.
''' </summary>
Public Class frmMaterialEditor

    Private Sub chkIsVacuum_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsVacuum.CheckedChanged
        ' Checking vacuum hides the element grid and disables density entry; unchecking restores
        ' both.
        dgridElements.Visible = Not chkIsVacuum.Checked
        txtDensity.Enabled = Not chkIsVacuum.Checked
    End Sub

    Private Sub dgridElements_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridElements.CellContentClick

    End Sub

    Private Sub dgridElements_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridElements.CellDoubleClick
        ' Only double clicks in the first three columns of a data row open the picker; the header
        ' row has index -1 and is skipped.
        If e.ColumnIndex < 3 And e.RowIndex >= 0 Then
            ' The dialog starts on the row's current Z.
            frmPSE.SetProtonNumber(CInt(dgridElements.Rows(e.RowIndex).Cells("Z").Value))
            If frmPSE.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Cells change only when the dialog returns OK, so cancelling leaves the row as it
                ' was.
                dgridElements.Rows(e.RowIndex).Cells("Z").Value = CStr(frmPSE.SelectedZ)
                dgridElements.Rows(e.RowIndex).Cells("Element").Value = PSE_ZtoName(frmPSE.SelectedZ)
                dgridElements.Rows(e.RowIndex).Cells("Symbol").Value = PSE_ZtoSymbol(frmPSE.SelectedZ)
                dgridElements.Rows(e.RowIndex).Cells("Mass").Value = Elements(frmPSE.SelectedZ).MassAverage
            End If
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

    End Sub

    Private Sub cmdAddElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddElement.Click
        If frmPSE.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A row is added only after OK, then filled with the chosen element and default values
            ' held as strings.
            dgridElements.Rows.Add()
            With dgridElements.Rows(dgridElements.Rows.Count - 1)
                .Cells("Symbol").Value = PSE_ZtoSymbol(frmPSE.SelectedZ)
                .Cells("Element").Value = PSE_ZtoName(frmPSE.SelectedZ)
                .Cells("Z").Value = CStr(frmPSE.SelectedZ)
                .Cells("Mass").Value = Elements(frmPSE.SelectedZ).MassAverage
                .Cells("Fraction").Value = "1"
                .Cells("Displacement").Value = "20"
                .Cells("Lattice").Value = "2"
                .Cells("Surface").Value = "3"
                .Cells("Replacement").Value = "2"
            End With
        End If
    End Sub

    Private Sub cmdRemoveElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveElement.Click
        ' Rows with no selected cell leave nothing to remove.
        If dgridElements.SelectedCells.Count > 0 Then
            ' Only the row of the first selected cell is removed, even if cells in several rows
            ' are selected.
            Dim RemoveIndex As Integer = dgridElements.SelectedCells(0).RowIndex
            dgridElements.Rows.Remove(dgridElements.Rows(RemoveIndex))
        End If
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub lblColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblColor.Click
        ' The dialog starts on the current colour, so cancelling keeps it.
        colSelect.Color = lblColor.BackColor
        If colSelect.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblColor.BackColor = colSelect.Color
        End If
    End Sub
End Class
