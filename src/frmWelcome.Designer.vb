<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWelcome
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdStartNew = New System.Windows.Forms.Button()
        Me.cmdOpen = New System.Windows.Forms.Button()
        Me.cmdLast = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblLastName = New System.Windows.Forms.Label()
        Me.lblGUI_Version = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdStartNew
        '
        Me.cmdStartNew.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdStartNew.Location = New System.Drawing.Point(12, 12)
        Me.cmdStartNew.Name = "cmdStartNew"
        Me.cmdStartNew.Size = New System.Drawing.Size(191, 31)
        Me.cmdStartNew.TabIndex = 0
        Me.cmdStartNew.Text = "Start &new project"
        Me.cmdStartNew.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStartNew.UseVisualStyleBackColor = True
        '
        'cmdOpen
        '
        Me.cmdOpen.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOpen.Location = New System.Drawing.Point(12, 49)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(191, 31)
        Me.cmdOpen.TabIndex = 1
        Me.cmdOpen.Text = "Open e&xisting project"
        Me.cmdOpen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOpen.UseVisualStyleBackColor = True
        '
        'cmdLast
        '
        Me.cmdLast.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdLast.Location = New System.Drawing.Point(12, 86)
        Me.cmdLast.Name = "cmdLast"
        Me.cmdLast.Size = New System.Drawing.Size(191, 31)
        Me.cmdLast.TabIndex = 2
        Me.cmdLast.Text = "Open &last project:"
        Me.cmdLast.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdLast.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(12, 181)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(191, 31)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Exit"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblLastName
        '
        Me.lblLastName.Location = New System.Drawing.Point(9, 120)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(194, 53)
        Me.lblLastName.TabIndex = 4
        '
        'lblGUI_Version
        '
        Me.lblGUI_Version.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGUI_Version.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGUI_Version.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblGUI_Version.Location = New System.Drawing.Point(12, 217)
        Me.lblGUI_Version.Name = "lblGUI_Version"
        Me.lblGUI_Version.Size = New System.Drawing.Size(191, 18)
        Me.lblGUI_Version.TabIndex = 5
        Me.lblGUI_Version.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmWelcome
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(215, 244)
        Me.Controls.Add(Me.lblGUI_Version)
        Me.Controls.Add(Me.lblLastName)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdLast)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.cmdStartNew)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmWelcome"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "iraUI"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdStartNew As System.Windows.Forms.Button
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents cmdLast As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblLastName As System.Windows.Forms.Label
    Friend WithEvents lblGUI_Version As System.Windows.Forms.Label
End Class
