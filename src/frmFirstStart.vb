''' <summary>
''' On load, shows eula.txt in txtLicense; if the file cannot be read, it shows an error and ends
''' the whole application.
''' </summary>
Public Class frmFirstStart

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

    End Sub

    Private Sub frmFirstStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo ErroneousApproach
        Me.txtLicense.Text = My.Computer.FileSystem.ReadAllText("eula.txt")
        ' Puts the caret at the start with nothing selected.
        Me.txtLicense.Select(0, 0)
        Exit Sub
ErroneousApproach:
        MsgBox("Cannot load eula.txt.", MsgBoxStyle.Critical)
        End
    End Sub
End Class
