<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColorMapEditor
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.picColorMap = New System.Windows.Forms.PictureBox()
        Me.dGridValColors = New System.Windows.Forms.DataGridView()
        Me.DataValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Color = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdCreateScale = New System.Windows.Forms.Button()
        Me.cnMenuCreateColorScale = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CreateDefaultScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlackToWhiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedBlueWithWhiteZeroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RainbowJetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdUpdateMap = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.picColorMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dGridValColors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cnMenuCreateColorScale.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 59.19003!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 40.80997!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 149.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdOK, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdCancel, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.picColorMap, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dGridValColors, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdCreateScale, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdUpdateMap, 2, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 49.33334!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 17.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(443, 279)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.AutoSize = True
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmdOK.Location = New System.Drawing.Point(326, 250)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(114, 26)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.AutoSize = True
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmdCancel.Location = New System.Drawing.Point(177, 250)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(113, 26)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'picColorMap
        '
        Me.picColorMap.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.SetColumnSpan(Me.picColorMap, 3)
        Me.picColorMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picColorMap.Location = New System.Drawing.Point(3, 207)
        Me.picColorMap.Name = "picColorMap"
        Me.picColorMap.Size = New System.Drawing.Size(437, 37)
        Me.picColorMap.TabIndex = 2
        Me.picColorMap.TabStop = False
        Me.picColorMap.Visible = False
        '
        'dGridValColors
        '
        Me.dGridValColors.AllowUserToResizeRows = False
        Me.dGridValColors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dGridValColors.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataValue, Me.Color})
        Me.TableLayoutPanel1.SetColumnSpan(Me.dGridValColors, 2)
        Me.dGridValColors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dGridValColors.Location = New System.Drawing.Point(3, 3)
        Me.dGridValColors.Name = "dGridValColors"
        Me.TableLayoutPanel1.SetRowSpan(Me.dGridValColors, 2)
        Me.dGridValColors.Size = New System.Drawing.Size(287, 198)
        Me.dGridValColors.TabIndex = 3
        '
        'DataValue
        '
        Me.DataValue.HeaderText = "Data value"
        Me.DataValue.Name = "DataValue"
        '
        'Color
        '
        Me.Color.HeaderText = "Color"
        Me.Color.Name = "Color"
        '
        'cmdCreateScale
        '
        Me.cmdCreateScale.ContextMenuStrip = Me.cnMenuCreateColorScale
        Me.cmdCreateScale.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmdCreateScale.Location = New System.Drawing.Point(296, 3)
        Me.cmdCreateScale.Name = "cmdCreateScale"
        Me.cmdCreateScale.Size = New System.Drawing.Size(144, 48)
        Me.cmdCreateScale.TabIndex = 4
        Me.cmdCreateScale.Text = "Create default color scale..."
        Me.cmdCreateScale.UseVisualStyleBackColor = True
        '
        'cnMenuCreateColorScale
        '
        Me.cnMenuCreateColorScale.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateDefaultScaleToolStripMenuItem, Me.BlackToWhiteToolStripMenuItem, Me.RedBlueWithWhiteZeroToolStripMenuItem, Me.RainbowJetToolStripMenuItem, Me.CancelToolStripMenuItem})
        Me.cnMenuCreateColorScale.Name = "cnMenuCreateColorScale"
        Me.cnMenuCreateColorScale.Size = New System.Drawing.Size(205, 136)
        '
        'CreateDefaultScaleToolStripMenuItem
        '
        Me.CreateDefaultScaleToolStripMenuItem.Name = "CreateDefaultScaleToolStripMenuItem"
        Me.CreateDefaultScaleToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.CreateDefaultScaleToolStripMenuItem.Text = "Default scale"
        '
        'BlackToWhiteToolStripMenuItem
        '
        Me.BlackToWhiteToolStripMenuItem.Name = "BlackToWhiteToolStripMenuItem"
        Me.BlackToWhiteToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.BlackToWhiteToolStripMenuItem.Text = "Black to white"
        '
        'RedBlueWithWhiteZeroToolStripMenuItem
        '
        Me.RedBlueWithWhiteZeroToolStripMenuItem.Name = "RedBlueWithWhiteZeroToolStripMenuItem"
        Me.RedBlueWithWhiteZeroToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.RedBlueWithWhiteZeroToolStripMenuItem.Text = "Red/Blue with white zero"
        '
        'RainbowJetToolStripMenuItem
        '
        Me.RainbowJetToolStripMenuItem.Name = "RainbowJetToolStripMenuItem"
        Me.RainbowJetToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.RainbowJetToolStripMenuItem.Text = "Rainbow jet"
        '
        'CancelToolStripMenuItem
        '
        Me.CancelToolStripMenuItem.Name = "CancelToolStripMenuItem"
        Me.CancelToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.CancelToolStripMenuItem.Text = "Cancel"
        '
        'cmdUpdateMap
        '
        Me.cmdUpdateMap.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cmdUpdateMap.Location = New System.Drawing.Point(296, 170)
        Me.cmdUpdateMap.Name = "cmdUpdateMap"
        Me.cmdUpdateMap.Size = New System.Drawing.Size(144, 31)
        Me.cmdUpdateMap.TabIndex = 5
        Me.cmdUpdateMap.Text = "Preview color scale"
        Me.cmdUpdateMap.UseVisualStyleBackColor = True
        Me.cmdUpdateMap.Visible = False
        '
        'frmColorMapEditor
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(443, 279)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmColorMapEditor"
        Me.Text = "Edit color map"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.picColorMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dGridValColors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cnMenuCreateColorScale.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents picColorMap As System.Windows.Forms.PictureBox
    Friend WithEvents dGridValColors As System.Windows.Forms.DataGridView
    Friend WithEvents DataValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Color As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cnMenuCreateColorScale As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CreateDefaultScaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlackToWhiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedBlueWithWhiteZeroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdCreateScale As System.Windows.Forms.Button
    Friend WithEvents CancelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdUpdateMap As System.Windows.Forms.Button
    Friend WithEvents RainbowJetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
