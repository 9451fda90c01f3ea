''' <summary>
''' Shows a startup choice between starting new, opening a file, or reopening the last file. Each
''' button stores its choice in WelcomeResult, sets an OK result and closes the dialog. Cancel ends
''' the program instead. On load, the form borrows toolbar images from frmMain and shows the saved
''' last file name.
''' </summary>
Public Class frmWelcome
    ''' <summary>
    ''' The caller reads this after an OK result: 0 means start new, 1 means open, and 2 means
    ''' reopen the last file.
    ''' </summary>
    Public WelcomeResult As Integer

    ''' <summary>
    ''' End stops the whole application at once, so no result goes back to the caller.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        End
    End Sub

    Private Sub cmdLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLast.Click
        DialogResult = Windows.Forms.DialogResult.OK
        WelcomeResult = 2
        Me.Close()
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click
        DialogResult = Windows.Forms.DialogResult.OK
        WelcomeResult = 1
        Me.Close()
    End Sub

    Private Sub cmdStartNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartNew.Click
        DialogResult = Windows.Forms.DialogResult.OK
        WelcomeResult = 0
        Me.Close()
    End Sub

    Private Sub frmWelcome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        cmdOpen.Image = frmMain.OpenToolStripButton.Image
        cmdStartNew.Image = frmMain.NewToolStripButton.Image
        cmdLast.Image = frmMain.OpenToolStripButton.Image

        lblGUI_Version.Text = "iraUI version " & GUI_Version

        Dim LastFileName As String

        ' The empty default marks that no last file was saved, so the reopen button is disabled
        ' instead of showing a blank name.
        LastFileName = GetSetting("iraUI", "project", "lastfilename", "")
        If Len(LastFileName) > 0 Then
            lblLastName.Text = LastFileName
        Else
            cmdLast.Enabled = False
        End If

    End Sub
End Class
