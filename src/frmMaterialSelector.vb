Public Class frmMaterialSelector
    ''' <summary>
    ''' Row index; set it before showing to preselect, read it back after OK.
    ''' </summary>
    Public SelectedMaterial As Integer

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        'take the currently selected material in the box as SELECTED MATERIAL 
        'against which the face will be assigned
        If dGridMaterials.SelectedCells.Count > 0 Then SelectedMaterial = dGridMaterials.SelectedCells(0).RowIndex
        Me.Close()
    End Sub

    Private Sub frmMaterialSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'starting the dialog fill other material information 
        FillColorMaterialBox(dGridMaterials)
        ' An index beyond the filled rows leaves the grid's default selection in place.
        If SelectedMaterial < dGridMaterials.Rows.Count Then dGridMaterials.Rows(SelectedMaterial).Cells(1).Selected = True
    End Sub

    Private Sub dGridMaterials_KeyDown(sender As Object, e As KeyEventArgs) Handles dGridMaterials.KeyDown
        ' Enter confirms the highlighted material before the grid moves on to the next row.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            cmdOK.PerformClick()
        End If
    End Sub
End Class
