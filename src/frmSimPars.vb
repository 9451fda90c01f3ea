''' <summary>
''' Holds the simulation parameter controls: FillValues puts in the defaults, closing only hides the
''' form so its values stay, and edits to the dynamic algorithm choice and its parameter grid are
''' forwarded to class_dynamic once that has been initialized.
''' </summary>
Public Class frmSimPars

    Private Sub frmSimPars_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding instead keeps the form instance and every entered value
        ' alive, so it can be shown again unchanged.
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Sets the defaults of a new program start; every combo gets a selection, so no "-1" reaches
    ''' the config.
    ''' </summary>
    Public Sub FillValues()
        txtMaxNoIons.Text = "1000"
        cmbSimulationType.SelectedIndex = 0
        cmbStraggling.SelectedIndex = 0
        cmbFlightLengthModel.SelectedIndex = 0
        txtConstantFlightLength.Text = "0.3"
        cmbScatteringCalculation.SelectedIndex = 0
        cmbTransportType.SelectedIndex = 0
        txtMinEnergy.Text = "5"
        txtMultipleCollisions.Text = "1"
        txtStorageInterval.Text = "1000"
        txtDisplayInterval.Text = "100"
        txtStopPathLimit.Text = "100"
        txtStopRecoilLimit.Text = "100"
        txtSeed1.Text = "1"
        txtSeed2.Text = "2"
        chkStoreEnergyDeposit.Checked = False
        chkUseDynamic.Checked = False
    End Sub

    Private Sub cmbSelectDynamicAlgorithm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSelectDynamicAlgorithm.SelectedIndexChanged
        If class_dynamic.DynamicHasBeenInitialized Then class_dynamic.SelectDynamicAlgorithm(cmbSelectDynamicAlgorithm.SelectedIndex)
    End Sub

    Private Sub dGridDynamicParameters_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridDynamicParameters.CellValueChanged
        ' Each cell edit passes the whole grid to the currently selected algorithm, not just the
        ' changed cell.
        If class_dynamic.DynamicHasBeenInitialized Then class_dynamic.ListOfDynamicAlgorithms(class_dynamic.SelectedAlgorithm).AcceptDataGridParameters(dGridDynamicParameters)
    End Sub
End Class
