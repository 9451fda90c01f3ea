''' <summary>
''' Keeps the ion beam settings for the simulation: the ion species, chosen from the periodic table
''' dialog or typed as Z, the beam direction as angles or as direction cosines, the entry position,
''' the spatial distribution and the energy mode. The direction methods index the three rows that
''' FillValues creates in the cosine grid. Angles and cosines are converted both ways, and each
''' conversion ends in UpdateAllSettings. Normalizing also writes ion_vx, ion_vy and ion_vz to the
''' project config file and rebuilds the ion beam object. Closing only hides the form, so the form
''' and its entries persist for the next time it is shown.
''' </summary>
Public Class frmIonBeam

    Private Sub cmdSelectIon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectIon.Click
        ' Val reads the leading number of the text and gives 0 when there is none, so the dialog
        ' opens preset to the Z currently typed.
        frmPSE.SetProtonNumber(Val(txtIonZ.Text))

        ' The Z, mass and name fields change only on OK; cancelling the dialog leaves all three as
        ' they were.
        If frmPSE.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim Z As Integer
            Z = frmPSE.SelectedZ
            txtIonZ.Text = Z
            txtIonM.Text = Elements(Z).MassMostAbundant
            lblElementName.Text = Elements(Z).Name
        End If

    End Sub

    Private Sub txtIonZ_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIonZ.KeyUp
        ' Z is applied only when the user confirms it with Enter.
        If e.KeyCode = Keys.Enter Then
            Dim Z As Integer
            Z = Val(txtIonZ.Text)

            ' Text that is not a number becomes 0 through Val, so ValidZ decides; for an invalid Z
            ' the typed text stays, but the name and mass are not updated.
            If ValidZ(Z) Then
                lblElementName.Text = PSE_ZtoName(Z)
                txtIonM.Text = Elements(Z).MassMostAbundant
            End If
        End If

    End Sub

    Private Sub txtIonZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIonZ.TextChanged

    End Sub

    Private Sub frmIonBeam_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding keeps this instance and its control values for the next
        ' time it is shown.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmIonBeam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Public Sub FillValues()
        ' Clearing first keeps repeated calls from stacking rows. Column 0 holds read-only axis
        ' labels and column 1 holds editable values as strings, with a default direction of (1, 0,
        ' 0) along x.
        With dgridCosines
            .Rows.Clear()
            .Rows.Add(3)
            .Rows(0).Cells(0).Value = "x"
            .Rows(1).Cells(0).Value = "y"
            .Rows(2).Cells(0).Value = "z"

            .Rows(0).Cells(0).ReadOnly = True
            .Rows(1).Cells(0).ReadOnly = True
            .Rows(2).Cells(0).ReadOnly = True

            .Rows(0).Cells(1).Value = "1.00"
            .Rows(1).Cells(1).Value = "0"
            .Rows(2).Cells(1).Value = "0"
        End With

        ' The entry position defaults to the origin, with a random spread of 1.
        With dgridEntry
            .Rows.Clear()
            .Rows.Add(4)
            .Rows(0).Cells(0).Value = "Entry x"
            .Rows(1).Cells(0).Value = "Entry y"
            .Rows(2).Cells(0).Value = "Entry z"
            .Rows(3).Cells(0).Value = "Random spread"

            .Rows(0).Cells(0).ReadOnly = True
            .Rows(1).Cells(0).ReadOnly = True
            .Rows(2).Cells(0).ReadOnly = True
            .Rows(3).Cells(0).ReadOnly = True

            .Rows(0).Cells(1).Value = "0"
            .Rows(1).Cells(1).Value = "0"
            .Rows(2).Cells(1).Value = "0"
            .Rows(3).Cells(1).Value = "1"
        End With

        With cmbIonDistribution
            ' Clearing first keeps repeated calls from duplicating the entries; the first one,
            ' random distribution, is the default.
            .Items.Clear()
            .Items.Add("Randomly distributed")
            .Items.Add("Enter at center of yz-plane")
            .Items.Add("Enter at defined position")
            .Items.Add("Defined position with random variation")
            .Items.Add("Bulk centered starting position")
            .SelectedIndex = 0
        End With

    End Sub

    Private Sub chkMultipleEnergies_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMultipleEnergies.CheckedChanged
        txtIonEnergy.Enabled = Not (chkMultipleEnergies.Checked)
        txtMultipleEnergies.Enabled = chkMultipleEnergies.Checked

        ' Manual command line entry is available only while a single energy is used.
        frmRunIradina.chkManualCMDLine.Enabled = Not (chkMultipleEnergies.Checked)

        If chkMultipleEnergies.Checked Then
            ' Manual mode is switched off before the rebuild, so UpdateCommandLine runs with it
            ' unchecked. Unchecking multiple energies re-enables the option but does not rebuild
            ' the line.
            frmRunIradina.chkManualCMDLine.Checked = False

            ' update command line
            frmRunIradina.UpdateCommandLine()
        End If

    End Sub

    Public Sub CalculateCosinesFromAngles()
        ' Any runtime error, such as a missing grid row, silently skips that statement and carries
        ' on.
        On Error Resume Next

        Dim i As Double
        Dim j As Double
        Dim k As Double
        ' The angles are read in degrees; Val turns empty or non-numeric text into 0.
        i = Math.Sin(cDeg2rad * Val(txtPolarAngle.Text)) * Math.Cos(cDeg2rad * Val(txtAzimutalAngle.Text))
        j = Math.Sin(cDeg2rad * Val(txtPolarAngle.Text)) * Math.Sin(cDeg2rad * Val(txtAzimutalAngle.Text))
        k = Math.Cos(cDeg2rad * Val(txtPolarAngle.Text))


        With dgridCosines
            ' The polar angle is measured from x, and the azimuth runs in the yz-plane from y
            ' toward z. For example, polar 30 and azimuth 0 give x 0.866025, y 0.500000 and z
            ' 0.000000.
            .Rows(0).Cells(1).Value = k.ToString("f6", Globalization.CultureInfo.InvariantCulture)
            .Rows(1).Cells(1).Value = i.ToString("f6", Globalization.CultureInfo.InvariantCulture)
            .Rows(2).Cells(1).Value = j.ToString("f6", Globalization.CultureInfo.InvariantCulture)
        End With

        UpdateAllSettings()
    End Sub

    ''' <summary>
    ''' Inverse of CalculateCosinesFromAngles: polar = acos(x) and azimuth = atan2(z, y), both in
    ''' degrees. Example: x 0.866025 gives a polar angle of 30.000000.
    ''' </summary>
    Public Sub CalculateAnglesFromCosines()
        On Error Resume Next

        Dim i As Double
        ' Acos returns NaN outside -1..1 rather than raising an error; cmdDirectionToAngles
        ' normalizes first, which keeps x within that range.
        i = 180.0# / Math.PI * Math.Acos(Val(dgridCosines.Rows(0).Cells(1).Value))
        txtPolarAngle.Text = i.ToString("f6", Globalization.CultureInfo.InvariantCulture)

        ' Atan2 gives -180..180 degrees; for example, y 0 and z 1 give 90.000000.
        i = 180.0# / Math.PI * Math.Atan2(Val(dgridCosines.Rows(2).Cells(1).Value), Val(dgridCosines.Rows(1).Cells(1).Value))
        txtAzimutalAngle.Text = i.ToString("f6", Globalization.CultureInfo.InvariantCulture)

        UpdateAllSettings()
    End Sub

    Private Sub dgridCosines_CellLeave(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridCosines.CellLeave

    End Sub

    Private Sub dgridCosines_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridCosines.CellValueChanged

    End Sub

    Private Sub txtAzimutalAngle_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAzimutalAngle.KeyUp

    End Sub

    Private Sub txtAzimutalAngle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAzimutalAngle.TextChanged

    End Sub

    Private Sub txtPolarAngle_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPolarAngle.KeyUp

    End Sub

    Private Sub txtPolarAngle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPolarAngle.TextChanged

    End Sub

    Private Sub cmdNormalize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNormalize.Click
        Dim i As Double
        Dim j As Double
        Dim k As Double
        Dim l As Double

        With dgridCosines
            j = Val(.Rows(0).Cells(1).Value)
            k = Val(.Rows(1).Cells(1).Value)
            l = Val(.Rows(2).Cells(1).Value)

            ' Example: (3, 0, 4) has length 5 and becomes 0.600000, 0.000000, 0.800000.
            i = Math.Sqrt(j ^ 2 + k ^ 2 + l ^ 2)
            ' A zero vector has no direction; the cells and the config are left as they are.
            If i = 0 Then Exit Sub

            j = j / i
            k = k / i
            l = l / i

            .Rows(0).Cells(1).Value = j.ToString("f6", Globalization.CultureInfo.InvariantCulture)
            .Rows(1).Cells(1).Value = k.ToString("f6", Globalization.CultureInfo.InvariantCulture)
            .Rows(2).Cells(1).Value = l.ToString("f6", Globalization.CultureInfo.InvariantCulture)

            ' direction change
            modIradina.SetConfigSetting("ion_vx", j.ToString(Globalization.CultureInfo.InvariantCulture), Project.ConfigFile)
            modIradina.SetConfigSetting("ion_vy", k.ToString(Globalization.CultureInfo.InvariantCulture), Project.ConfigFile)
            modIradina.SetConfigSetting("ion_vz", l.ToString(Globalization.CultureInfo.InvariantCulture), Project.ConfigFile)
        End With

        ' The beam object is rebuilt after the config holds the new direction.
        modTargetStructure.DefineIonBeamObject(IonBeamObject)

        UpdateAllSettings()
    End Sub

    Private Sub cmdDirectionToGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDirectionToGrid.Click
        CalculateCosinesFromAngles()
    End Sub

    Private Sub cmdDirectionToAngles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDirectionToAngles.Click
        ' For a zero vector the grid stays at zeros, so the angles come out as polar 90 (acos 0)
        ' and azimuth 0 (atan2 of 0, 0).
        cmdNormalize_Click(Me, e)
        CalculateAnglesFromCosines()
    End Sub
End Class
