<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIradinaStatus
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
        Me.components = New System.ComponentModel.Container()
        Me.stateTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdStopIradina = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdIradinaShow = New System.Windows.Forms.Button()
        Me.txtIraOutput = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dGridProcInformation = New System.Windows.Forms.DataGridView()
        Me.colProperty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdSetPriority = New System.Windows.Forms.Button()
        Me.PictureBoxDrink = New System.Windows.Forms.PictureBox()
        Me.chkMonitorOutput = New System.Windows.Forms.CheckBox()
        Me.chkAutoScroll = New System.Windows.Forms.CheckBox()
        Me.ContextMenuStripPriority = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboveNormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BelowNormalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TimerProcID = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dGridProcInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxDrink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripPriority.SuspendLayout()
        Me.SuspendLayout()
        '
        'stateTimer
        '
        Me.stateTimer.Interval = 1000
        '
        'ProgressBar
        '
        Me.ProgressBar.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.SetColumnSpan(Me.ProgressBar, 3)
        Me.ProgressBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar.Location = New System.Drawing.Point(3, 24)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(558, 17)
        Me.ProgressBar.TabIndex = 7
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblStatus, 2)
        Me.lblStatus.Location = New System.Drawing.Point(190, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(58, 13)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.Text = "Starting up"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Status:"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdCancel.Location = New System.Drawing.Point(378, 369)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(183, 24)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Close this window"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdStopIradina
        '
        Me.cmdStopIradina.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStopIradina.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdStopIradina.Location = New System.Drawing.Point(378, 309)
        Me.cmdStopIradina.Name = "cmdStopIradina"
        Me.cmdStopIradina.Size = New System.Drawing.Size(183, 24)
        Me.cmdStopIradina.TabIndex = 9
        Me.cmdStopIradina.Text = "Stop iradina (kill process)"
        Me.cmdStopIradina.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.ProgressBar1, 3)
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 68)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(558, 17)
        Me.ProgressBar1.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Overall progress:"
        '
        'cmdIradinaShow
        '
        Me.cmdIradinaShow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdIradinaShow.Location = New System.Drawing.Point(378, 339)
        Me.cmdIradinaShow.Name = "cmdIradinaShow"
        Me.cmdIradinaShow.Size = New System.Drawing.Size(183, 24)
        Me.cmdIradinaShow.TabIndex = 13
        Me.cmdIradinaShow.Text = "Show iradina terminal"
        Me.cmdIradinaShow.UseVisualStyleBackColor = True
        '
        'txtIraOutput
        '
        Me.txtIraOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtIraOutput.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIraOutput.Location = New System.Drawing.Point(0, 0)
        Me.txtIraOutput.Multiline = True
        Me.txtIraOutput.Name = "txtIraOutput"
        Me.txtIraOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtIraOutput.Size = New System.Drawing.Size(341, 207)
        Me.txtIraOutput.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.txtIraOutput, "Hint:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Double click to change font" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Middle-Click to change" & _
                " background color")
        Me.txtIraOutput.WordWrap = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStatus, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ProgressBar, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ProgressBar1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdCancel, 2, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdIradinaShow, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdStopIradina, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainer1, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSetPriority, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBoxDrink, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.chkMonitorOutput, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.chkAutoScroll, 1, 7)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(564, 396)
        Me.TableLayoutPanel1.TabIndex = 16
        '
        'SplitContainer1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.SplitContainer1, 3)
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 96)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtIraOutput)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dGridProcInformation)
        Me.SplitContainer1.Size = New System.Drawing.Size(558, 207)
        Me.SplitContainer1.SplitterDistance = 341
        Me.SplitContainer1.TabIndex = 18
        '
        'dGridProcInformation
        '
        Me.dGridProcInformation.AllowUserToAddRows = False
        Me.dGridProcInformation.AllowUserToDeleteRows = False
        Me.dGridProcInformation.AllowUserToOrderColumns = True
        Me.dGridProcInformation.AllowUserToResizeColumns = False
        Me.dGridProcInformation.AllowUserToResizeRows = False
        Me.dGridProcInformation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dGridProcInformation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dGridProcInformation.ColumnHeadersVisible = False
        Me.dGridProcInformation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colProperty, Me.colValue})
        Me.dGridProcInformation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dGridProcInformation.Location = New System.Drawing.Point(0, 0)
        Me.dGridProcInformation.Name = "dGridProcInformation"
        Me.dGridProcInformation.ReadOnly = True
        Me.dGridProcInformation.RowHeadersVisible = False
        Me.dGridProcInformation.Size = New System.Drawing.Size(213, 207)
        Me.dGridProcInformation.TabIndex = 0
        '
        'colProperty
        '
        Me.colProperty.HeaderText = "Property"
        Me.colProperty.Name = "colProperty"
        Me.colProperty.ReadOnly = True
        Me.colProperty.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colProperty.Width = 5
        '
        'colValue
        '
        Me.colValue.HeaderText = "Value"
        Me.colValue.Name = "colValue"
        Me.colValue.ReadOnly = True
        Me.colValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colValue.Width = 5
        '
        'cmdSetPriority
        '
        Me.cmdSetPriority.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdSetPriority.Location = New System.Drawing.Point(190, 369)
        Me.cmdSetPriority.Name = "cmdSetPriority"
        Me.cmdSetPriority.Size = New System.Drawing.Size(182, 24)
        Me.cmdSetPriority.TabIndex = 20
        Me.cmdSetPriority.Text = "Set priority (use with care!)"
        Me.cmdSetPriority.UseVisualStyleBackColor = True
        '
        'PictureBoxDrink
        '
        Me.PictureBoxDrink.InitialImage = My.Resources.Resources.Kaffeetasse
        Me.PictureBoxDrink.Location = New System.Drawing.Point(3, 309)
        Me.PictureBoxDrink.Name = "PictureBoxDrink"
        Me.TableLayoutPanel1.SetRowSpan(Me.PictureBoxDrink, 3)
        Me.PictureBoxDrink.Size = New System.Drawing.Size(63, 82)
        Me.PictureBoxDrink.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxDrink.TabIndex = 12
        Me.PictureBoxDrink.TabStop = False
        '
        'chkMonitorOutput
        '
        Me.chkMonitorOutput.AutoSize = True
        Me.chkMonitorOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkMonitorOutput.Location = New System.Drawing.Point(190, 309)
        Me.chkMonitorOutput.Name = "chkMonitorOutput"
        Me.chkMonitorOutput.Size = New System.Drawing.Size(182, 24)
        Me.chkMonitorOutput.TabIndex = 21
        Me.chkMonitorOutput.Text = "Monitor output from iradina"
        Me.chkMonitorOutput.UseVisualStyleBackColor = True
        '
        'chkAutoScroll
        '
        Me.chkAutoScroll.AutoSize = True
        Me.chkAutoScroll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkAutoScroll.Location = New System.Drawing.Point(190, 339)
        Me.chkAutoScroll.Name = "chkAutoScroll"
        Me.chkAutoScroll.Size = New System.Drawing.Size(182, 24)
        Me.chkAutoScroll.TabIndex = 19
        Me.chkAutoScroll.Text = "Autoscroll output"
        Me.chkAutoScroll.UseVisualStyleBackColor = True
        '
        'ContextMenuStripPriority
        '
        Me.ContextMenuStripPriority.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NormalToolStripMenuItem, Me.ToolStripSeparator1, Me.AboveNormalToolStripMenuItem, Me.BelowNormalToolStripMenuItem, Me.LowToolStripMenuItem})
        Me.ContextMenuStripPriority.Name = "ContextMenuStripPriority"
        Me.ContextMenuStripPriority.Size = New System.Drawing.Size(143, 98)
        '
        'NormalToolStripMenuItem
        '
        Me.NormalToolStripMenuItem.Name = "NormalToolStripMenuItem"
        Me.NormalToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.NormalToolStripMenuItem.Text = "&Normal"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(139, 6)
        '
        'AboveNormalToolStripMenuItem
        '
        Me.AboveNormalToolStripMenuItem.Name = "AboveNormalToolStripMenuItem"
        Me.AboveNormalToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.AboveNormalToolStripMenuItem.Text = "&Above normal"
        '
        'BelowNormalToolStripMenuItem
        '
        Me.BelowNormalToolStripMenuItem.Name = "BelowNormalToolStripMenuItem"
        Me.BelowNormalToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.BelowNormalToolStripMenuItem.Text = "&Below normal"
        '
        'LowToolStripMenuItem
        '
        Me.LowToolStripMenuItem.Name = "LowToolStripMenuItem"
        Me.LowToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.LowToolStripMenuItem.Text = "&Low"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 300
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 300
        Me.ToolTip1.ReshowDelay = 60
        Me.ToolTip1.UseAnimation = False
        Me.ToolTip1.UseFading = False
        '
        'TimerProcID
        '
        Me.TimerProcID.Interval = 2000
        '
        'frmIradinaStatus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(564, 396)
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 250)
        Me.Name = "frmIradinaStatus"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Simulation is running"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dGridProcInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxDrink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripPriority.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents stateTimer As System.Windows.Forms.Timer
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdStopIradina As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBoxDrink As System.Windows.Forms.PictureBox
    Friend WithEvents cmdIradinaShow As System.Windows.Forms.Button
    Friend WithEvents txtIraOutput As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dGridProcInformation As System.Windows.Forms.DataGridView
    Friend WithEvents colProperty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkAutoScroll As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSetPriority As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStripPriority As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboveNormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BelowNormalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkMonitorOutput As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TimerProcID As Timer
End Class
