''' <summary>
''' Debug console: pressing Enter in txtCmd passes its whole text to HandleCommandLine, and cmdClear
''' empties txtDebugField.
''' </summary>
Public Class frmDebug

    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        txtDebugField.Text = ""
    End Sub

    Private Sub txtCmd_KeyUp(sender As Object, e As KeyEventArgs) Handles txtCmd.KeyUp
        ' Other keys do nothing, and txtCmd keeps its text after Enter.
        If (e.KeyCode = Keys.Enter) Then
            HandleCommandLine(txtCmd.Text)
        End If
    End Sub

    Private Sub txtCmd_TextChanged(sender As Object, e As EventArgs) Handles txtCmd.TextChanged

    End Sub
End Class
