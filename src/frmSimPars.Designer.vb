<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSimPars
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMaxNoIons = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbSimulationType = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbStraggling = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbFlightLengthModel = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtConstantFlightLength = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbScatteringCalculation = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbTransportType = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtMinEnergy = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtMultipleCollisions = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtStorageInterval = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtDisplayInterval = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtStopPathLimit = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtStopRecoilLimit = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtSeed1 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtSeed2 = New System.Windows.Forms.TextBox()
        Me.chkDetailedSputtering = New System.Windows.Forms.CheckBox()
        Me.chkStoreTransmittedIons = New System.Windows.Forms.CheckBox()
        Me.chkStoreIonPaths = New System.Windows.Forms.CheckBox()
        Me.chkStoreRecoilPaths = New System.Windows.Forms.CheckBox()
        Me.chkStoreEnergyDeposit = New System.Windows.Forms.CheckBox()
        Me.chkStoreRange3D = New System.Windows.Forms.CheckBox()
        Me.chkStoreInfoFile = New System.Windows.Forms.CheckBox()
        Me.chkStoreJoinedOutput = New System.Windows.Forms.CheckBox()
        Me.lblNA = New System.Windows.Forms.Label()
        Me.tabSelect = New System.Windows.Forms.GroupBox()
        Me.chkUseDynamic = New System.Windows.Forms.CheckBox()
        Me.chkCombineSameElements = New System.Windows.Forms.CheckBox()
        Me.cmbSelectDynamicAlgorithm = New System.Windows.Forms.ComboBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.dGridDynamicParameters = New System.Windows.Forms.DataGridView()
        Me.colParameter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtFluencePerStep = New System.Windows.Forms.TextBox()
        CType(Me.dGridDynamicParameters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Text = "Maximum number of ions:"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'txtMaxNoIons
        '
        Me.txtMaxNoIons.Location = New System.Drawing.Point(190, 12)
        Me.txtMaxNoIons.Size = New System.Drawing.Size(90, 20)
        Me.txtMaxNoIons.Name = "txtMaxNoIons"
        Me.txtMaxNoIons.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 42)
        Me.Label3.Text = "Simulation type:"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 2
        '
        'cmbSimulationType
        '
        Me.cmbSimulationType.Location = New System.Drawing.Point(190, 39)
        Me.cmbSimulationType.Size = New System.Drawing.Size(220, 20)
        Me.cmbSimulationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSimulationType.Items.AddRange(New Object() {"0", "1", "2", "3", "4: Kinchin Pease quick calculation"})
        Me.cmbSimulationType.Name = "cmbSimulationType"
        Me.cmbSimulationType.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 69)
        Me.Label5.Text = "Straggling model:"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 4
        '
        'cmbStraggling
        '
        Me.cmbStraggling.Location = New System.Drawing.Point(190, 66)
        Me.cmbStraggling.Size = New System.Drawing.Size(220, 20)
        Me.cmbStraggling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStraggling.Items.AddRange(New Object() {"0", "1", "2", "3"})
        Me.cmbStraggling.Name = "cmbStraggling"
        Me.cmbStraggling.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 96)
        Me.Label7.Text = "Flight length model:"
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 6
        '
        'cmbFlightLengthModel
        '
        Me.cmbFlightLengthModel.Location = New System.Drawing.Point(190, 93)
        Me.cmbFlightLengthModel.Size = New System.Drawing.Size(220, 20)
        Me.cmbFlightLengthModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFlightLengthModel.Items.AddRange(New Object() {"0", "1", "2", "3: SRIM like"})
        Me.cmbFlightLengthModel.Name = "cmbFlightLengthModel"
        Me.cmbFlightLengthModel.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 123)
        Me.Label9.Text = "Constant flight length (nm):"
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 8
        '
        'txtConstantFlightLength
        '
        Me.txtConstantFlightLength.Location = New System.Drawing.Point(190, 120)
        Me.txtConstantFlightLength.Size = New System.Drawing.Size(90, 20)
        Me.txtConstantFlightLength.Name = "txtConstantFlightLength"
        Me.txtConstantFlightLength.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 150)
        Me.Label11.Text = "Scattering calculation:"
        Me.Label11.Name = "Label11"
        Me.Label11.TabIndex = 10
        '
        'cmbScatteringCalculation
        '
        Me.cmbScatteringCalculation.Location = New System.Drawing.Point(190, 147)
        Me.cmbScatteringCalculation.Size = New System.Drawing.Size(220, 20)
        Me.cmbScatteringCalculation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScatteringCalculation.Items.AddRange(New Object() {"0", "1"})
        Me.cmbScatteringCalculation.Name = "cmbScatteringCalculation"
        Me.cmbScatteringCalculation.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 177)
        Me.Label13.Text = "Transport type:"
        Me.Label13.Name = "Label13"
        Me.Label13.TabIndex = 12
        '
        'cmbTransportType
        '
        Me.cmbTransportType.Location = New System.Drawing.Point(190, 174)
        Me.cmbTransportType.Size = New System.Drawing.Size(220, 20)
        Me.cmbTransportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTransportType.Items.AddRange(New Object() {"0: Full steps", "1: Fast transport"})
        Me.cmbTransportType.Name = "cmbTransportType"
        Me.cmbTransportType.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 204)
        Me.Label15.Text = "Minimum energy (eV):"
        Me.Label15.Name = "Label15"
        Me.Label15.TabIndex = 14
        '
        'txtMinEnergy
        '
        Me.txtMinEnergy.Location = New System.Drawing.Point(190, 201)
        Me.txtMinEnergy.Size = New System.Drawing.Size(90, 20)
        Me.txtMinEnergy.Name = "txtMinEnergy"
        Me.txtMinEnergy.TabIndex = 15
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 231)
        Me.Label17.Text = "Multiple collisions:"
        Me.Label17.Name = "Label17"
        Me.Label17.TabIndex = 16
        '
        'txtMultipleCollisions
        '
        Me.txtMultipleCollisions.Location = New System.Drawing.Point(190, 228)
        Me.txtMultipleCollisions.Size = New System.Drawing.Size(90, 20)
        Me.txtMultipleCollisions.Name = "txtMultipleCollisions"
        Me.txtMultipleCollisions.TabIndex = 17
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(12, 258)
        Me.Label19.Text = "Storage interval (ions):"
        Me.Label19.Name = "Label19"
        Me.Label19.TabIndex = 18
        '
        'txtStorageInterval
        '
        Me.txtStorageInterval.Location = New System.Drawing.Point(190, 255)
        Me.txtStorageInterval.Size = New System.Drawing.Size(90, 20)
        Me.txtStorageInterval.Name = "txtStorageInterval"
        Me.txtStorageInterval.TabIndex = 19
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(12, 285)
        Me.Label21.Text = "Display interval (ions):"
        Me.Label21.Name = "Label21"
        Me.Label21.TabIndex = 20
        '
        'txtDisplayInterval
        '
        Me.txtDisplayInterval.Location = New System.Drawing.Point(190, 282)
        Me.txtDisplayInterval.Size = New System.Drawing.Size(90, 20)
        Me.txtDisplayInterval.Name = "txtDisplayInterval"
        Me.txtDisplayInterval.TabIndex = 21
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(12, 312)
        Me.Label23.Text = "Store ion paths up to ion no.:"
        Me.Label23.Name = "Label23"
        Me.Label23.TabIndex = 22
        '
        'txtStopPathLimit
        '
        Me.txtStopPathLimit.Location = New System.Drawing.Point(190, 309)
        Me.txtStopPathLimit.Size = New System.Drawing.Size(90, 20)
        Me.txtStopPathLimit.Name = "txtStopPathLimit"
        Me.txtStopPathLimit.TabIndex = 23
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(12, 339)
        Me.Label25.Text = "Store recoil paths up to ion no.:"
        Me.Label25.Name = "Label25"
        Me.Label25.TabIndex = 24
        '
        'txtStopRecoilLimit
        '
        Me.txtStopRecoilLimit.Location = New System.Drawing.Point(190, 336)
        Me.txtStopRecoilLimit.Size = New System.Drawing.Size(90, 20)
        Me.txtStopRecoilLimit.Name = "txtStopRecoilLimit"
        Me.txtStopRecoilLimit.TabIndex = 25
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(12, 366)
        Me.Label27.Text = "Random seed 1:"
        Me.Label27.Name = "Label27"
        Me.Label27.TabIndex = 26
        '
        'txtSeed1
        '
        Me.txtSeed1.Location = New System.Drawing.Point(190, 363)
        Me.txtSeed1.Size = New System.Drawing.Size(90, 20)
        Me.txtSeed1.Name = "txtSeed1"
        Me.txtSeed1.TabIndex = 27
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(12, 393)
        Me.Label29.Text = "Random seed 2:"
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 28
        '
        'txtSeed2
        '
        Me.txtSeed2.Location = New System.Drawing.Point(190, 390)
        Me.txtSeed2.Size = New System.Drawing.Size(90, 20)
        Me.txtSeed2.Name = "txtSeed2"
        Me.txtSeed2.TabIndex = 29
        '
        'chkDetailedSputtering
        '
        Me.chkDetailedSputtering.AutoSize = True
        Me.chkDetailedSputtering.Location = New System.Drawing.Point(430, 12)
        Me.chkDetailedSputtering.Text = "Detailed sputtering"
        Me.chkDetailedSputtering.UseVisualStyleBackColor = True
        Me.chkDetailedSputtering.Name = "chkDetailedSputtering"
        Me.chkDetailedSputtering.TabIndex = 30
        '
        'chkStoreTransmittedIons
        '
        Me.chkStoreTransmittedIons.AutoSize = True
        Me.chkStoreTransmittedIons.Location = New System.Drawing.Point(430, 35)
        Me.chkStoreTransmittedIons.Text = "Store transmitted ions"
        Me.chkStoreTransmittedIons.UseVisualStyleBackColor = True
        Me.chkStoreTransmittedIons.Name = "chkStoreTransmittedIons"
        Me.chkStoreTransmittedIons.TabIndex = 31
        '
        'chkStoreIonPaths
        '
        Me.chkStoreIonPaths.AutoSize = True
        Me.chkStoreIonPaths.Location = New System.Drawing.Point(430, 58)
        Me.chkStoreIonPaths.Text = "Store ion paths"
        Me.chkStoreIonPaths.UseVisualStyleBackColor = True
        Me.chkStoreIonPaths.Name = "chkStoreIonPaths"
        Me.chkStoreIonPaths.TabIndex = 32
        '
        'chkStoreRecoilPaths
        '
        Me.chkStoreRecoilPaths.AutoSize = True
        Me.chkStoreRecoilPaths.Location = New System.Drawing.Point(430, 81)
        Me.chkStoreRecoilPaths.Text = "Store recoil cascades"
        Me.chkStoreRecoilPaths.UseVisualStyleBackColor = True
        Me.chkStoreRecoilPaths.Name = "chkStoreRecoilPaths"
        Me.chkStoreRecoilPaths.TabIndex = 33
        '
        'chkStoreEnergyDeposit
        '
        Me.chkStoreEnergyDeposit.AutoSize = True
        Me.chkStoreEnergyDeposit.Location = New System.Drawing.Point(430, 104)
        Me.chkStoreEnergyDeposit.Text = "Store energy deposit"
        Me.chkStoreEnergyDeposit.UseVisualStyleBackColor = True
        Me.chkStoreEnergyDeposit.Name = "chkStoreEnergyDeposit"
        Me.chkStoreEnergyDeposit.TabIndex = 34
        '
        'chkStoreRange3D
        '
        Me.chkStoreRange3D.AutoSize = True
        Me.chkStoreRange3D.Location = New System.Drawing.Point(430, 127)
        Me.chkStoreRange3D.Text = "Store 3D range"
        Me.chkStoreRange3D.UseVisualStyleBackColor = True
        Me.chkStoreRange3D.Name = "chkStoreRange3D"
        Me.chkStoreRange3D.TabIndex = 35
        '
        'chkStoreInfoFile
        '
        Me.chkStoreInfoFile.AutoSize = True
        Me.chkStoreInfoFile.Location = New System.Drawing.Point(430, 150)
        Me.chkStoreInfoFile.Text = "Store info file"
        Me.chkStoreInfoFile.UseVisualStyleBackColor = True
        Me.chkStoreInfoFile.Name = "chkStoreInfoFile"
        Me.chkStoreInfoFile.TabIndex = 36
        '
        'chkStoreJoinedOutput
        '
        Me.chkStoreJoinedOutput.AutoSize = True
        Me.chkStoreJoinedOutput.Location = New System.Drawing.Point(430, 173)
        Me.chkStoreJoinedOutput.Text = "Store joined output"
        Me.chkStoreJoinedOutput.UseVisualStyleBackColor = True
        Me.chkStoreJoinedOutput.Name = "chkStoreJoinedOutput"
        Me.chkStoreJoinedOutput.TabIndex = 37
        '
        'lblNA
        '
        Me.lblNA.Location = New System.Drawing.Point(430, 204)
        Me.lblNA.Size = New System.Drawing.Size(300, 30)
        Me.lblNA.Text = "Dynamic mode is not available: diradina.exe was not found in the iradina working directory."
        Me.lblNA.Name = "lblNA"
        Me.lblNA.TabIndex = 38
        '
        'tabSelect
        '
        Me.tabSelect.Controls.Add(Me.chkUseDynamic)
        Me.tabSelect.Controls.Add(Me.chkCombineSameElements)
        Me.tabSelect.Controls.Add(Me.cmbSelectDynamicAlgorithm)
        Me.tabSelect.Controls.Add(Me.lblDescription)
        Me.tabSelect.Controls.Add(Me.dGridDynamicParameters)
        Me.tabSelect.Controls.Add(Me.Label48)
        Me.tabSelect.Controls.Add(Me.txtFluencePerStep)
        Me.tabSelect.Location = New System.Drawing.Point(430, 204)
        Me.tabSelect.Size = New System.Drawing.Size(320, 300)
        Me.tabSelect.Text = "Dynamic mode"
        Me.tabSelect.Name = "tabSelect"
        Me.tabSelect.TabIndex = 39
        '
        'chkUseDynamic
        '
        Me.chkUseDynamic.AutoSize = True
        Me.chkUseDynamic.Location = New System.Drawing.Point(10, 20)
        Me.chkUseDynamic.Text = "Use dynamic mode (diradina)"
        Me.chkUseDynamic.UseVisualStyleBackColor = True
        Me.chkUseDynamic.Name = "chkUseDynamic"
        Me.chkUseDynamic.TabIndex = 40
        '
        'chkCombineSameElements
        '
        Me.chkCombineSameElements.AutoSize = True
        Me.chkCombineSameElements.Location = New System.Drawing.Point(10, 43)
        Me.chkCombineSameElements.Text = "Combine same elements of different materials"
        Me.chkCombineSameElements.UseVisualStyleBackColor = True
        Me.chkCombineSameElements.Name = "chkCombineSameElements"
        Me.chkCombineSameElements.TabIndex = 41
        '
        'cmbSelectDynamicAlgorithm
        '
        Me.cmbSelectDynamicAlgorithm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelectDynamicAlgorithm.Location = New System.Drawing.Point(10, 68)
        Me.cmbSelectDynamicAlgorithm.Size = New System.Drawing.Size(300, 21)
        Me.cmbSelectDynamicAlgorithm.Name = "cmbSelectDynamicAlgorithm"
        Me.cmbSelectDynamicAlgorithm.TabIndex = 42
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(10, 93)
        Me.lblDescription.Size = New System.Drawing.Size(300, 30)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.TabIndex = 43
        '
        'dGridDynamicParameters
        '
        Me.dGridDynamicParameters.AllowUserToAddRows = False
        Me.dGridDynamicParameters.AllowUserToDeleteRows = False
        Me.dGridDynamicParameters.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dGridDynamicParameters.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colParameter, Me.colValue})
        Me.dGridDynamicParameters.RowHeadersVisible = False
        Me.dGridDynamicParameters.Location = New System.Drawing.Point(10, 126)
        Me.dGridDynamicParameters.Size = New System.Drawing.Size(300, 135)
        Me.dGridDynamicParameters.Name = "dGridDynamicParameters"
        Me.dGridDynamicParameters.TabIndex = 44
        '
        'colParameter
        '
        Me.colParameter.HeaderText = "Parameter"
        Me.colParameter.Width = 210
        Me.colParameter.Name = "colParameter"
        '
        'colValue
        '
        Me.colValue.HeaderText = "Value"
        Me.colValue.Width = 70
        Me.colValue.Name = "colValue"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(10, 270)
        Me.Label48.Text = "Fluence per step:"
        Me.Label48.Name = "Label48"
        Me.Label48.TabIndex = 45
        '
        'txtFluencePerStep
        '
        Me.txtFluencePerStep.Location = New System.Drawing.Point(110, 267)
        Me.txtFluencePerStep.Size = New System.Drawing.Size(200, 20)
        Me.txtFluencePerStep.ReadOnly = True
        Me.txtFluencePerStep.Name = "txtFluencePerStep"
        Me.txtFluencePerStep.TabIndex = 46
        '
        'frmSimPars
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(762, 514)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMaxNoIons)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbSimulationType)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbStraggling)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbFlightLengthModel)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtConstantFlightLength)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmbScatteringCalculation)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cmbTransportType)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtMinEnergy)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtMultipleCollisions)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtStorageInterval)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtDisplayInterval)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txtStopPathLimit)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtStopRecoilLimit)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.txtSeed1)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtSeed2)
        Me.Controls.Add(Me.chkDetailedSputtering)
        Me.Controls.Add(Me.chkStoreTransmittedIons)
        Me.Controls.Add(Me.chkStoreIonPaths)
        Me.Controls.Add(Me.chkStoreRecoilPaths)
        Me.Controls.Add(Me.chkStoreEnergyDeposit)
        Me.Controls.Add(Me.chkStoreRange3D)
        Me.Controls.Add(Me.chkStoreInfoFile)
        Me.Controls.Add(Me.chkStoreJoinedOutput)
        Me.Controls.Add(Me.lblNA)
        Me.Controls.Add(Me.tabSelect)
        Me.Name = "frmSimPars"
        Me.Text = "Simulation parameters"
        CType(Me.dGridDynamicParameters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSelect.ResumeLayout(False)
        Me.tabSelect.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMaxNoIons As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbSimulationType As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbStraggling As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbFlightLengthModel As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtConstantFlightLength As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbScatteringCalculation As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbTransportType As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtMinEnergy As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtMultipleCollisions As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtStorageInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtDisplayInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtStopPathLimit As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtStopRecoilLimit As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtSeed1 As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtSeed2 As System.Windows.Forms.TextBox
    Friend WithEvents chkDetailedSputtering As System.Windows.Forms.CheckBox
    Friend WithEvents chkStoreTransmittedIons As System.Windows.Forms.CheckBox
    Friend WithEvents chkStoreIonPaths As System.Windows.Forms.CheckBox
    Friend WithEvents chkStoreRecoilPaths As System.Windows.Forms.CheckBox
    Friend WithEvents chkStoreEnergyDeposit As System.Windows.Forms.CheckBox
    Friend WithEvents chkStoreRange3D As System.Windows.Forms.CheckBox
    Friend WithEvents chkStoreInfoFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkStoreJoinedOutput As System.Windows.Forms.CheckBox
    Friend WithEvents lblNA As System.Windows.Forms.Label
    Friend WithEvents tabSelect As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseDynamic As System.Windows.Forms.CheckBox
    Friend WithEvents chkCombineSameElements As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSelectDynamicAlgorithm As System.Windows.Forms.ComboBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents dGridDynamicParameters As System.Windows.Forms.DataGridView
    Friend WithEvents colParameter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtFluencePerStep As System.Windows.Forms.TextBox
End Class
