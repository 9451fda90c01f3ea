''' <summary>
''' Lets the user pick a chemical element by name, symbol or proton number, or by clicking a cell of
''' dGridPSE, and keeps all of these showing the same element. Every combo selection change goes to
''' SetProtonNumber, which turns a list index into Z (index plus one), stores it in SelectedZ and
''' syncs the three combos and the grid cell. Enter or a grid double-click accepts through
''' cmdOK_Click, which closes with DialogResult OK; Cancel only hides the form.
''' </summary>
Public Class frmPSE

    ''' <summary>
    ''' Holds the last Z that passed ValidZ; a rejected value leaves it unchanged.
    ''' </summary>
    Public SelectedZ As Integer
    ''' <summary>
    ''' Reset on load, OK and Cancel, so cmbName_KeyUp ignores the first key release after each
    ''' reset, even Enter.
    ''' </summary>
    Public txtHasChanged As Boolean
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        txtHasChanged = False
        Me.Hide()
    End Sub

    Private Sub cmbName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbName.KeyUp


        ' We donot look for the first key stroke, this does not work
        If txtHasChanged = False Then txtHasChanged = True : Exit Sub

        ' Enter accepts only if the first item matching the typed text is already selected;
        ' otherwise it selects that match (FindString gives -1 when none matches), and a second
        ' Enter accepts.
        If e.KeyCode = Keys.Enter Then
            If cmbName.SelectedIndex = cmbName.FindString(cmbName.Text) Then
                Call cmdOK_Click(sender, e)
                Exit Sub
            Else
                cmbName.SelectedIndex = cmbName.FindString(cmbName.Text)
            End If
        End If
    End Sub

    Private Sub cmbName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbName.SelectedIndexChanged
        ' All three combos must list elements in proton order, e.g. index 5 gives Z 6.
        Call SetProtonNumber(cmbName.SelectedIndex + 1)
    End Sub

    Private Sub cmbSymbol_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbSymbol.KeyUp
        If e.KeyCode = Keys.Enter Then
            If cmbSymbol.SelectedIndex = cmbSymbol.FindString(cmbSymbol.Text) Then
                Call cmdOK_Click(sender, e)
            Else
                cmbSymbol.SelectedIndex = cmbSymbol.FindString(cmbSymbol.Text)
            End If
        End If

    End Sub
    Private Sub cmbSymbol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSymbol.SelectedIndexChanged
        Call SetProtonNumber(cmbSymbol.SelectedIndex + 1)
    End Sub

    Private Sub cmbProtons_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbProtons.KeyUp
        ' Same Enter handling as cmbSymbol_KeyUp, with no first-keystroke skip.
        If e.KeyCode = Keys.Enter Then
            If cmbProtons.SelectedIndex = cmbProtons.FindString(cmbProtons.Text) Then
                Call cmdOK_Click(sender, e)
            Else
                cmbProtons.SelectedIndex = cmbProtons.FindString(cmbProtons.Text)
            End If
        End If
    End Sub
    Private Sub cmbProtons_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProtons.SelectedIndexChanged
        Call SetProtonNumber(cmbProtons.SelectedIndex + 1)
    End Sub
    ''' <summary>
    ''' Setting each combo re-raises its SelectedIndexChanged with the same Z; the nesting stops
    ''' because an index set to its current value raises no event.
    ''' </summary>
    Sub SetProtonNumber(ByVal Z As Integer)
        ' A failing step, such as an out-of-range grid cell, is skipped and the rest still run.
        On Error Resume Next
        If ValidZ(Z) = False Then Exit Sub

        SelectedZ = Z
        cmbName.SelectedIndex = Z - 1
        cmbSymbol.SelectedIndex = Z - 1
        cmbProtons.SelectedIndex = Z - 1

        ' Position.Y picks the row and Position.X the column.
        dGridPSE.Rows(Elements(Z).Position.Y).Cells(Elements(Z).Position.X).Selected = True

    End Sub

    Private Sub frmPSE_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtHasChanged = False
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        txtHasChanged = False

        ' Set before Close so a ShowDialog caller receives OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub dGridPSE_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridPSE.CellClick
        ' The symbol combo picks the item matching this text, which then syncs the other choices
        ' through SetProtonNumber.
        cmbSymbol.Text = dGridPSE.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
    End Sub

    Private Sub dGridPSE_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridPSE.CellContentClick

    End Sub

    Private Sub dGridPSE_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dGridPSE.CellDoubleClick
        cmbSymbol.Text = dGridPSE.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        ' Selects the clicked symbol and accepts at once.
        Call cmdOK_Click(Me, e)
    End Sub
End Class
