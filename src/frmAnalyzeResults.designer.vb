<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalyzeResults
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabResult = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmdCustomScale = New System.Windows.Forms.Button
        Me.cmdBMPSave = New System.Windows.Forms.Button
        Me.picBoxHistogram = New System.Windows.Forms.PictureBox
        Me.lblUpperColor = New System.Windows.Forms.Label
        Me.lblPointInfo = New System.Windows.Forms.Label
        Me.picBoxResults = New System.Windows.Forms.PictureBox
        Me.chkZeroLine = New System.Windows.Forms.CheckBox
        Me.ExportLine = New System.Windows.Forms.Button
        Me.cmdExportField = New System.Windows.Forms.Button
        Me.chkLogScale = New System.Windows.Forms.CheckBox
        Me.cmdShowPlane = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Display = New System.Windows.Forms.GroupBox
        Me.cmdShowPlaneIn3DView = New System.Windows.Forms.Button
        Me.lblThird = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.trackPlaneSelect = New System.Windows.Forms.TrackBar
        Me.radYZ = New System.Windows.Forms.RadioButton
        Me.radXZ = New System.Windows.Forms.RadioButton
        Me.radXY = New System.Windows.Forms.RadioButton
        Me.lblMax = New System.Windows.Forms.Label
        Me.lblMean = New System.Windows.Forms.Label
        Me.lblLowerColor = New System.Windows.Forms.Label
        Me.lblMin = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.cmdSelectArrayD = New System.Windows.Forms.Button
        Me.txtArrayD = New System.Windows.Forms.TextBox
        Me.cmdCalculateResult = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtNumber = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lstArrayMathOps = New System.Windows.Forms.ListBox
        Me.txtArrayB = New System.Windows.Forms.TextBox
        Me.txtArrayA = New System.Windows.Forms.TextBox
        Me.cmdSelectArray2 = New System.Windows.Forms.Button
        Me.cmdSelectArray1 = New System.Windows.Forms.Button
        Me.chkEnergySum = New System.Windows.Forms.CheckBox
        Me.dGridEnergy = New System.Windows.Forms.DataGridView
        Me.Energy = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Multiplicator = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.dGridFields = New System.Windows.Forms.DataGridView
        Me.FieldName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Element = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Typ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdLoadResults = New System.Windows.Forms.Button
        Me.cmdExportArray = New System.Windows.Forms.Button
        Me.colorDialog = New System.Windows.Forms.ColorDialog
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tabResult.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.picBoxHistogram, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Display.SuspendLayout()
        CType(Me.trackPlaneSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.dGridEnergy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dGridFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabResult
        '
        Me.tabResult.Controls.Add(Me.TabPage1)
        Me.tabResult.Controls.Add(Me.TabPage3)
        Me.tabResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabResult.Location = New System.Drawing.Point(0, 0)
        Me.tabResult.Name = "tabResult"
        Me.tabResult.SelectedIndex = 0
        Me.tabResult.Size = New System.Drawing.Size(737, 552)
        Me.tabResult.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(729, 526)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Field plots"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cmdCustomScale
        '
        Me.cmdCustomScale.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.cmdCustomScale, 2)
        Me.cmdCustomScale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdCustomScale.Location = New System.Drawing.Point(3, 315)
        Me.cmdCustomScale.Name = "cmdCustomScale"
        Me.cmdCustomScale.Size = New System.Drawing.Size(194, 23)
        Me.cmdCustomScale.TabIndex = 35
        Me.cmdCustomScale.Text = "Custom color scale..."
        Me.cmdCustomScale.UseVisualStyleBackColor = True
        '
        'cmdBMPSave
        '
        Me.cmdBMPSave.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.cmdBMPSave, 2)
        Me.cmdBMPSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdBMPSave.Location = New System.Drawing.Point(3, 344)
        Me.cmdBMPSave.Name = "cmdBMPSave"
        Me.cmdBMPSave.Size = New System.Drawing.Size(194, 23)
        Me.cmdBMPSave.TabIndex = 34
        Me.cmdBMPSave.Text = "Save image ..."
        Me.cmdBMPSave.UseVisualStyleBackColor = True
        '
        'picBoxHistogram
        '
        Me.picBoxHistogram.BackColor = System.Drawing.Color.White
        Me.picBoxHistogram.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBoxHistogram.Location = New System.Drawing.Point(15, 16)
        Me.picBoxHistogram.Name = "picBoxHistogram"
        Me.picBoxHistogram.Size = New System.Drawing.Size(171, 62)
        Me.picBoxHistogram.TabIndex = 33
        Me.picBoxHistogram.TabStop = False
        '
        'lblUpperColor
        '
        Me.lblUpperColor.BackColor = System.Drawing.Color.White
        Me.lblUpperColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUpperColor.Location = New System.Drawing.Point(6, 16)
        Me.lblUpperColor.Name = "lblUpperColor"
        Me.lblUpperColor.Size = New System.Drawing.Size(8, 62)
        Me.lblUpperColor.TabIndex = 31
        '
        'lblPointInfo
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblPointInfo, 2)
        Me.lblPointInfo.Location = New System.Drawing.Point(3, 137)
        Me.lblPointInfo.Name = "lblPointInfo"
        Me.lblPointInfo.Size = New System.Drawing.Size(194, 74)
        Me.lblPointInfo.TabIndex = 30
        Me.lblPointInfo.Text = "Point data"
        '
        'picBoxResults
        '
        Me.picBoxResults.BackColor = System.Drawing.Color.White
        Me.picBoxResults.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picBoxResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picBoxResults.Location = New System.Drawing.Point(200, 0)
        Me.picBoxResults.Margin = New System.Windows.Forms.Padding(0)
        Me.picBoxResults.Name = "picBoxResults"
        Me.TableLayoutPanel2.SetRowSpan(Me.picBoxResults, 8)
        Me.picBoxResults.Size = New System.Drawing.Size(523, 520)
        Me.picBoxResults.TabIndex = 29
        Me.picBoxResults.TabStop = False
        '
        'chkZeroLine
        '
        Me.chkZeroLine.AutoSize = True
        Me.chkZeroLine.Location = New System.Drawing.Point(103, 117)
        Me.chkZeroLine.Name = "chkZeroLine"
        Me.chkZeroLine.Size = New System.Drawing.Size(94, 17)
        Me.chkZeroLine.TabIndex = 28
        Me.chkZeroLine.Text = "Show zero line"
        Me.chkZeroLine.UseVisualStyleBackColor = True
        '
        'ExportLine
        '
        Me.ExportLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.ExportLine.Location = New System.Drawing.Point(3, 373)
        Me.ExportLine.Name = "ExportLine"
        Me.ExportLine.Size = New System.Drawing.Size(94, 22)
        Me.ExportLine.TabIndex = 27
        Me.ExportLine.Text = "Export line"
        Me.ExportLine.UseVisualStyleBackColor = True
        '
        'cmdExportField
        '
        Me.cmdExportField.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmdExportField.Location = New System.Drawing.Point(103, 373)
        Me.cmdExportField.Name = "cmdExportField"
        Me.cmdExportField.Size = New System.Drawing.Size(94, 22)
        Me.cmdExportField.TabIndex = 26
        Me.cmdExportField.Text = "Export plane"
        Me.cmdExportField.UseVisualStyleBackColor = True
        '
        'chkLogScale
        '
        Me.chkLogScale.AutoSize = True
        Me.chkLogScale.Location = New System.Drawing.Point(3, 117)
        Me.chkLogScale.Name = "chkLogScale"
        Me.chkLogScale.Size = New System.Drawing.Size(90, 17)
        Me.chkLogScale.TabIndex = 25
        Me.chkLogScale.Text = "Use log scale"
        Me.chkLogScale.UseVisualStyleBackColor = True
        '
        'cmdShowPlane
        '
        Me.cmdShowPlane.Location = New System.Drawing.Point(3, 89)
        Me.cmdShowPlane.Name = "cmdShowPlane"
        Me.cmdShowPlane.Size = New System.Drawing.Size(94, 22)
        Me.cmdShowPlane.TabIndex = 15
        Me.cmdShowPlane.Text = "Update display"
        Me.cmdShowPlane.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Color scale:"
        '
        'Display
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.Display, 2)
        Me.Display.Controls.Add(Me.cmdShowPlaneIn3DView)
        Me.Display.Controls.Add(Me.lblThird)
        Me.Display.Controls.Add(Me.Label7)
        Me.Display.Controls.Add(Me.trackPlaneSelect)
        Me.Display.Controls.Add(Me.radYZ)
        Me.Display.Controls.Add(Me.radXZ)
        Me.Display.Controls.Add(Me.radXY)
        Me.Display.Location = New System.Drawing.Point(0, 0)
        Me.Display.Margin = New System.Windows.Forms.Padding(0)
        Me.Display.Name = "Display"
        Me.Display.Size = New System.Drawing.Size(146, 86)
        Me.Display.TabIndex = 12
        Me.Display.TabStop = False
        Me.Display.Text = "Select plane"
        '
        'cmdShowPlaneIn3DView
        '
        Me.cmdShowPlaneIn3DView.Location = New System.Drawing.Point(51, 60)
        Me.cmdShowPlaneIn3DView.Name = "cmdShowPlaneIn3DView"
        Me.cmdShowPlaneIn3DView.Size = New System.Drawing.Size(81, 21)
        Me.cmdShowPlaneIn3DView.TabIndex = 6
        Me.cmdShowPlaneIn3DView.Text = "Show in 3D"
        Me.cmdShowPlaneIn3DView.UseVisualStyleBackColor = True
        '
        'lblThird
        '
        Me.lblThird.Location = New System.Drawing.Point(106, 32)
        Me.lblThird.Name = "lblThird"
        Me.lblThird.Size = New System.Drawing.Size(22, 23)
        Me.lblThird.TabIndex = 5
        Me.lblThird.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(50, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Third dimension:"
        '
        'trackPlaneSelect
        '
        Me.trackPlaneSelect.Location = New System.Drawing.Point(51, 32)
        Me.trackPlaneSelect.Name = "trackPlaneSelect"
        Me.trackPlaneSelect.Size = New System.Drawing.Size(59, 42)
        Me.trackPlaneSelect.TabIndex = 3
        '
        'radYZ
        '
        Me.radYZ.AutoSize = True
        Me.radYZ.Location = New System.Drawing.Point(6, 65)
        Me.radYZ.Name = "radYZ"
        Me.radYZ.Size = New System.Drawing.Size(42, 17)
        Me.radYZ.TabIndex = 2
        Me.radYZ.Text = "Y-Z"
        Me.radYZ.UseVisualStyleBackColor = True
        '
        'radXZ
        '
        Me.radXZ.AutoSize = True
        Me.radXZ.Location = New System.Drawing.Point(6, 42)
        Me.radXZ.Name = "radXZ"
        Me.radXZ.Size = New System.Drawing.Size(42, 17)
        Me.radXZ.TabIndex = 1
        Me.radXZ.Text = "X-Z"
        Me.radXZ.UseVisualStyleBackColor = True
        '
        'radXY
        '
        Me.radXY.AutoSize = True
        Me.radXY.Location = New System.Drawing.Point(6, 19)
        Me.radXY.Name = "radXY"
        Me.radXY.Size = New System.Drawing.Size(42, 17)
        Me.radXY.TabIndex = 0
        Me.radXY.Text = "X-Y"
        Me.radXY.UseVisualStyleBackColor = True
        '
        'lblMax
        '
        Me.lblMax.Location = New System.Drawing.Point(134, 78)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(60, 19)
        Me.lblMax.TabIndex = 22
        Me.lblMax.Text = "max"
        Me.lblMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMean
        '
        Me.lblMean.Location = New System.Drawing.Point(53, 77)
        Me.lblMean.Name = "lblMean"
        Me.lblMean.Size = New System.Drawing.Size(87, 20)
        Me.lblMean.TabIndex = 24
        Me.lblMean.Text = "mean"
        Me.lblMean.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLowerColor
        '
        Me.lblLowerColor.BackColor = System.Drawing.Color.Black
        Me.lblLowerColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLowerColor.Location = New System.Drawing.Point(187, 16)
        Me.lblLowerColor.Name = "lblLowerColor"
        Me.lblLowerColor.Size = New System.Drawing.Size(7, 62)
        Me.lblLowerColor.TabIndex = 32
        '
        'lblMin
        '
        Me.lblMin.Location = New System.Drawing.Point(3, 76)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(62, 22)
        Me.lblMin.TabIndex = 21
        Me.lblMin.Text = "min"
        Me.lblMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cmdSelectArrayD)
        Me.TabPage3.Controls.Add(Me.txtArrayD)
        Me.TabPage3.Controls.Add(Me.cmdCalculateResult)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.txtNumber)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.lstArrayMathOps)
        Me.TabPage3.Controls.Add(Me.txtArrayB)
        Me.TabPage3.Controls.Add(Me.txtArrayA)
        Me.TabPage3.Controls.Add(Me.cmdSelectArray2)
        Me.TabPage3.Controls.Add(Me.cmdSelectArray1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(729, 526)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Array math"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'cmdSelectArrayD
        '
        Me.cmdSelectArrayD.Location = New System.Drawing.Point(6, 99)
        Me.cmdSelectArrayD.Name = "cmdSelectArrayD"
        Me.cmdSelectArrayD.Size = New System.Drawing.Size(115, 26)
        Me.cmdSelectArrayD.TabIndex = 12
        Me.cmdSelectArrayD.Text = "Set array D"
        Me.cmdSelectArrayD.UseVisualStyleBackColor = True
        '
        'txtArrayD
        '
        Me.txtArrayD.Location = New System.Drawing.Point(127, 103)
        Me.txtArrayD.Name = "txtArrayD"
        Me.txtArrayD.ReadOnly = True
        Me.txtArrayD.Size = New System.Drawing.Size(269, 20)
        Me.txtArrayD.TabIndex = 11
        '
        'cmdCalculateResult
        '
        Me.cmdCalculateResult.Location = New System.Drawing.Point(227, 210)
        Me.cmdCalculateResult.Name = "cmdCalculateResult"
        Me.cmdCalculateResult.Size = New System.Drawing.Size(169, 26)
        Me.cmdCalculateResult.TabIndex = 10
        Me.cmdCalculateResult.Text = "Calculate result array"
        Me.cmdCalculateResult.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(36, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 17)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Number C"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(127, 73)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(269, 20)
        Me.txtNumber.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Select operation:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstArrayMathOps
        '
        Me.lstArrayMathOps.FormattingEnabled = True
        Me.lstArrayMathOps.Location = New System.Drawing.Point(127, 135)
        Me.lstArrayMathOps.Name = "lstArrayMathOps"
        Me.lstArrayMathOps.Size = New System.Drawing.Size(269, 69)
        Me.lstArrayMathOps.TabIndex = 5
        '
        'txtArrayB
        '
        Me.txtArrayB.Location = New System.Drawing.Point(127, 41)
        Me.txtArrayB.Name = "txtArrayB"
        Me.txtArrayB.ReadOnly = True
        Me.txtArrayB.Size = New System.Drawing.Size(269, 20)
        Me.txtArrayB.TabIndex = 4
        '
        'txtArrayA
        '
        Me.txtArrayA.Location = New System.Drawing.Point(127, 9)
        Me.txtArrayA.Name = "txtArrayA"
        Me.txtArrayA.ReadOnly = True
        Me.txtArrayA.Size = New System.Drawing.Size(269, 20)
        Me.txtArrayA.TabIndex = 3
        '
        'cmdSelectArray2
        '
        Me.cmdSelectArray2.Location = New System.Drawing.Point(6, 37)
        Me.cmdSelectArray2.Name = "cmdSelectArray2"
        Me.cmdSelectArray2.Size = New System.Drawing.Size(115, 26)
        Me.cmdSelectArray2.TabIndex = 2
        Me.cmdSelectArray2.Text = "Set array B"
        Me.cmdSelectArray2.UseVisualStyleBackColor = True
        '
        'cmdSelectArray1
        '
        Me.cmdSelectArray1.Location = New System.Drawing.Point(6, 6)
        Me.cmdSelectArray1.Name = "cmdSelectArray1"
        Me.cmdSelectArray1.Size = New System.Drawing.Size(115, 25)
        Me.cmdSelectArray1.TabIndex = 1
        Me.cmdSelectArray1.Text = "Set array A"
        Me.cmdSelectArray1.UseVisualStyleBackColor = True
        '
        'chkEnergySum
        '
        Me.chkEnergySum.AutoSize = True
        Me.chkEnergySum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkEnergySum.Location = New System.Drawing.Point(3, 498)
        Me.chkEnergySum.Name = "chkEnergySum"
        Me.chkEnergySum.Size = New System.Drawing.Size(291, 20)
        Me.chkEnergySum.TabIndex = 19
        Me.chkEnergySum.Text = "Use sum of all energies"
        Me.chkEnergySum.UseVisualStyleBackColor = True
        '
        'dGridEnergy
        '
        Me.dGridEnergy.AllowUserToAddRows = False
        Me.dGridEnergy.AllowUserToDeleteRows = False
        Me.dGridEnergy.AllowUserToResizeColumns = False
        Me.dGridEnergy.AllowUserToResizeRows = False
        Me.dGridEnergy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dGridEnergy.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Energy, Me.Multiplicator})
        Me.dGridEnergy.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dGridEnergy.Location = New System.Drawing.Point(3, 355)
        Me.dGridEnergy.Name = "dGridEnergy"
        Me.dGridEnergy.RowHeadersVisible = False
        Me.dGridEnergy.Size = New System.Drawing.Size(291, 137)
        Me.dGridEnergy.TabIndex = 17
        '
        'Energy
        '
        Me.Energy.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Energy.HeaderText = "Energy [keV]"
        Me.Energy.Name = "Energy"
        Me.Energy.ReadOnly = True
        Me.Energy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Multiplicator
        '
        Me.Multiplicator.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Multiplicator.FillWeight = 80.0!
        Me.Multiplicator.HeaderText = "Sum dose"
        Me.Multiplicator.Name = "Multiplicator"
        Me.Multiplicator.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 334)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(291, 18)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Select Energy:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(291, 18)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Select field:"
        '
        'dGridFields
        '
        Me.dGridFields.AllowUserToAddRows = False
        Me.dGridFields.AllowUserToDeleteRows = False
        Me.dGridFields.AllowUserToResizeRows = False
        Me.dGridFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dGridFields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FieldName, Me.Element, Me.Typ})
        Me.dGridFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dGridFields.Location = New System.Drawing.Point(3, 51)
        Me.dGridFields.MultiSelect = False
        Me.dGridFields.Name = "dGridFields"
        Me.dGridFields.RowHeadersVisible = False
        Me.dGridFields.Size = New System.Drawing.Size(291, 280)
        Me.dGridFields.TabIndex = 0
        '
        'FieldName
        '
        Me.FieldName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FieldName.HeaderText = "Material"
        Me.FieldName.Name = "FieldName"
        Me.FieldName.ReadOnly = True
        Me.FieldName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Element
        '
        Me.Element.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Element.FillWeight = 50.0!
        Me.Element.HeaderText = "Element"
        Me.Element.Name = "Element"
        Me.Element.ReadOnly = True
        Me.Element.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Typ
        '
        Me.Typ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Typ.HeaderText = "Type"
        Me.Typ.Name = "Typ"
        Me.Typ.ReadOnly = True
        Me.Typ.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cmdLoadResults
        '
        Me.cmdLoadResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdLoadResults.Location = New System.Drawing.Point(3, 3)
        Me.cmdLoadResults.Name = "cmdLoadResults"
        Me.cmdLoadResults.Size = New System.Drawing.Size(291, 24)
        Me.cmdLoadResults.TabIndex = 1
        Me.cmdLoadResults.Text = "Load results"
        Me.cmdLoadResults.UseVisualStyleBackColor = True
        '
        'cmdExportArray
        '
        Me.cmdExportArray.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdExportArray.Location = New System.Drawing.Point(3, 524)
        Me.cmdExportArray.Name = "cmdExportArray"
        Me.cmdExportArray.Size = New System.Drawing.Size(291, 25)
        Me.cmdExportArray.TabIndex = 20
        Me.cmdExportArray.Text = "Export selected array"
        Me.cmdExportArray.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdExportArray, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkEnergySum, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.dGridEnergy, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.dGridFields, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdLoadResults, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 66.66666!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(297, 552)
        Me.TableLayoutPanel1.TabIndex = 23
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tabResult)
        Me.SplitContainer1.Size = New System.Drawing.Size(1047, 556)
        Me.SplitContainer1.SplitterDistance = 301
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 24
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdExportField, 1, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.ExportLine, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdBMPSave, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdCustomScale, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.picBoxResults, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Display, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdShowPlane, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.chkLogScale, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.chkZeroLine, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblPointInfo, 0, 3)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 9
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(723, 520)
        Me.TableLayoutPanel2.TabIndex = 36
        '
        'Panel1
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.Panel1, 2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.lblUpperColor)
        Me.Panel1.Controls.Add(Me.picBoxHistogram)
        Me.Panel1.Controls.Add(Me.lblLowerColor)
        Me.Panel1.Controls.Add(Me.lblMax)
        Me.Panel1.Controls.Add(Me.lblMin)
        Me.Panel1.Controls.Add(Me.lblMean)
        Me.Panel1.Location = New System.Drawing.Point(0, 211)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(198, 101)
        Me.Panel1.TabIndex = 37
        '
        'frmAnalyzeResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1047, 556)
        Me.Controls.Add(Me.SplitContainer1)
        Me.MaximizeBox = False
        Me.Name = "frmAnalyzeResults"
        Me.Text = "Analyze Results"
        Me.tabResult.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.picBoxHistogram, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Display.ResumeLayout(False)
        Me.Display.PerformLayout()
        CType(Me.trackPlaneSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.dGridEnergy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dGridFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabResult As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents dGridFields As System.Windows.Forms.DataGridView
    Friend WithEvents Display As System.Windows.Forms.GroupBox
    Friend WithEvents lblThird As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents trackPlaneSelect As System.Windows.Forms.TrackBar
    Friend WithEvents radYZ As System.Windows.Forms.RadioButton
    Friend WithEvents radXZ As System.Windows.Forms.RadioButton
    Friend WithEvents radXY As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdShowPlane As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dGridEnergy As System.Windows.Forms.DataGridView
    Friend WithEvents cmdLoadResults As System.Windows.Forms.Button
    Friend WithEvents chkEnergySum As System.Windows.Forms.CheckBox
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblMax As System.Windows.Forms.Label
    Friend WithEvents lblMean As System.Windows.Forms.Label
    Friend WithEvents chkLogScale As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents txtArrayB As System.Windows.Forms.TextBox
    Friend WithEvents txtArrayA As System.Windows.Forms.TextBox
    Friend WithEvents cmdSelectArray2 As System.Windows.Forms.Button
    Friend WithEvents cmdSelectArray1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lstArrayMathOps As System.Windows.Forms.ListBox
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdCalculateResult As System.Windows.Forms.Button
    Friend WithEvents cmdSelectArrayD As System.Windows.Forms.Button
    Friend WithEvents txtArrayD As System.Windows.Forms.TextBox
    Friend WithEvents ExportLine As System.Windows.Forms.Button
    Friend WithEvents cmdExportField As System.Windows.Forms.Button
    Friend WithEvents cmdExportArray As System.Windows.Forms.Button
    Friend WithEvents chkZeroLine As System.Windows.Forms.CheckBox
    Friend WithEvents Energy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Multiplicator As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FieldName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Element As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Typ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdShowPlaneIn3DView As System.Windows.Forms.Button
    Friend WithEvents picBoxResults As System.Windows.Forms.PictureBox
    Friend WithEvents lblPointInfo As System.Windows.Forms.Label
    Friend WithEvents colorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents lblLowerColor As System.Windows.Forms.Label
    Friend WithEvents lblUpperColor As System.Windows.Forms.Label
    Friend WithEvents picBoxHistogram As System.Windows.Forms.PictureBox
    Friend WithEvents cmdBMPSave As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdCustomScale As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
End Class
