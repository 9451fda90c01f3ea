<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIonBeam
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtMultipleEnergies = New System.Windows.Forms.TextBox()
        Me.chkMultipleEnergies = New System.Windows.Forms.CheckBox()
        Me.lblElementName = New System.Windows.Forms.Label()
        Me.cmdSelectIon = New System.Windows.Forms.Button()
        Me.txtIonEnergy = New System.Windows.Forms.TextBox()
        Me.txtIonM = New System.Windows.Forms.TextBox()
        Me.txtIonZ = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.cmdDirectionToAngles = New System.Windows.Forms.Button()
        Me.cmdDirectionToGrid = New System.Windows.Forms.Button()
        Me.cmdNormalize = New System.Windows.Forms.Button()
        Me.txtPolarAngle = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAzimutalAngle = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dgridCosines = New System.Windows.Forms.DataGridView()
        Me.Dimension = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.cmbIonDistribution = New System.Windows.Forms.ComboBox()
        Me.dgridEntry = New System.Windows.Forms.DataGridView()
        Me.Parameter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgridCosines, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgridEntry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(2, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(292, 236)
        Me.TabControl1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtMultipleEnergies)
        Me.TabPage1.Controls.Add(Me.chkMultipleEnergies)
        Me.TabPage1.Controls.Add(Me.lblElementName)
        Me.TabPage1.Controls.Add(Me.cmdSelectIon)
        Me.TabPage1.Controls.Add(Me.txtIonEnergy)
        Me.TabPage1.Controls.Add(Me.txtIonM)
        Me.TabPage1.Controls.Add(Me.txtIonZ)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(278, 183)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Ions"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtMultipleEnergies
        '
        Me.txtMultipleEnergies.Enabled = False
        Me.txtMultipleEnergies.Location = New System.Drawing.Point(6, 134)
        Me.txtMultipleEnergies.Name = "txtMultipleEnergies"
        Me.txtMultipleEnergies.Size = New System.Drawing.Size(213, 20)
        Me.txtMultipleEnergies.TabIndex = 17
        Me.txtMultipleEnergies.Text = "10,20,50,100,500"
        '
        'chkMultipleEnergies
        '
        Me.chkMultipleEnergies.AutoSize = True
        Me.chkMultipleEnergies.Location = New System.Drawing.Point(6, 111)
        Me.chkMultipleEnergies.Name = "chkMultipleEnergies"
        Me.chkMultipleEnergies.Size = New System.Drawing.Size(225, 17)
        Me.chkMultipleEnergies.TabIndex = 16
        Me.chkMultipleEnergies.Text = "Multiple simulations with different energies:"
        Me.chkMultipleEnergies.UseVisualStyleBackColor = True
        '
        'lblElementName
        '
        Me.lblElementName.AutoSize = True
        Me.lblElementName.Location = New System.Drawing.Point(145, 36)
        Me.lblElementName.Name = "lblElementName"
        Me.lblElementName.Size = New System.Drawing.Size(53, 13)
        Me.lblElementName.TabIndex = 15
        Me.lblElementName.Text = "Hydrogen"
        '
        'cmdSelectIon
        '
        Me.cmdSelectIon.Location = New System.Drawing.Point(87, 6)
        Me.cmdSelectIon.Name = "cmdSelectIon"
        Me.cmdSelectIon.Size = New System.Drawing.Size(132, 20)
        Me.cmdSelectIon.TabIndex = 14
        Me.cmdSelectIon.Text = "Select"
        Me.cmdSelectIon.UseVisualStyleBackColor = True
        '
        'txtIonEnergy
        '
        Me.txtIonEnergy.Location = New System.Drawing.Point(87, 85)
        Me.txtIonEnergy.Name = "txtIonEnergy"
        Me.txtIonEnergy.Size = New System.Drawing.Size(132, 20)
        Me.txtIonEnergy.TabIndex = 13
        Me.txtIonEnergy.Text = "25"
        '
        'txtIonM
        '
        Me.txtIonM.Location = New System.Drawing.Point(87, 59)
        Me.txtIonM.Name = "txtIonM"
        Me.txtIonM.Size = New System.Drawing.Size(132, 20)
        Me.txtIonM.TabIndex = 12
        Me.txtIonM.Text = "1.00"
        '
        'txtIonZ
        '
        Me.txtIonZ.Location = New System.Drawing.Point(87, 33)
        Me.txtIonZ.MaxLength = 3
        Me.txtIonZ.Name = "txtIonZ"
        Me.txtIonZ.Size = New System.Drawing.Size(52, 20)
        Me.txtIonZ.TabIndex = 11
        Me.txtIonZ.Text = "1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Energy [keV]:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "M [amu]:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Z:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.cmdDirectionToAngles)
        Me.TabPage2.Controls.Add(Me.cmdDirectionToGrid)
        Me.TabPage2.Controls.Add(Me.cmdNormalize)
        Me.TabPage2.Controls.Add(Me.txtPolarAngle)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.txtAzimutalAngle)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.dgridCosines)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(284, 210)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Beam direction"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'cmdDirectionToAngles
        '
        Me.cmdDirectionToAngles.Location = New System.Drawing.Point(132, 58)
        Me.cmdDirectionToAngles.Name = "cmdDirectionToAngles"
        Me.cmdDirectionToAngles.Size = New System.Drawing.Size(29, 27)
        Me.cmdDirectionToAngles.TabIndex = 11
        Me.cmdDirectionToAngles.Text = ">"
        Me.cmdDirectionToAngles.UseVisualStyleBackColor = True
        '
        'cmdDirectionToGrid
        '
        Me.cmdDirectionToGrid.Location = New System.Drawing.Point(132, 25)
        Me.cmdDirectionToGrid.Name = "cmdDirectionToGrid"
        Me.cmdDirectionToGrid.Size = New System.Drawing.Size(29, 27)
        Me.cmdDirectionToGrid.TabIndex = 10
        Me.cmdDirectionToGrid.Text = "<"
        Me.cmdDirectionToGrid.UseVisualStyleBackColor = True
        '
        'cmdNormalize
        '
        Me.cmdNormalize.Location = New System.Drawing.Point(6, 131)
        Me.cmdNormalize.Name = "cmdNormalize"
        Me.cmdNormalize.Size = New System.Drawing.Size(108, 20)
        Me.cmdNormalize.TabIndex = 9
        Me.cmdNormalize.Text = "Normalize"
        Me.cmdNormalize.UseVisualStyleBackColor = True
        '
        'txtPolarAngle
        '
        Me.txtPolarAngle.Location = New System.Drawing.Point(174, 51)
        Me.txtPolarAngle.Name = "txtPolarAngle"
        Me.txtPolarAngle.Size = New System.Drawing.Size(82, 20)
        Me.txtPolarAngle.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(171, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(104, 57)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Polar angle (between beam and target normal):"
        '
        'txtAzimutalAngle
        '
        Me.txtAzimutalAngle.Location = New System.Drawing.Point(174, 108)
        Me.txtAzimutalAngle.Name = "txtAzimutalAngle"
        Me.txtAzimutalAngle.Size = New System.Drawing.Size(82, 20)
        Me.txtAzimutalAngle.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(171, 87)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 18)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Azimutal angle:"
        '
        'dgridCosines
        '
        Me.dgridCosines.AllowUserToAddRows = False
        Me.dgridCosines.AllowUserToDeleteRows = False
        Me.dgridCosines.AllowUserToResizeColumns = False
        Me.dgridCosines.AllowUserToResizeRows = False
        Me.dgridCosines.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridCosines.ColumnHeadersVisible = False
        Me.dgridCosines.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Dimension, Me.Value})
        Me.dgridCosines.Location = New System.Drawing.Point(6, 21)
        Me.dgridCosines.MultiSelect = False
        Me.dgridCosines.Name = "dgridCosines"
        Me.dgridCosines.RowHeadersVisible = False
        Me.dgridCosines.Size = New System.Drawing.Size(108, 104)
        Me.dgridCosines.TabIndex = 3
        '
        'Dimension
        '
        Me.Dimension.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Dimension.HeaderText = "Column1"
        Me.Dimension.Name = "Dimension"
        Me.Dimension.Width = 5
        '
        'Value
        '
        Me.Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Value.HeaderText = "Column1"
        Me.Value.Name = "Value"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Directional cosines:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cmbIonDistribution)
        Me.TabPage3.Controls.Add(Me.dgridEntry)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(284, 210)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Entry distribution"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'cmbIonDistribution
        '
        Me.cmbIonDistribution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIonDistribution.FormattingEnabled = True
        Me.cmbIonDistribution.Location = New System.Drawing.Point(9, 23)
        Me.cmbIonDistribution.Name = "cmbIonDistribution"
        Me.cmbIonDistribution.Size = New System.Drawing.Size(262, 21)
        Me.cmbIonDistribution.TabIndex = 5
        '
        'dgridEntry
        '
        Me.dgridEntry.AllowUserToAddRows = False
        Me.dgridEntry.AllowUserToDeleteRows = False
        Me.dgridEntry.AllowUserToResizeColumns = False
        Me.dgridEntry.AllowUserToResizeRows = False
        Me.dgridEntry.ColumnHeadersVisible = False
        Me.dgridEntry.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Parameter, Me.ParValue})
        Me.dgridEntry.Location = New System.Drawing.Point(10, 63)
        Me.dgridEntry.Name = "dgridEntry"
        Me.dgridEntry.RowHeadersVisible = False
        Me.dgridEntry.Size = New System.Drawing.Size(262, 141)
        Me.dgridEntry.TabIndex = 4
        '
        'Parameter
        '
        Me.Parameter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Parameter.HeaderText = "Column1"
        Me.Parameter.Name = "Parameter"
        Me.Parameter.Width = 5
        '
        'ParValue
        '
        Me.ParValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ParValue.HeaderText = "Column1"
        Me.ParValue.Name = "ParValue"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(133, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "For defined entry positions:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(163, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Where should ions hit the target?"
        '
        'frmIonBeam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(297, 240)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmIonBeam"
        Me.Text = "Ion Beam Parameters"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.dgridCosines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.dgridEntry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lblElementName As System.Windows.Forms.Label
    Friend WithEvents cmdSelectIon As System.Windows.Forms.Button
    Friend WithEvents txtIonEnergy As System.Windows.Forms.TextBox
    Friend WithEvents txtIonM As System.Windows.Forms.TextBox
    Friend WithEvents txtIonZ As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dgridCosines As System.Windows.Forms.DataGridView
    Friend WithEvents Dimension As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dgridEntry As System.Windows.Forms.DataGridView
    Friend WithEvents Parameter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ParValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbIonDistribution As System.Windows.Forms.ComboBox
    Friend WithEvents chkMultipleEnergies As System.Windows.Forms.CheckBox
    Friend WithEvents txtMultipleEnergies As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPolarAngle As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtAzimutalAngle As System.Windows.Forms.TextBox
    Friend WithEvents cmdDirectionToAngles As System.Windows.Forms.Button
    Friend WithEvents cmdDirectionToGrid As System.Windows.Forms.Button
    Friend WithEvents cmdNormalize As System.Windows.Forms.Button
End Class
