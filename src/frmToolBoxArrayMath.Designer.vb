<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolBoxArrayMath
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
        Me.TableLayoutPanelTop = New System.Windows.Forms.TableLayoutPanel()
        Me.panEnergy = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkAutoRecalc = New System.Windows.Forms.CheckBox()
        Me.chkCreateAlwaysNew = New System.Windows.Forms.CheckBox()
        Me.dGridEnergy = New System.Windows.Forms.DataGridView()
        Me.Energy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Factor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdCreateNewArray = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblSelectedArray = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblEnergyAdder = New System.Windows.Forms.Label()
        Me.openEnergyAdder = New System.Windows.Forms.PictureBox()
        Me.panArrayMath = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbArrayA = New System.Windows.Forms.ComboBox()
        Me.cmbArrayB = New System.Windows.Forms.ComboBox()
        Me.txtFactor = New System.Windows.Forms.TextBox()
        Me.cmbOperation = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.openArrayMath = New System.Windows.Forms.PictureBox()
        Me.lblArrayMath = New System.Windows.Forms.Label()
        Me.cmdCalculate = New System.Windows.Forms.Button()
        Me.ToolTipSelectArray = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanelTop.SuspendLayout()
        Me.panEnergy.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dGridEnergy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.openEnergyAdder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panArrayMath.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.openArrayMath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanelTop
        '
        Me.TableLayoutPanelTop.AutoSize = True
        Me.TableLayoutPanelTop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanelTop.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Outset]
        Me.TableLayoutPanelTop.ColumnCount = 1
        Me.TableLayoutPanelTop.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanelTop.Controls.Add(Me.panEnergy, 0, 0)
        Me.TableLayoutPanelTop.Controls.Add(Me.panArrayMath, 0, 1)
        Me.TableLayoutPanelTop.Location = New System.Drawing.Point(0, 1)
        Me.TableLayoutPanelTop.Name = "TableLayoutPanelTop"
        Me.TableLayoutPanelTop.RowCount = 2
        Me.TableLayoutPanelTop.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelTop.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanelTop.Size = New System.Drawing.Size(243, 429)
        Me.TableLayoutPanelTop.TabIndex = 0
        '
        'panEnergy
        '
        Me.panEnergy.AutoSize = True
        Me.panEnergy.Controls.Add(Me.TableLayoutPanel1)
        Me.panEnergy.Controls.Add(Me.TableLayoutPanel2)
        Me.panEnergy.Location = New System.Drawing.Point(5, 5)
        Me.panEnergy.Name = "panEnergy"
        Me.panEnergy.Size = New System.Drawing.Size(233, 259)
        Me.panEnergy.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.chkAutoRecalc, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.chkCreateAlwaysNew, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.dGridEnergy, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdCreateNewArray, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSelectedArray, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 21)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 21.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(227, 235)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'chkAutoRecalc
        '
        Me.chkAutoRecalc.AutoSize = True
        Me.chkAutoRecalc.Location = New System.Drawing.Point(3, 217)
        Me.chkAutoRecalc.Name = "chkAutoRecalc"
        Me.chkAutoRecalc.Size = New System.Drawing.Size(204, 15)
        Me.chkAutoRecalc.TabIndex = 5
        Me.chkAutoRecalc.Text = "Auto recalculate upon changed value"
        Me.chkAutoRecalc.UseVisualStyleBackColor = True
        '
        'chkCreateAlwaysNew
        '
        Me.chkCreateAlwaysNew.AutoSize = True
        Me.chkCreateAlwaysNew.Location = New System.Drawing.Point(2, 195)
        Me.chkCreateAlwaysNew.Margin = New System.Windows.Forms.Padding(2)
        Me.chkCreateAlwaysNew.Name = "chkCreateAlwaysNew"
        Me.chkCreateAlwaysNew.Size = New System.Drawing.Size(202, 17)
        Me.chkCreateAlwaysNew.TabIndex = 4
        Me.chkCreateAlwaysNew.Text = "Create new array for each calculation"
        Me.chkCreateAlwaysNew.UseVisualStyleBackColor = True
        '
        'dGridEnergy
        '
        Me.dGridEnergy.AllowUserToAddRows = False
        Me.dGridEnergy.AllowUserToDeleteRows = False
        Me.dGridEnergy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dGridEnergy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Energy, Me.Factor})
        Me.dGridEnergy.Location = New System.Drawing.Point(2, 38)
        Me.dGridEnergy.Margin = New System.Windows.Forms.Padding(2)
        Me.dGridEnergy.MinimumSize = New System.Drawing.Size(0, 50)
        Me.dGridEnergy.Name = "dGridEnergy"
        Me.dGridEnergy.RowHeadersVisible = False
        Me.dGridEnergy.Size = New System.Drawing.Size(223, 125)
        Me.dGridEnergy.TabIndex = 3
        '
        'Energy
        '
        Me.Energy.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Energy.HeaderText = "Energy"
        Me.Energy.Name = "Energy"
        Me.Energy.ReadOnly = True
        Me.Energy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Factor
        '
        Me.Factor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Factor.HeaderText = "Fluence / dose"
        Me.Factor.Name = "Factor"
        Me.Factor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cmdCreateNewArray
        '
        Me.cmdCreateNewArray.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdCreateNewArray.Location = New System.Drawing.Point(2, 167)
        Me.cmdCreateNewArray.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCreateNewArray.Name = "cmdCreateNewArray"
        Me.cmdCreateNewArray.Size = New System.Drawing.Size(223, 24)
        Me.cmdCreateNewArray.TabIndex = 2
        Me.cmdCreateNewArray.Text = "Create weighted sum"
        Me.cmdCreateNewArray.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Selected array:"
        Me.ToolTipSelectArray.SetToolTip(Me.Label5, "You can select the array in the window: ""Select and load results""")
        '
        'lblSelectedArray
        '
        Me.lblSelectedArray.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelectedArray.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSelectedArray.Location = New System.Drawing.Point(3, 18)
        Me.lblSelectedArray.Name = "lblSelectedArray"
        Me.lblSelectedArray.Size = New System.Drawing.Size(221, 18)
        Me.lblSelectedArray.TabIndex = 7
        Me.ToolTipSelectArray.SetToolTip(Me.lblSelectedArray, "You can select the array in the window: ""Select and load results""")
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.lblEnergyAdder, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.openEnergyAdder, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(233, 21)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'lblEnergyAdder
        '
        Me.lblEnergyAdder.AutoSize = True
        Me.lblEnergyAdder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEnergyAdder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnergyAdder.Location = New System.Drawing.Point(0, 0)
        Me.lblEnergyAdder.Margin = New System.Windows.Forms.Padding(0)
        Me.lblEnergyAdder.Name = "lblEnergyAdder"
        Me.lblEnergyAdder.Size = New System.Drawing.Size(219, 21)
        Me.lblEnergyAdder.TabIndex = 1
        Me.lblEnergyAdder.Text = "Results for different Energy:"
        '
        'openEnergyAdder
        '
        Me.openEnergyAdder.Image = My.Resources.Resources.small_updown_red
        Me.openEnergyAdder.Location = New System.Drawing.Point(219, 0)
        Me.openEnergyAdder.Margin = New System.Windows.Forms.Padding(0)
        Me.openEnergyAdder.Name = "openEnergyAdder"
        Me.openEnergyAdder.Size = New System.Drawing.Size(14, 14)
        Me.openEnergyAdder.TabIndex = 2
        Me.openEnergyAdder.TabStop = False
        '
        'panArrayMath
        '
        Me.panArrayMath.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.panArrayMath.Controls.Add(Me.TableLayoutPanel4)
        Me.panArrayMath.Controls.Add(Me.TableLayoutPanel3)
        Me.panArrayMath.Controls.Add(Me.cmdCalculate)
        Me.panArrayMath.Location = New System.Drawing.Point(5, 272)
        Me.panArrayMath.Name = "panArrayMath"
        Me.panArrayMath.Size = New System.Drawing.Size(233, 152)
        Me.panArrayMath.TabIndex = 2
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.cmbArrayA, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.cmbArrayB, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.txtFactor, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.cmbOperation, 1, 3)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 19)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 4
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(227, 100)
        Me.TableLayoutPanel4.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "A"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 25)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "B"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(3, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 25)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "C"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(3, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 25)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Op:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbArrayA
        '
        Me.cmbArrayA.DropDownHeight = 200
        Me.cmbArrayA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbArrayA.DropDownWidth = 350
        Me.cmbArrayA.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbArrayA.FormattingEnabled = True
        Me.cmbArrayA.IntegralHeight = False
        Me.cmbArrayA.Location = New System.Drawing.Point(33, 3)
        Me.cmbArrayA.MaxDropDownItems = 20
        Me.cmbArrayA.Name = "cmbArrayA"
        Me.cmbArrayA.Size = New System.Drawing.Size(191, 21)
        Me.cmbArrayA.TabIndex = 5
        '
        'cmbArrayB
        '
        Me.cmbArrayB.DropDownHeight = 200
        Me.cmbArrayB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbArrayB.DropDownWidth = 350
        Me.cmbArrayB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbArrayB.FormattingEnabled = True
        Me.cmbArrayB.IntegralHeight = False
        Me.cmbArrayB.Location = New System.Drawing.Point(33, 28)
        Me.cmbArrayB.MaxDropDownItems = 20
        Me.cmbArrayB.Name = "cmbArrayB"
        Me.cmbArrayB.Size = New System.Drawing.Size(191, 21)
        Me.cmbArrayB.TabIndex = 6
        '
        'txtFactor
        '
        Me.txtFactor.Location = New System.Drawing.Point(33, 53)
        Me.txtFactor.Name = "txtFactor"
        Me.txtFactor.Size = New System.Drawing.Size(190, 20)
        Me.txtFactor.TabIndex = 7
        '
        'cmbOperation
        '
        Me.cmbOperation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOperation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbOperation.FormattingEnabled = True
        Me.cmbOperation.Location = New System.Drawing.Point(33, 78)
        Me.cmbOperation.Name = "cmbOperation"
        Me.cmbOperation.Size = New System.Drawing.Size(191, 21)
        Me.cmbOperation.TabIndex = 8
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.openArrayMath, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblArrayMath, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(233, 21)
        Me.TableLayoutPanel3.TabIndex = 3
        '
        'openArrayMath
        '
        Me.openArrayMath.Image = My.Resources.Resources.small_updown_red
        Me.openArrayMath.Location = New System.Drawing.Point(219, 0)
        Me.openArrayMath.Margin = New System.Windows.Forms.Padding(0)
        Me.openArrayMath.Name = "openArrayMath"
        Me.openArrayMath.Size = New System.Drawing.Size(14, 14)
        Me.openArrayMath.TabIndex = 2
        Me.openArrayMath.TabStop = False
        '
        'lblArrayMath
        '
        Me.lblArrayMath.AutoSize = True
        Me.lblArrayMath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArrayMath.Location = New System.Drawing.Point(3, 0)
        Me.lblArrayMath.Name = "lblArrayMath"
        Me.lblArrayMath.Size = New System.Drawing.Size(71, 13)
        Me.lblArrayMath.TabIndex = 1
        Me.lblArrayMath.Text = "Array math:"
        '
        'cmdCalculate
        '
        Me.cmdCalculate.Location = New System.Drawing.Point(3, 125)
        Me.cmdCalculate.Name = "cmdCalculate"
        Me.cmdCalculate.Size = New System.Drawing.Size(225, 24)
        Me.cmdCalculate.TabIndex = 3
        Me.cmdCalculate.Text = "Calculate"
        Me.cmdCalculate.UseVisualStyleBackColor = True
        '
        'ToolTipSelectArray
        '
        Me.ToolTipSelectArray.AutoPopDelay = 20000
        Me.ToolTipSelectArray.InitialDelay = 500
        Me.ToolTipSelectArray.ReshowDelay = 100
        Me.ToolTipSelectArray.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTipSelectArray.ToolTipTitle = "Hint:"
        '
        'frmToolBoxArrayMath
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(244, 458)
        Me.Controls.Add(Me.TableLayoutPanelTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmToolBoxArrayMath"
        Me.ShowInTaskbar = False
        Me.Text = "Result math"
        Me.TableLayoutPanelTop.ResumeLayout(False)
        Me.TableLayoutPanelTop.PerformLayout()
        Me.panEnergy.ResumeLayout(False)
        Me.panEnergy.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.dGridEnergy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.openEnergyAdder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panArrayMath.ResumeLayout(False)
        Me.panArrayMath.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.openArrayMath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanelTop As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblEnergyAdder As System.Windows.Forms.Label
    Friend WithEvents panEnergy As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents openEnergyAdder As System.Windows.Forms.PictureBox
    Friend WithEvents panArrayMath As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents openArrayMath As System.Windows.Forms.PictureBox
    Friend WithEvents lblArrayMath As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdCreateNewArray As System.Windows.Forms.Button
    Friend WithEvents dGridEnergy As System.Windows.Forms.DataGridView
    Friend WithEvents chkCreateAlwaysNew As System.Windows.Forms.CheckBox
    Friend WithEvents Energy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Factor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkAutoRecalc As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdCalculate As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbArrayA As System.Windows.Forms.ComboBox
    Friend WithEvents cmbArrayB As System.Windows.Forms.ComboBox
    Friend WithEvents txtFactor As System.Windows.Forms.TextBox
    Friend WithEvents cmbOperation As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSelectedArray As System.Windows.Forms.Label
    Friend WithEvents ToolTipSelectArray As System.Windows.Forms.ToolTip
End Class
