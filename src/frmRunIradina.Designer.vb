<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRunIradina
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
        Me.cmdRunSimulation = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdMoveFileToProjDir = New System.Windows.Forms.Button()
        Me.chkNoExistingEnergies = New System.Windows.Forms.CheckBox()
        Me.chkPauseFinish = New System.Windows.Forms.CheckBox()
        Me.txtCommandLine = New System.Windows.Forms.TextBox()
        Me.chkManualCMDLine = New System.Windows.Forms.CheckBox()
        Me.chkRunningStatus = New System.Windows.Forms.CheckBox()
        Me.chkWaitToFinish = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdRunSimulation
        '
        Me.cmdRunSimulation.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRunSimulation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRunSimulation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRunSimulation.Location = New System.Drawing.Point(23, 12)
        Me.cmdRunSimulation.Name = "cmdRunSimulation"
        Me.cmdRunSimulation.Size = New System.Drawing.Size(245, 30)
        Me.cmdRunSimulation.TabIndex = 0
        Me.cmdRunSimulation.Text = "Save project and run simulation"
        Me.cmdRunSimulation.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdRunSimulation.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdMoveFileToProjDir)
        Me.GroupBox1.Controls.Add(Me.chkNoExistingEnergies)
        Me.GroupBox1.Controls.Add(Me.chkPauseFinish)
        Me.GroupBox1.Controls.Add(Me.txtCommandLine)
        Me.GroupBox1.Controls.Add(Me.chkManualCMDLine)
        Me.GroupBox1.Controls.Add(Me.chkRunningStatus)
        Me.GroupBox1.Controls.Add(Me.chkWaitToFinish)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(290, 90)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Simulation options"
        '
        'cmdMoveFileToProjDir
        '
        Me.cmdMoveFileToProjDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMoveFileToProjDir.Location = New System.Drawing.Point(6, 134)
        Me.cmdMoveFileToProjDir.Name = "cmdMoveFileToProjDir"
        Me.cmdMoveFileToProjDir.Size = New System.Drawing.Size(273, 23)
        Me.cmdMoveFileToProjDir.TabIndex = 6
        Me.cmdMoveFileToProjDir.Text = "Move target, structure and material files to project dir"
        Me.cmdMoveFileToProjDir.UseVisualStyleBackColor = True
        Me.cmdMoveFileToProjDir.Visible = False
        '
        'chkNoExistingEnergies
        '
        Me.chkNoExistingEnergies.AutoSize = True
        Me.chkNoExistingEnergies.Location = New System.Drawing.Point(6, 69)
        Me.chkNoExistingEnergies.Name = "chkNoExistingEnergies"
        Me.chkNoExistingEnergies.Size = New System.Drawing.Size(174, 17)
        Me.chkNoExistingEnergies.TabIndex = 5
        Me.chkNoExistingEnergies.Text = "Skip energies already simulated"
        Me.chkNoExistingEnergies.UseVisualStyleBackColor = True
        '
        'chkPauseFinish
        '
        Me.chkPauseFinish.AutoSize = True
        Me.chkPauseFinish.Location = New System.Drawing.Point(6, 52)
        Me.chkPauseFinish.Name = "chkPauseFinish"
        Me.chkPauseFinish.Size = New System.Drawing.Size(189, 17)
        Me.chkPauseFinish.TabIndex = 4
        Me.chkPauseFinish.Text = "Do not close terminal automatically"
        Me.chkPauseFinish.UseVisualStyleBackColor = True
        '
        'txtCommandLine
        '
        Me.txtCommandLine.Enabled = False
        Me.txtCommandLine.Font = New System.Drawing.Font("Lucida Console", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCommandLine.Location = New System.Drawing.Point(6, 109)
        Me.txtCommandLine.Name = "txtCommandLine"
        Me.txtCommandLine.Size = New System.Drawing.Size(273, 18)
        Me.txtCommandLine.TabIndex = 3
        Me.txtCommandLine.Text = "./ia"
        Me.txtCommandLine.Visible = False
        '
        'chkManualCMDLine
        '
        Me.chkManualCMDLine.AutoSize = True
        Me.chkManualCMDLine.Enabled = False
        Me.chkManualCMDLine.Location = New System.Drawing.Point(6, 86)
        Me.chkManualCMDLine.Name = "chkManualCMDLine"
        Me.chkManualCMDLine.Size = New System.Drawing.Size(159, 17)
        Me.chkManualCMDLine.TabIndex = 2
        Me.chkManualCMDLine.Text = "Edit command line manually:"
        Me.chkManualCMDLine.UseVisualStyleBackColor = True
        Me.chkManualCMDLine.Visible = False
        '
        'chkRunningStatus
        '
        Me.chkRunningStatus.AutoSize = True
        Me.chkRunningStatus.Enabled = False
        Me.chkRunningStatus.Location = New System.Drawing.Point(6, 35)
        Me.chkRunningStatus.Name = "chkRunningStatus"
        Me.chkRunningStatus.Size = New System.Drawing.Size(159, 17)
        Me.chkRunningStatus.TabIndex = 1
        Me.chkRunningStatus.Text = "Monitor iradina running state"
        Me.chkRunningStatus.UseVisualStyleBackColor = True
        '
        'chkWaitToFinish
        '
        Me.chkWaitToFinish.AutoSize = True
        Me.chkWaitToFinish.Location = New System.Drawing.Point(6, 18)
        Me.chkWaitToFinish.Name = "chkWaitToFinish"
        Me.chkWaitToFinish.Size = New System.Drawing.Size(190, 17)
        Me.chkWaitToFinish.TabIndex = 0
        Me.chkWaitToFinish.Text = "Do not show progress of simulation"
        Me.chkWaitToFinish.UseVisualStyleBackColor = True
        '
        'frmRunIradina
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(298, 145)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdRunSimulation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmRunIradina"
        Me.ShowInTaskbar = False
        Me.Text = "Run simulation"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdRunSimulation As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRunningStatus As System.Windows.Forms.CheckBox
    Friend WithEvents chkWaitToFinish As System.Windows.Forms.CheckBox
    Friend WithEvents txtCommandLine As System.Windows.Forms.TextBox
    Friend WithEvents chkManualCMDLine As System.Windows.Forms.CheckBox
    Friend WithEvents chkPauseFinish As System.Windows.Forms.CheckBox
    Friend WithEvents chkNoExistingEnergies As System.Windows.Forms.CheckBox
    Friend WithEvents cmdMoveFileToProjDir As System.Windows.Forms.Button
End Class
