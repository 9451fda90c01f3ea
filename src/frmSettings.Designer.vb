<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Me.txtWorkingDirectory = New System.Windows.Forms.TextBox()
        Me.cmdBrowseWorkingDirectory = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMatDBFileName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCommandLineInterpreter = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.printLevel = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.trackUpdateFrequency = New System.Windows.Forms.TrackBar()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTerminalWidth = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTerminalHeight = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtMaxOutputLength = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbPriority = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbOutputFilter = New System.Windows.Forms.ComboBox()
        Me.chkAutoLoadResults = New System.Windows.Forms.CheckBox()
        Me.chkSkipParamterCheck = New System.Windows.Forms.CheckBox()
        Me.chkSingleFileMode = New System.Windows.Forms.CheckBox()
        Me.chkStartIradinaInSeparateTerminal = New System.Windows.Forms.CheckBox()
        Me.chkPlotSimpleLineProfileOnClick = New System.Windows.Forms.CheckBox()
        Me.chkShowZeroLineInFields = New System.Windows.Forms.CheckBox()
        Me.chkSkipCheckForExistingOutputFiles = New System.Windows.Forms.CheckBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lblLowerColor = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lblUpperColor = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lblPathBackColor = New System.Windows.Forms.Label()
        Me.grpDrink = New System.Windows.Forms.GroupBox()
        Me.radCoffee = New System.Windows.Forms.RadioButton()
        Me.radTea = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        CType(Me.printLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackUpdateFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDrink.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Text = "iradina working directory:"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'txtWorkingDirectory
        '
        Me.txtWorkingDirectory.Location = New System.Drawing.Point(200, 12)
        Me.txtWorkingDirectory.Size = New System.Drawing.Size(300, 20)
        Me.txtWorkingDirectory.Name = "txtWorkingDirectory"
        Me.txtWorkingDirectory.TabIndex = 1
        '
        'cmdBrowseWorkingDirectory
        '
        Me.cmdBrowseWorkingDirectory.Location = New System.Drawing.Point(506, 11)
        Me.cmdBrowseWorkingDirectory.Size = New System.Drawing.Size(28, 22)
        Me.cmdBrowseWorkingDirectory.Text = "..."
        Me.cmdBrowseWorkingDirectory.UseVisualStyleBackColor = True
        Me.cmdBrowseWorkingDirectory.Name = "cmdBrowseWorkingDirectory"
        Me.cmdBrowseWorkingDirectory.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 43)
        Me.Label4.Text = "Material database file:"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 3
        '
        'txtMatDBFileName
        '
        Me.txtMatDBFileName.Location = New System.Drawing.Point(200, 40)
        Me.txtMatDBFileName.Size = New System.Drawing.Size(300, 20)
        Me.txtMatDBFileName.Name = "txtMatDBFileName"
        Me.txtMatDBFileName.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 71)
        Me.Label6.Text = "Command line interpreter:"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 5
        '
        'txtCommandLineInterpreter
        '
        Me.txtCommandLineInterpreter.Location = New System.Drawing.Point(200, 68)
        Me.txtCommandLineInterpreter.Size = New System.Drawing.Size(300, 20)
        Me.txtCommandLineInterpreter.Name = "txtCommandLineInterpreter"
        Me.txtCommandLineInterpreter.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 99)
        Me.Label8.Text = "iradina print level:"
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 7
        '
        'printLevel
        '
        Me.printLevel.Location = New System.Drawing.Point(200, 96)
        Me.printLevel.Size = New System.Drawing.Size(60, 20)
        Me.printLevel.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.printLevel.Name = "printLevel"
        Me.printLevel.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 127)
        Me.Label10.Text = "Status update frequency:"
        Me.Label10.Name = "Label10"
        Me.Label10.TabIndex = 9
        '
        'trackUpdateFrequency
        '
        Me.trackUpdateFrequency.Location = New System.Drawing.Point(200, 124)
        Me.trackUpdateFrequency.Size = New System.Drawing.Size(300, 20)
        Me.trackUpdateFrequency.Minimum = 1
        Me.trackUpdateFrequency.Maximum = 19
        Me.trackUpdateFrequency.Value = 4
        Me.trackUpdateFrequency.Name = "trackUpdateFrequency"
        Me.trackUpdateFrequency.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 169)
        Me.Label12.Text = "Terminal width (characters):"
        Me.Label12.Name = "Label12"
        Me.Label12.TabIndex = 11
        '
        'txtTerminalWidth
        '
        Me.txtTerminalWidth.Location = New System.Drawing.Point(200, 166)
        Me.txtTerminalWidth.Size = New System.Drawing.Size(60, 20)
        Me.txtTerminalWidth.Name = "txtTerminalWidth"
        Me.txtTerminalWidth.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 197)
        Me.Label14.Text = "Terminal height (lines):"
        Me.Label14.Name = "Label14"
        Me.Label14.TabIndex = 13
        '
        'txtTerminalHeight
        '
        Me.txtTerminalHeight.Location = New System.Drawing.Point(200, 194)
        Me.txtTerminalHeight.Size = New System.Drawing.Size(60, 20)
        Me.txtTerminalHeight.Name = "txtTerminalHeight"
        Me.txtTerminalHeight.TabIndex = 14
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 225)
        Me.Label16.Text = "Maximum output length (kB):"
        Me.Label16.Name = "Label16"
        Me.Label16.TabIndex = 15
        '
        'txtMaxOutputLength
        '
        Me.txtMaxOutputLength.Location = New System.Drawing.Point(200, 222)
        Me.txtMaxOutputLength.Size = New System.Drawing.Size(60, 20)
        Me.txtMaxOutputLength.Name = "txtMaxOutputLength"
        Me.txtMaxOutputLength.TabIndex = 16
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(12, 253)
        Me.Label18.Text = "iradina process priority:"
        Me.Label18.Name = "Label18"
        Me.Label18.TabIndex = 17
        '
        'cmbPriority
        '
        Me.cmbPriority.Location = New System.Drawing.Point(200, 250)
        Me.cmbPriority.Size = New System.Drawing.Size(160, 20)
        Me.cmbPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPriority.Items.AddRange(New Object() {"Normal", "Below normal", "Idle", "Above normal"})
        Me.cmbPriority.Name = "cmbPriority"
        Me.cmbPriority.TabIndex = 18
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 281)
        Me.Label20.Text = "iradina output filter:"
        Me.Label20.Name = "Label20"
        Me.Label20.TabIndex = 19
        '
        'cmbOutputFilter
        '
        Me.cmbOutputFilter.Location = New System.Drawing.Point(200, 278)
        Me.cmbOutputFilter.Size = New System.Drawing.Size(220, 20)
        Me.cmbOutputFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOutputFilter.Items.AddRange(New Object() {"Show all output", "Show only lines with errors", "Show only lines with errors (quiet)", "Show no output"})
        Me.cmbOutputFilter.Name = "cmbOutputFilter"
        Me.cmbOutputFilter.TabIndex = 20
        '
        'chkAutoLoadResults
        '
        Me.chkAutoLoadResults.AutoSize = True
        Me.chkAutoLoadResults.Location = New System.Drawing.Point(12, 306)
        Me.chkAutoLoadResults.Text = "Load results automatically when iradina has finished"
        Me.chkAutoLoadResults.UseVisualStyleBackColor = True
        Me.chkAutoLoadResults.Name = "chkAutoLoadResults"
        Me.chkAutoLoadResults.TabIndex = 21
        '
        'chkSkipParamterCheck
        '
        Me.chkSkipParamterCheck.AutoSize = True
        Me.chkSkipParamterCheck.Location = New System.Drawing.Point(12, 329)
        Me.chkSkipParamterCheck.Text = "Skip the parameter check before running iradina"
        Me.chkSkipParamterCheck.UseVisualStyleBackColor = True
        Me.chkSkipParamterCheck.Name = "chkSkipParamterCheck"
        Me.chkSkipParamterCheck.TabIndex = 22
        '
        'chkSingleFileMode
        '
        Me.chkSingleFileMode.AutoSize = True
        Me.chkSingleFileMode.Location = New System.Drawing.Point(12, 352)
        Me.chkSingleFileMode.Text = "Store projects as separate files (config, materials, structure, composition)"
        Me.chkSingleFileMode.UseVisualStyleBackColor = True
        Me.chkSingleFileMode.Name = "chkSingleFileMode"
        Me.chkSingleFileMode.TabIndex = 23
        '
        'chkStartIradinaInSeparateTerminal
        '
        Me.chkStartIradinaInSeparateTerminal.AutoSize = True
        Me.chkStartIradinaInSeparateTerminal.Location = New System.Drawing.Point(12, 375)
        Me.chkStartIradinaInSeparateTerminal.Text = "Start iradina in a separate terminal"
        Me.chkStartIradinaInSeparateTerminal.UseVisualStyleBackColor = True
        Me.chkStartIradinaInSeparateTerminal.Name = "chkStartIradinaInSeparateTerminal"
        Me.chkStartIradinaInSeparateTerminal.TabIndex = 24
        '
        'chkPlotSimpleLineProfileOnClick
        '
        Me.chkPlotSimpleLineProfileOnClick.AutoSize = True
        Me.chkPlotSimpleLineProfileOnClick.Location = New System.Drawing.Point(12, 398)
        Me.chkPlotSimpleLineProfileOnClick.Text = "Plot a simple line profile on click"
        Me.chkPlotSimpleLineProfileOnClick.UseVisualStyleBackColor = True
        Me.chkPlotSimpleLineProfileOnClick.Name = "chkPlotSimpleLineProfileOnClick"
        Me.chkPlotSimpleLineProfileOnClick.TabIndex = 25
        '
        'chkShowZeroLineInFields
        '
        Me.chkShowZeroLineInFields.AutoSize = True
        Me.chkShowZeroLineInFields.Location = New System.Drawing.Point(12, 421)
        Me.chkShowZeroLineInFields.Text = "Show the zero line in simple line profiles"
        Me.chkShowZeroLineInFields.UseVisualStyleBackColor = True
        Me.chkShowZeroLineInFields.Name = "chkShowZeroLineInFields"
        Me.chkShowZeroLineInFields.TabIndex = 26
        '
        'chkSkipCheckForExistingOutputFiles
        '
        Me.chkSkipCheckForExistingOutputFiles.AutoSize = True
        Me.chkSkipCheckForExistingOutputFiles.Location = New System.Drawing.Point(12, 444)
        Me.chkSkipCheckForExistingOutputFiles.Text = "Skip the check for existing output files"
        Me.chkSkipCheckForExistingOutputFiles.UseVisualStyleBackColor = True
        Me.chkSkipCheckForExistingOutputFiles.Name = "chkSkipCheckForExistingOutputFiles"
        Me.chkSkipCheckForExistingOutputFiles.TabIndex = 27
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(12, 475)
        Me.Label29.Text = "Lower result color (click to change):"
        Me.Label29.Name = "Label29"
        Me.Label29.TabIndex = 28
        '
        'lblLowerColor
        '
        Me.lblLowerColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLowerColor.Location = New System.Drawing.Point(200, 472)
        Me.lblLowerColor.Size = New System.Drawing.Size(60, 20)
        Me.lblLowerColor.Name = "lblLowerColor"
        Me.lblLowerColor.TabIndex = 29
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(12, 501)
        Me.Label31.Text = "Upper result color (click to change):"
        Me.Label31.Name = "Label31"
        Me.Label31.TabIndex = 30
        '
        'lblUpperColor
        '
        Me.lblUpperColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUpperColor.Location = New System.Drawing.Point(200, 498)
        Me.lblUpperColor.Size = New System.Drawing.Size(60, 20)
        Me.lblUpperColor.Name = "lblUpperColor"
        Me.lblUpperColor.TabIndex = 31
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(12, 527)
        Me.Label33.Text = "Path plot background (click to change):"
        Me.Label33.Name = "Label33"
        Me.Label33.TabIndex = 32
        '
        'lblPathBackColor
        '
        Me.lblPathBackColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPathBackColor.Location = New System.Drawing.Point(200, 524)
        Me.lblPathBackColor.Size = New System.Drawing.Size(60, 20)
        Me.lblPathBackColor.Name = "lblPathBackColor"
        Me.lblPathBackColor.TabIndex = 33
        '
        'grpDrink
        '
        Me.grpDrink.Controls.Add(Me.radCoffee)
        Me.grpDrink.Controls.Add(Me.radTea)
        Me.grpDrink.Location = New System.Drawing.Point(12, 550)
        Me.grpDrink.Size = New System.Drawing.Size(240, 45)
        Me.grpDrink.Text = "Preferred drink while iradina runs"
        Me.grpDrink.Name = "grpDrink"
        Me.grpDrink.TabIndex = 34
        '
        'radCoffee
        '
        Me.radCoffee.AutoSize = True
        Me.radCoffee.Location = New System.Drawing.Point(10, 19)
        Me.radCoffee.Text = "Coffee"
        Me.radCoffee.UseVisualStyleBackColor = True
        Me.radCoffee.Name = "radCoffee"
        Me.radCoffee.TabIndex = 35
        '
        'radTea
        '
        Me.radTea.AutoSize = True
        Me.radTea.Location = New System.Drawing.Point(100, 19)
        Me.radTea.Text = "Tea"
        Me.radTea.UseVisualStyleBackColor = True
        Me.radTea.Name = "radTea"
        Me.radTea.TabIndex = 36
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(334, 605)
        Me.cmdOK.Size = New System.Drawing.Size(96, 25)
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 37
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(438, 605)
        Me.cmdCancel.Size = New System.Drawing.Size(96, 25)
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 38
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(546, 642)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtWorkingDirectory)
        Me.Controls.Add(Me.cmdBrowseWorkingDirectory)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtMatDBFileName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtCommandLineInterpreter)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.printLevel)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.trackUpdateFrequency)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtTerminalWidth)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtTerminalHeight)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtMaxOutputLength)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.cmbPriority)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.cmbOutputFilter)
        Me.Controls.Add(Me.chkAutoLoadResults)
        Me.Controls.Add(Me.chkSkipParamterCheck)
        Me.Controls.Add(Me.chkSingleFileMode)
        Me.Controls.Add(Me.chkStartIradinaInSeparateTerminal)
        Me.Controls.Add(Me.chkPlotSimpleLineProfileOnClick)
        Me.Controls.Add(Me.chkShowZeroLineInFields)
        Me.Controls.Add(Me.chkSkipCheckForExistingOutputFiles)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.lblLowerColor)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.lblUpperColor)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.lblPathBackColor)
        Me.Controls.Add(Me.grpDrink)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmSettings"
        Me.Text = "Settings"
        CType(Me.printLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackUpdateFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDrink.ResumeLayout(False)
        Me.grpDrink.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtWorkingDirectory As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseWorkingDirectory As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtMatDBFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCommandLineInterpreter As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents printLevel As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents trackUpdateFrequency As System.Windows.Forms.TrackBar
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTerminalWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtTerminalHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtMaxOutputLength As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmbPriority As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmbOutputFilter As System.Windows.Forms.ComboBox
    Friend WithEvents chkAutoLoadResults As System.Windows.Forms.CheckBox
    Friend WithEvents chkSkipParamterCheck As System.Windows.Forms.CheckBox
    Friend WithEvents chkSingleFileMode As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartIradinaInSeparateTerminal As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlotSimpleLineProfileOnClick As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowZeroLineInFields As System.Windows.Forms.CheckBox
    Friend WithEvents chkSkipCheckForExistingOutputFiles As System.Windows.Forms.CheckBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblLowerColor As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lblUpperColor As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents lblPathBackColor As System.Windows.Forms.Label
    Friend WithEvents grpDrink As System.Windows.Forms.GroupBox
    Friend WithEvents radCoffee As System.Windows.Forms.RadioButton
    Friend WithEvents radTea As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
