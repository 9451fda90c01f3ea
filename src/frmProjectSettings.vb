''' <summary>
''' Edits project settings. On load it fills the controls from the shared Project through
''' modProject, and OK copies them back and refreshes the project name. The move-files button
''' relocates the referenced files and then reloads the dialog. Every path ends by hiding the form
''' rather than closing it.
''' </summary>
Public Class frmProjectSettings


    Private Sub TableLayoutPanel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TableLayoutPanel1.Paint

    End Sub


    Private Sub cmdMoveFileToProjDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveFileToProjDir.Click
        If MsgBox("iraUI will try to move the target structure file, the composition file and the material file to the project directory and then save the project." & vbCrLf & "This will reset this dialog." & vbCrLf & "Do you want to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            MoveAllFilesToProjectDir()
            ' The move changes file paths in Project, so the controls are refilled from it.
            LoadProjectSettingToDialog(Project)
        End If
    End Sub

    Private Sub frmProjectSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modProject.LoadProjectSettingToDialog(Project)
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Hides without copying the controls back, so edits are not applied to Project.
        Hide()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Settings are copied first so the name update works from the edited values.
        modProject.CopyProjectSettingFromDialog(modProject.Project)
        Application.DoEvents()
        modProject.UpdateProjectName()
        Application.DoEvents()
        Me.Hide()
    End Sub

    Private Sub cmdBrowseOutputDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseOutputDir.Click
        Dim dlg As New FolderBrowserDialog
        Dim s As String
        s = txtOutputBaseName.Text

        With dlg
            .ShowNewFolderButton = True
            .Description = "Select a folder where simulation results should be stored:"

            If Len(s) > 0 Then
                ' An existing base name opens the browser at its folder; otherwise it opens at the
                ' project's home directory.
                .SelectedPath = CStr(GetDirectoryFromFileName(s))
            Else
                .SelectedPath = Project.HomeDir
            End If
        End With
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            s = dlg.SelectedPath

            ' The text becomes a base name, not a folder: the chosen path plus the simplified
            ' project name.
            txtOutputBaseName.Text = s & "\" & SimplifyName(modProject.Project.Name)
        Else
            ' The dialog is disposed on both the cancel and OK paths.
            dlg.Dispose()
            Exit Sub
        End If
        dlg.Dispose()

    End Sub

End Class
