''' <summary>
''' Lets the settings dialog change colours by clicking their labels, and pick the simulator's
''' working folder through a folder chooser.
''' </summary>
Public Class frmSettings

    ''' <summary>
    ''' Each colour label shows its setting as BackColor; a click picks a new colour.
    ''' </summary>
    Private Sub ColorLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLowerColor.Click, lblUpperColor.Click, lblPathBackColor.Click
        Dim colSelect As New ColorDialog
        ' sender is used late-bound as the clicked label; its BackColor both holds the setting and
        ' starts the chooser.
        colSelect.Color = sender.BackColor
        If colSelect.ShowDialog = Windows.Forms.DialogResult.OK Then
            sender.BackColor = colSelect.Color
        End If
    End Sub

    Private Sub cmdBrowseWorkingDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseWorkingDirectory.Click
        Dim Path As String = ""
        ' The text box changes only when the chooser returns OK.
        If GetMeADirectoryFromUser(txtWorkingDirectory.Text, "Select the folder that holds iradina.exe:", Path) = Windows.Forms.DialogResult.OK Then
            txtWorkingDirectory.Text = Path
        End If
    End Sub
End Class
