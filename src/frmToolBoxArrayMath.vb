' A tool window that shows one grid row per project energy, each with an editable factor, and
' saves those factors to the project config as one "|"-separated string. It also passes user
' actions to class_ResultArray, which builds per-energy result arrays or combines two arrays with
' a chosen operation. UpdateEnergies fills the grid, CellEndEdit saves every edit, and
' CellValueChanged recalculates when auto-recalc is on. Closing the window only hides it, so the
' grid and selections survive reopening.
Option Explicit On
Option Strict Off

Public Class frmToolBoxArrayMath

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Const LABEL_ONLY_HEIGHT As Integer = 15
    Public Sub UpdateEnergies(Optional ByVal LoadFactors As Boolean = False)

        ' Any runtime error jumps to the empty Handle label and leaves the grid as far as it got.
        On Error GoTo Handle
        Dim tmp As Object
        Dim i, j, n, e As Integer
        Dim v As Double
        Dim eValues() As String

        With dGridEnergy
            For i = 0 To UBound(Project.Energies)
                ' add rows if necessary
                If i >= .Rows.Count Then
                    .Rows.Add()
                    .Rows(i).Height *= 0.85 ' hack
                    .Rows(i).Cells(1).Value = "1"
                End If
                .Rows(i).Cells(0).Value = "" & Project.Energies(i) & " keV"
            Next
            If .Rows.Count > Project.EnergiesCount Then
                n = .Rows.Count - 1
                ' Removes from the bottom up so the indices still to be visited stay valid. For
                ' example, 5 rows and 3 energies removes rows 4 and then 3.
                For i = n To Project.EnergiesCount Step -1
                    .Rows.Remove(.Rows(i))
                Next

            End If
            If LoadFactors = False Then
                Exit Sub
            End If
            tmp = GetConfigSetting("GUI_MultipleEnergyFactors", Project.ConfigFile)
            If Not (Len(tmp) > 0) Then
                Exit Sub
            End If
            n = Project.EnergiesCount
            ReDim eValues(n - 1)
            ' The limit n caps the result at n parts, and any extra "|" stays in the last part.
            ' Fewer stored factors than energies makes the next line exit without loading any
            ' factors.
            eValues = Split(tmp, "|", n)
            If eValues.Count <> n Then Exit Sub
            For i = 0 To n - 1
                If i < eValues.Count Then
                    v = Val(eValues(i))
                Else
                    v = 1
                End If
                If i < .Rows.Count Then
                    ' Invariant culture writes a "." decimal point, which Val reads back correctly
                    ' when the string is reloaded.
                    .Rows(i).Cells(1).Value = v.ToString(Globalization.CultureInfo.InvariantCulture)
                End If
            Next
        End With
        Exit Sub
Handle:

    End Sub


    Private Sub frmToolBoxArrayMath_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding the form keeps this instance alive for later Show calls.
        e.Cancel = True
        Me.Hide()

    End Sub

    Private Sub frmToolBoxArrayMath_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim n() As String
        Dim i As Integer

        n = class_ResultArray.GetListOfOperationsAsString()
        cmbOperation.Items.Clear()
        For i = 0 To n.Count - 1
            cmbOperation.Items.Add(n(i))
        Next
    End Sub


    Private Sub dGridEnergy_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridEnergy.CellContentClick

    End Sub


    Private Sub dGridEnergy_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridEnergy.CellEndEdit
        SetConfigSetting("GUI_MultipleEnergyFactors", CreateEnergyFactorString(dGridEnergy), Project.ConfigFile)
    End Sub

    Private Sub openEnergyAdder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles openEnergyAdder.Click
        ' Toggles the panel between auto-sized and collapsed; when collapsed, only the header
        ' label height stays visible.
        panEnergy.AutoSize = Not panEnergy.AutoSize
        If panEnergy.AutoSize = False Then
            panEnergy.Height = LABEL_ONLY_HEIGHT
        End If
    End Sub

    Private Sub openArrayMath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles openArrayMath.Click
        panArrayMath.AutoSize = Not panArrayMath.AutoSize
        If panArrayMath.AutoSize = False Then
            panArrayMath.Height = LABEL_ONLY_HEIGHT
        End If
    End Sub

    Private Sub cmdCreateNewArray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateNewArray.Click
        ' The flag passed is the inverse of the "always create new" checkbox.
        class_ResultArray.AddResultsForDifferentEnergies(Not chkCreateAlwaysNew.Checked)
    End Sub

    Private Sub dGridEnergy_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridEnergy.CellValueChanged
        If chkAutoRecalc.Checked Then
            class_ResultArray.AddResultsForDifferentEnergies(Not chkCreateAlwaysNew.Checked)
        End If
    End Sub

    Public Sub UpdateArrayLists()
        Dim list() As String
        Dim i As Integer
        ' Both combo boxes get the same filtered list, so a name sits at the same index in each.
        list = class_ResultArray.GetArrayList(class_ResultArray.DataTypes.DT_Normal)
        cmbArrayA.Items.Clear()
        cmbArrayB.Items.Clear()
        For i = 0 To list.Count - 1
            If IsNothing(list(i)) Then Continue For
            cmbArrayA.Items.Add(list(i))
            cmbArrayB.Items.Add(list(i))
        Next

    End Sub

    Private Sub cmdCalculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalculate.Click
        If cmbArrayA.Items.Count < 1 Then
            Exit Sub
        End If
        If cmbOperation.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' An unselected array defaults to the first item, so A and B can both be the same array.
        If cmbArrayA.SelectedIndex < 0 Then
            cmbArrayA.SelectedIndex = 0
        End If
        If cmbArrayB.SelectedIndex < 0 Then
            cmbArrayB.SelectedIndex = 0
        End If

        ' The operation is passed by its index, which matches the order loaded in Load. A
        ' non-numeric factor text gives 0 through Val.
        class_ResultArray.CreateNewCalculatedArray(cmbOperation.SelectedIndex, cmbArrayA.SelectedItem.ToString(), cmbArrayB.SelectedItem.ToString(), Val(txtFactor.Text))

    End Sub
End Class
