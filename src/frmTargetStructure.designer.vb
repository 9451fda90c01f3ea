<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTargetStructure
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
        Me.cmbSpecialGeometry = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabGeometries = New System.Windows.Forms.TabControl
        Me.tabGeometryStandard = New System.Windows.Forms.TabPage
        Me.chkDrawIonBeam = New System.Windows.Forms.CheckBox
        Me.cmdUpdateView = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.picGridLayout = New System.Windows.Forms.PictureBox
        Me.cmdObjectStructure = New System.Windows.Forms.Button
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtTotalVolume = New System.Windows.Forms.TextBox
        Me.txtCellVolume = New System.Windows.Forms.TextBox
        Me.txtNoCells = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.dgridCells = New System.Windows.Forms.DataGridView
        Me.colDimension = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNumber = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSize = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPBC = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.tabGeometryNW = New System.Windows.Forms.TabPage
        Me.txtNWNotes = New System.Windows.Forms.TextBox
        Me.cmdNWUpdate = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.dGridNanowire = New System.Windows.Forms.DataGridView
        Me.ParName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ParValue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tabGeometries.SuspendLayout()
        Me.tabGeometryStandard.SuspendLayout()
        CType(Me.picGridLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgridCells, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGeometryNW.SuspendLayout()
        CType(Me.dGridNanowire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbSpecialGeometry
        '
        Me.cmbSpecialGeometry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpecialGeometry.FormattingEnabled = True
        Me.cmbSpecialGeometry.Location = New System.Drawing.Point(464, 1)
        Me.cmbSpecialGeometry.Name = "cmbSpecialGeometry"
        Me.cmbSpecialGeometry.Size = New System.Drawing.Size(137, 21)
        Me.cmbSpecialGeometry.TabIndex = 0
        Me.cmbSpecialGeometry.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(390, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Geometry:"
        Me.Label1.Visible = False
        '
        'tabGeometries
        '
        Me.tabGeometries.Controls.Add(Me.tabGeometryStandard)
        Me.tabGeometries.Controls.Add(Me.tabGeometryNW)
        Me.tabGeometries.Location = New System.Drawing.Point(2, 1)
        Me.tabGeometries.Name = "tabGeometries"
        Me.tabGeometries.SelectedIndex = 0
        Me.tabGeometries.Size = New System.Drawing.Size(599, 354)
        Me.tabGeometries.TabIndex = 2
        '
        'tabGeometryStandard
        '
        Me.tabGeometryStandard.Controls.Add(Me.chkDrawIonBeam)
        Me.tabGeometryStandard.Controls.Add(Me.cmdUpdateView)
        Me.tabGeometryStandard.Controls.Add(Me.Label3)
        Me.tabGeometryStandard.Controls.Add(Me.picGridLayout)
        Me.tabGeometryStandard.Controls.Add(Me.cmdObjectStructure)
        Me.tabGeometryStandard.Controls.Add(Me.cmdUpdate)
        Me.tabGeometryStandard.Controls.Add(Me.Label6)
        Me.tabGeometryStandard.Controls.Add(Me.txtTotalVolume)
        Me.tabGeometryStandard.Controls.Add(Me.txtCellVolume)
        Me.tabGeometryStandard.Controls.Add(Me.txtNoCells)
        Me.tabGeometryStandard.Controls.Add(Me.Label5)
        Me.tabGeometryStandard.Controls.Add(Me.Label4)
        Me.tabGeometryStandard.Controls.Add(Me.Label2)
        Me.tabGeometryStandard.Controls.Add(Me.dgridCells)
        Me.tabGeometryStandard.Location = New System.Drawing.Point(4, 22)
        Me.tabGeometryStandard.Name = "tabGeometryStandard"
        Me.tabGeometryStandard.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeometryStandard.Size = New System.Drawing.Size(591, 328)
        Me.tabGeometryStandard.TabIndex = 0
        Me.tabGeometryStandard.Text = "Normal cellular geometry"
        Me.tabGeometryStandard.UseVisualStyleBackColor = True
        '
        'chkDrawIonBeam
        '
        Me.chkDrawIonBeam.AutoSize = True
        Me.chkDrawIonBeam.Location = New System.Drawing.Point(360, 10)
        Me.chkDrawIonBeam.Name = "chkDrawIonBeam"
        Me.chkDrawIonBeam.Size = New System.Drawing.Size(99, 17)
        Me.chkDrawIonBeam.TabIndex = 24
        Me.chkDrawIonBeam.Text = "Show ion beam"
        Me.chkDrawIonBeam.UseVisualStyleBackColor = True
        '
        'cmdUpdateView
        '
        Me.cmdUpdateView.Location = New System.Drawing.Point(479, 6)
        Me.cmdUpdateView.Name = "cmdUpdateView"
        Me.cmdUpdateView.Size = New System.Drawing.Size(106, 23)
        Me.cmdUpdateView.TabIndex = 23
        Me.cmdUpdateView.Text = "Update view"
        Me.cmdUpdateView.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(255, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Grid layout:"
        '
        'picGridLayout
        '
        Me.picGridLayout.BackColor = System.Drawing.Color.White
        Me.picGridLayout.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picGridLayout.Location = New System.Drawing.Point(258, 29)
        Me.picGridLayout.Name = "picGridLayout"
        Me.picGridLayout.Size = New System.Drawing.Size(327, 293)
        Me.picGridLayout.TabIndex = 21
        Me.picGridLayout.TabStop = False
        '
        'cmdObjectStructure
        '
        Me.cmdObjectStructure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdObjectStructure.Location = New System.Drawing.Point(10, 166)
        Me.cmdObjectStructure.Name = "cmdObjectStructure"
        Me.cmdObjectStructure.Size = New System.Drawing.Size(242, 25)
        Me.cmdObjectStructure.TabIndex = 20
        Me.cmdObjectStructure.Text = "Define target objects ..."
        Me.cmdObjectStructure.UseVisualStyleBackColor = True
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(10, 135)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(242, 25)
        Me.cmdUpdate.TabIndex = 10
        Me.cmdUpdate.Text = "Accept new structure  -->"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 299)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Total volume:"
        '
        'txtTotalVolume
        '
        Me.txtTotalVolume.BackColor = System.Drawing.SystemColors.Control
        Me.txtTotalVolume.Location = New System.Drawing.Point(84, 296)
        Me.txtTotalVolume.Name = "txtTotalVolume"
        Me.txtTotalVolume.Size = New System.Drawing.Size(71, 20)
        Me.txtTotalVolume.TabIndex = 8
        '
        'txtCellVolume
        '
        Me.txtCellVolume.BackColor = System.Drawing.SystemColors.Control
        Me.txtCellVolume.Location = New System.Drawing.Point(84, 270)
        Me.txtCellVolume.Name = "txtCellVolume"
        Me.txtCellVolume.Size = New System.Drawing.Size(71, 20)
        Me.txtCellVolume.TabIndex = 7
        '
        'txtNoCells
        '
        Me.txtNoCells.BackColor = System.Drawing.SystemColors.Control
        Me.txtNoCells.Location = New System.Drawing.Point(84, 244)
        Me.txtNoCells.Name = "txtNoCells"
        Me.txtNoCells.Size = New System.Drawing.Size(71, 20)
        Me.txtNoCells.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 273)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Cell volume:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 247)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "No. of cells:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(164, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Number of cells in each direction:"
        '
        'dgridCells
        '
        Me.dgridCells.AllowUserToAddRows = False
        Me.dgridCells.AllowUserToDeleteRows = False
        Me.dgridCells.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgridCells.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgridCells.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridCells.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDimension, Me.colNumber, Me.colSize, Me.colPBC})
        Me.dgridCells.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgridCells.Location = New System.Drawing.Point(10, 29)
        Me.dgridCells.Name = "dgridCells"
        Me.dgridCells.RowHeadersVisible = False
        Me.dgridCells.Size = New System.Drawing.Size(242, 100)
        Me.dgridCells.TabIndex = 0
        '
        'colDimension
        '
        Me.colDimension.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colDimension.FillWeight = 30.0!
        Me.colDimension.HeaderText = " "
        Me.colDimension.Name = "colDimension"
        Me.colDimension.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDimension.Width = 20
        '
        'colNumber
        '
        Me.colNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNumber.FillWeight = 80.0!
        Me.colNumber.HeaderText = "No. of cells"
        Me.colNumber.Name = "colNumber"
        Me.colNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colSize
        '
        Me.colSize.FillWeight = 80.0!
        Me.colSize.HeaderText = "Cell size [nm]"
        Me.colSize.Name = "colSize"
        Me.colSize.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPBC
        '
        Me.colPBC.FillWeight = 30.0!
        Me.colPBC.HeaderText = "PBC"
        Me.colPBC.Name = "colPBC"
        '
        'tabGeometryNW
        '
        Me.tabGeometryNW.Controls.Add(Me.txtNWNotes)
        Me.tabGeometryNW.Controls.Add(Me.cmdNWUpdate)
        Me.tabGeometryNW.Controls.Add(Me.Label9)
        Me.tabGeometryNW.Controls.Add(Me.Label8)
        Me.tabGeometryNW.Controls.Add(Me.dGridNanowire)
        Me.tabGeometryNW.Location = New System.Drawing.Point(4, 22)
        Me.tabGeometryNW.Name = "tabGeometryNW"
        Me.tabGeometryNW.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeometryNW.Size = New System.Drawing.Size(591, 328)
        Me.tabGeometryNW.TabIndex = 1
        Me.tabGeometryNW.Text = "Nanowire"
        Me.tabGeometryNW.UseVisualStyleBackColor = True
        '
        'txtNWNotes
        '
        Me.txtNWNotes.BackColor = System.Drawing.SystemColors.Control
        Me.txtNWNotes.Location = New System.Drawing.Point(6, 239)
        Me.txtNWNotes.Multiline = True
        Me.txtNWNotes.Name = "txtNWNotes"
        Me.txtNWNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNWNotes.Size = New System.Drawing.Size(579, 83)
        Me.txtNWNotes.TabIndex = 4
        Me.txtNWNotes.Text = "Notes:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The nanowire axis is always assumed to be the z-direction." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "In the ion beam window, it is" & _
            " therefore recommended to set the y-cosine to zero or select an azimutal angle of" & _
            " 90°." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'cmdNWUpdate
        '
        Me.cmdNWUpdate.Location = New System.Drawing.Point(466, 19)
        Me.cmdNWUpdate.Name = "cmdNWUpdate"
        Me.cmdNWUpdate.Size = New System.Drawing.Size(119, 23)
        Me.cmdNWUpdate.TabIndex = 3
        Me.cmdNWUpdate.Text = "Update settings"
        Me.cmdNWUpdate.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(104, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Nanowire properties:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(139, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Irradiation cylindrical objects"
        '
        'dGridNanowire
        '
        Me.dGridNanowire.AllowUserToAddRows = False
        Me.dGridNanowire.AllowUserToDeleteRows = False
        Me.dGridNanowire.AllowUserToOrderColumns = True
        Me.dGridNanowire.AllowUserToResizeColumns = False
        Me.dGridNanowire.AllowUserToResizeRows = False
        Me.dGridNanowire.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dGridNanowire.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ParName, Me.ParValue})
        Me.dGridNanowire.Location = New System.Drawing.Point(6, 45)
        Me.dGridNanowire.MultiSelect = False
        Me.dGridNanowire.Name = "dGridNanowire"
        Me.dGridNanowire.RowHeadersVisible = False
        Me.dGridNanowire.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dGridNanowire.Size = New System.Drawing.Size(579, 177)
        Me.dGridNanowire.TabIndex = 0
        '
        'ParName
        '
        Me.ParName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ParName.HeaderText = "Parameter"
        Me.ParName.Name = "ParName"
        Me.ParName.ReadOnly = True
        Me.ParName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ParValue
        '
        Me.ParValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ParValue.FillWeight = 40.0!
        Me.ParValue.HeaderText = "Value"
        Me.ParValue.Name = "ParValue"
        Me.ParValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'frmTargetStructure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 359)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbSpecialGeometry)
        Me.Controls.Add(Me.tabGeometries)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmTargetStructure"
        Me.Text = "Target Structure"
        Me.tabGeometries.ResumeLayout(False)
        Me.tabGeometryStandard.ResumeLayout(False)
        Me.tabGeometryStandard.PerformLayout()
        CType(Me.picGridLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgridCells, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGeometryNW.ResumeLayout(False)
        Me.tabGeometryNW.PerformLayout()
        CType(Me.dGridNanowire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbSpecialGeometry As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabGeometries As System.Windows.Forms.TabControl
    Friend WithEvents tabGeometryNW As System.Windows.Forms.TabPage
    Friend WithEvents tabGeometryStandard As System.Windows.Forms.TabPage
    Friend WithEvents dgridCells As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNoCells As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTotalVolume As System.Windows.Forms.TextBox
    Friend WithEvents txtCellVolume As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dGridNanowire As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdNWUpdate As System.Windows.Forms.Button
    Friend WithEvents txtNWNotes As System.Windows.Forms.TextBox
    Friend WithEvents ParName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ParValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdObjectStructure As System.Windows.Forms.Button
    Friend WithEvents picGridLayout As System.Windows.Forms.PictureBox
    Friend WithEvents colDimension As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPBC As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdUpdateView As System.Windows.Forms.Button
    Friend WithEvents chkDrawIonBeam As System.Windows.Forms.CheckBox
End Class
