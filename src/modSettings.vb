''' <summary>
''' Holds the program's user preferences in one shared structure and moves them between three
''' places: the settings form, this structure and the per-user store that VB's SaveSetting and
''' GetSetting use, under application "iraUI" and section "Settings". LoadSettings fills the
''' structure at startup, supplies defaults for missing or unusable values and pushes some of them
''' straight onto the status form, the main toolbar and the color-scale globals. DisplaySettings
''' copies the structure into the settings form. TakeOverSettings reads the edited controls back.
''' SaveSettings then writes the structure out. DisplaySettings and TakeOverSettings both recompute
''' the status timer interval, so the structure must already hold a nonzero UpdateFrequency when
''' either runs.
''' </summary>
Module modSettings
    ''' <summary>
    ''' The single shared instance that every routine in this module reads and writes; other parts
    ''' of the program read it through this public field.
    ''' </summary>
    Public Settings As strSettings

    ''' <summary>
    ''' The numeric values are what gets stored: Coffee is saved as 0 and Tea as 1 under the key
    ''' "PreferredDrink".
    ''' </summary>
    Public Enum Drinks
        Coffee
        Tea
    End Enum

    ''' <summary>
    ''' Plain value fields with no defaults of their own; LoadSettings is what gives unset entries
    ''' usable values.
    ''' </summary>
    Public Structure strSettings
        Dim iradinaWorkingDirectory As String
        Dim iradinaPrintLevel As Integer
        Dim MaterialDataBaseFileName As String
        Dim UpdateFrequency As Integer
        Dim AutoLoadResults As Boolean
        Dim SkipParameterCheck As Boolean
        Dim HideToolBar As Boolean
        Dim HideToolBarText As Boolean
        Dim UseSmallSymbols As Boolean
        Dim Drink As Drinks
        Dim TerminalWidth As Integer
        Dim TerminalHeight As Integer
        Dim SingleFileMode As Boolean
        Dim StandardLowerColor As System.Drawing.Color
        Dim StandardUpperColor As System.Drawing.Color
        Dim PathPlotBackColor As System.Drawing.Color
        Dim RunIradinaInSeparateTerminal As Boolean
        Dim CommandLineInterpreter As String
        Dim IradinaOutputFilter As Integer
        Dim IradinaDefaultPriority As Integer
        Dim iraOutputFont As String
        Dim iraOutputForeColor As Color
        Dim iraOutputBackColor As Color
        Dim iraOutputMaximumLength As Integer
        Dim PlotSimpleLineProfileOnClick As Boolean
        Dim ShowZeroLineOnSimpleProfiles As Boolean
        Dim SkipOutputDirectoryFileExistCheck As Boolean
    End Structure

    ''' <summary>
    ''' Only pushes values outward and changes nothing in Settings, except that it retimes the
    ''' status form's timer.
    ''' </summary>
    Public Function DisplaySettings() As Integer
        With frmSettings
            .txtWorkingDirectory.Text = Settings.iradinaWorkingDirectory
            .printLevel.Value = Settings.iradinaPrintLevel
            .txtMatDBFileName.Text = Settings.MaterialDataBaseFileName
            .trackUpdateFrequency.Value = Settings.UpdateFrequency
            .chkAutoLoadResults.Checked = Settings.AutoLoadResults
            .chkSkipParamterCheck.Checked = Settings.SkipParameterCheck
            ' The integers are implicitly converted to text here; TakeOverSettings parses them
            ' back with Val.
            .txtTerminalWidth.Text = Settings.TerminalWidth
            .txtTerminalHeight.Text = Settings.TerminalHeight
            ' The checkbox is the inverse of the setting, so a checked box means SingleFileMode is
            ' False; TakeOverSettings applies the same inversion.
            .chkSingleFileMode.Checked = Not Settings.SingleFileMode
            .lblLowerColor.BackColor = Settings.StandardLowerColor
            .lblUpperColor.BackColor = Settings.StandardUpperColor
            .lblPathBackColor.BackColor = Settings.PathPlotBackColor
            .chkStartIradinaInSeparateTerminal.Checked = Settings.RunIradinaInSeparateTerminal
            .txtCommandLineInterpreter.Text = Settings.CommandLineInterpreter
            .chkPlotSimpleLineProfileOnClick.Checked = Settings.PlotSimpleLineProfileOnClick
            .chkShowZeroLineInFields.Checked = Settings.ShowZeroLineOnSimpleProfiles
            .txtMaxOutputLength.Text = Settings.iraOutputMaximumLength
            .chkSkipCheckForExistingOutputFiles.Checked = Settings.SkipOutputDirectoryFileExistCheck
            ' A stored index at or beyond the number of list entries is not applied, and the combo
            ' box keeps whatever selection it already had.
            If Settings.IradinaDefaultPriority < .cmbPriority.Items.Count Then .cmbPriority.SelectedIndex = Settings.IradinaDefaultPriority
            If Settings.IradinaOutputFilter < .cmbOutputFilter.Items.Count Then .cmbOutputFilter.SelectedIndex = Settings.IradinaOutputFilter
            ' If Drink holds any value other than the two enum members, neither radio button is
            ' touched.
            If Settings.Drink = Drinks.Coffee Then .radCoffee.Checked = True
            If Settings.Drink = Drinks.Tea Then .radTea.Checked = True
        End With
        ' Converts updates per two seconds into a timer period in milliseconds; for example a
        ' frequency of 4 gives 2000 / 4 = 500 ms.
        frmIradinaStatus.stateTimer.Interval = 2000 / Settings.UpdateFrequency
        Return 0
    End Function

    ''' <summary>
    ''' The reverse of DisplaySettings; the font, the output colors and the toolbar flags are not on
    ''' this form's path and are left untouched.
    ''' </summary>
    Public Function TakeOverSettings()
        With frmSettings
            Settings.iradinaPrintLevel = .printLevel.Value
            Settings.iradinaWorkingDirectory = .txtWorkingDirectory.Text
            Settings.MaterialDataBaseFileName = .txtMatDBFileName.Text
            Settings.UpdateFrequency = .trackUpdateFrequency.Value
            Settings.AutoLoadResults = .chkAutoLoadResults.Checked
            Settings.SkipParameterCheck = .chkSkipParamterCheck.Checked
            ' Val reads only the leading number, so "120px" gives 120 and text with no leading
            ' digits gives 0; nothing here enforces a minimum terminal size.
            Settings.TerminalWidth = Val(.txtTerminalWidth.Text)
            Settings.TerminalHeight = Val(.txtTerminalHeight.Text)
            ' Inverted on purpose to match DisplaySettings: an unchecked box stores SingleFileMode
            ' as True.
            Settings.SingleFileMode = Not .chkSingleFileMode.Checked
            Settings.StandardLowerColor = .lblLowerColor.BackColor
            Settings.StandardUpperColor = .lblUpperColor.BackColor
            Settings.PathPlotBackColor = .lblPathBackColor.BackColor
            Settings.RunIradinaInSeparateTerminal = .chkStartIradinaInSeparateTerminal.Checked
            Settings.CommandLineInterpreter = .txtCommandLineInterpreter.Text
            ' SelectedIndex is -1 when nothing is selected, and that value is stored as it is.
            Settings.IradinaOutputFilter = .cmbOutputFilter.SelectedIndex
            Settings.IradinaDefaultPriority = .cmbPriority.SelectedIndex
            Settings.PlotSimpleLineProfileOnClick = .chkPlotSimpleLineProfileOnClick.Checked
            Settings.ShowZeroLineOnSimpleProfiles = .chkShowZeroLineInFields.Checked
            Settings.iraOutputMaximumLength = Val(.txtMaxOutputLength.Text)
            Settings.SkipOutputDirectoryFileExistCheck = .chkSkipCheckForExistingOutputFiles.Checked
            ' Here the floor is 1, whereas LoadSettings replaces the same out-of-range value with
            ' 64.
            If Settings.iraOutputMaximumLength < 1 Then Settings.iraOutputMaximumLength = 1
            ' If neither radio button is checked, Drink keeps its previous value.
            If .radCoffee.Checked Then Settings.Drink = Drinks.Coffee
            If .radTea.Checked Then Settings.Drink = Drinks.Tea
        End With
        ' Applies the new update frequency right away, using the same 2000 ms / frequency rule as
        ' DisplaySettings.
        frmIradinaStatus.stateTimer.Interval = 2000 / Settings.UpdateFrequency
        Return 0
    End Function

    ''' <summary>
    ''' Every value is written as text; colors are stored as their signed ARGB integer so that
    ''' Color.FromArgb can rebuild them exactly.
    ''' </summary>
    Public Function SaveSettings()
        SaveSetting("iraUI", "Settings", "iradinaWorkingDirectory", Settings.iradinaWorkingDirectory)
        SaveSetting("iraUI", "Settings", "iradinaPrintLevel", Settings.iradinaPrintLevel.ToString)
        SaveSetting("iraUI", "Settings", "MaterialDataBaseFileName", Settings.MaterialDataBaseFileName)
        SaveSetting("iraUI", "Settings", "UpdateFrequency", Settings.UpdateFrequency)
        ' Negating a Boolean in VB turns True (-1) into 1 and False into 0, so flags are stored as
        ' "1" or "0"; LoadSettings undoes this with -CInt(Val(...)).
        SaveSetting("iraUI", "Settings", "AutoLoadResults", -Settings.AutoLoadResults)
        SaveSetting("iraUI", "Settings", "SkipParameterCheck", -Settings.SkipParameterCheck)
        SaveSetting("iraUI", "Settings", "HideToolBar", -Settings.HideToolBar)
        SaveSetting("iraUI", "Settings", "HideToolBarText", -Settings.HideToolBarText)
        SaveSetting("iraUI", "Settings", "UseSmallSymbols", -Settings.UseSmallSymbols)
        ' Stored as the enum's integer value.
        SaveSetting("iraUI", "Settings", "PreferredDrink", Settings.Drink)
        SaveSetting("iraUI", "Settings", "TerminalWidth", Settings.TerminalWidth)
        SaveSetting("iraUI", "Settings", "TerminalHeight", Settings.TerminalHeight)
        SaveSetting("iraUI", "Settings", "SingleFileMode", -Settings.SingleFileMode)
        SaveSetting("iraUI", "Settings", "RunIradinaInSeparateTerminal", -Settings.RunIradinaInSeparateTerminal)
        SaveSetting("iraUI", "Settings", "PlotSimpleLineProfileOnClick", -Settings.PlotSimpleLineProfileOnClick)
        SaveSetting("iraUI", "Settings", "ShowZeroLineOnSimpleProfiles", -Settings.ShowZeroLineOnSimpleProfiles)
        SaveSetting("iraUI", "Settings", "SkipOutputDirectoryFileExistCheck", -Settings.SkipOutputDirectoryFileExistCheck)
        ' The key names start with "Result" rather than matching the field names; LoadSettings
        ' reads these same keys twice, once for Settings and once for the color-scale globals.
        SaveSetting("iraUI", "Settings", "ResultUpperColor", Settings.StandardUpperColor.ToArgb)
        SaveSetting("iraUI", "Settings", "ResultLowerColor", Settings.StandardLowerColor.ToArgb)
        SaveSetting("iraUI", "Settings", "PathPlotBackColor", Settings.PathPlotBackColor.ToArgb)
        SaveSetting("iraUI", "Settings", "CommandLineInterpreter", Settings.CommandLineInterpreter)
        SaveSetting("iraUI", "Settings", "IradinaOutputFilter", Settings.IradinaOutputFilter)
        SaveSetting("iraUI", "Settings", "IradinaDefaultPriority", Settings.IradinaDefaultPriority)
        SaveSetting("iraUI", "Settings", "iraOutputFont", Settings.iraOutputFont)
        SaveSetting("iraUI", "Settings", "iraOutputForeColor", Settings.iraOutputForeColor.ToArgb)
        SaveSetting("iraUI", "Settings", "iraOutputBackColor", Settings.iraOutputBackColor.ToArgb)
        SaveSetting("iraUI", "Settings", "iraOutputMaximumLength", Settings.iraOutputMaximumLength)
        Return 0
    End Function

    ''' <summary>
    ''' With On Error Resume Next, any line that fails is skipped and that field keeps its earlier
    ''' value. Every read passes "" as the fallback, so a missing key parses through Val as 0 and
    ''' fields default to 0 or False unless a branch below sets something else.
    ''' </summary>
    Public Function LoadSettings()
        On Error Resume Next
        Settings.iradinaWorkingDirectory = GetSetting("iraUI", "Settings", "iradinaWorkingDirectory", "")
        Settings.iradinaPrintLevel = Val(GetSetting("iraUI", "Settings", "iradinaPrintLevel", ""))
        Settings.MaterialDataBaseFileName = GetSetting("iraUI", "Settings", "MaterialDataBaseFileName", "")
        ' Reverses the save encoding: "1" becomes -1, which converts to True, while a missing key
        ' becomes 0, which converts to False.
        Settings.AutoLoadResults = -CInt(Val(GetSetting("iraUI", "Settings", "AutoLoadResults", "")))
        Settings.SkipParameterCheck = -CInt(Val(GetSetting("iraUI", "Settings", "SkipParameterCheck", "")))
        Settings.HideToolBar = -CInt(Val(GetSetting("iraUI", "Settings", "HideToolBar", "")))
        Settings.HideToolBarText = -CInt(Val(GetSetting("iraUI", "Settings", "HideToolBarText", "")))
        Settings.UseSmallSymbols = -CInt(Val(GetSetting("iraUI", "Settings", "UseSmallSymbols", "")))
        Settings.RunIradinaInSeparateTerminal = -CInt(Val(GetSetting("iraUI", "Settings", "RunIradinaInSeparateTerminal", "")))
        Settings.PlotSimpleLineProfileOnClick = -CInt(Val(GetSetting("iraUI", "Settings", "PlotSimpleLineProfileOnClick", "")))
        Settings.ShowZeroLineOnSimpleProfiles = -CInt(Val(GetSetting("iraUI", "Settings", "ShowZeroLineOnSimpleProfiles", "")))
        Settings.SkipOutputDirectoryFileExistCheck = -CInt(Val(GetSetting("iraUI", "Settings", "SkipOutputDirectoryFileExistCheck", "")))
        ' The number is converted to the enum without checking that it falls within Coffee or Tea.
        Settings.Drink = Val(GetSetting("iraUI", "Settings", "PreferredDrink", ""))
        Settings.TerminalWidth = Val(GetSetting("iraUI", "Settings", "TerminalWidth", ""))
        Settings.TerminalHeight = Val(GetSetting("iraUI", "Settings", "TerminalHeight", ""))
        Settings.iraOutputMaximumLength = Val(GetSetting("iraUI", "Settings", "iraOutputMaximumLength", ""))
        ' A missing or nonpositive value falls back to 64. The capacity below is that number times
        ' 1024 characters, so the default reserves 65536.
        If Settings.iraOutputMaximumLength < 1 Then Settings.iraOutputMaximumLength = 64
        iraOutputText.Capacity = Settings.iraOutputMaximumLength * 1024

        ' Used only when nothing has been saved: the program's own folder is chosen if iradina.exe
        ' sits there. Otherwise the user is offered a file picker, and the directory of the chosen
        ' file becomes the working directory.
        If Settings.iradinaWorkingDirectory = "" Then
            If My.Computer.FileSystem.FileExists(Application.StartupPath & "\iradina.exe") Then
                Settings.iradinaWorkingDirectory = Application.StartupPath
            Else
                If MsgBox("The executable file 'iradina.exe' was not found. Do you want to tell me where it is?" & vbCrLf & "Otherwise you cannot perform simulations.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    ' Set before the dialog opens so that cancelling it still leaves the startup
                    ' folder rather than an empty path.
                    Settings.iradinaWorkingDirectory = Application.StartupPath
                    Dim dial As New OpenFileDialog
                    dial.Filter = "iradina executable (iradina.exe)|iradina.exe"
                    dial.InitialDirectory = Application.StartupPath
                    If dial.ShowDialog = DialogResult.OK Then
                        Settings.iradinaWorkingDirectory = GetDirectoryFromFileName(dial.FileName)
                    End If
                End If
            End If
        End If

        Dim tempString As String
        'Font and color for iraOutputText
        Settings.iraOutputFont = GetSetting("iraUI", "Settings", "iraOutputFont", "")
        ' With no saved font, the textbox's current font is recorded as a FontConverter string, so
        ' the next SaveSettings writes a usable value; a saved string is applied to the textbox
        ' instead.
        If Len(Settings.iraOutputFont) = 0 Then
            Dim fCon As New FontConverter
            Settings.iraOutputFont = fCon.ConvertToString(frmIradinaStatus.txtIraOutput.Font)
        Else
            frmIradinaStatus.txtIraOutput.Font = FontFromString(Settings.iraOutputFont).Clone   'Font being set here
        End If

        tempString = GetSetting("iraUI", "Settings", "iraOutputForeColor", "")
        If Len(tempString) > 0 Then
            ' The saved signed ARGB integer is restored; white text on black is the default when
            ' the key is absent.
            Settings.iraOutputForeColor = System.Drawing.Color.FromArgb(Val(tempString))
        Else
            Settings.iraOutputForeColor = System.Drawing.Color.White
        End If
        frmIradinaStatus.txtIraOutput.ForeColor = Settings.iraOutputForeColor

        tempString = GetSetting("iraUI", "Settings", "iraOutputBackColor", "")
        If Len(tempString) > 0 Then
            Settings.iraOutputBackColor = System.Drawing.Color.FromArgb(Val(tempString))
        Else
            Settings.iraOutputBackColor = System.Drawing.Color.Black
        End If
        frmIradinaStatus.txtIraOutput.BackColor = Settings.iraOutputBackColor

        'Load upper and lower result colors
        tempString = GetSetting("iraUI", "Settings", "ResultLowerColor", "")
        If Len(tempString) > 0 Then
            Settings.StandardLowerColor = System.Drawing.Color.FromArgb(Val(tempString))
        Else
            Settings.StandardLowerColor = System.Drawing.Color.Black
        End If

        tempString = GetSetting("iraUI", "Settings", "ResultUpperColor", "")
        If Len(tempString) > 0 Then
            Settings.StandardUpperColor = System.Drawing.Color.FromArgb(Val(tempString))
        Else
            Settings.StandardUpperColor = System.Drawing.Color.Yellow
        End If

        ' Unlike the other colors this one has no explicit fallback: a missing key gives
        ' FromArgb(0), which is fully transparent black.
        Settings.PathPlotBackColor = System.Drawing.Color.FromArgb(Val(GetSetting("iraUI", "Settings", "PathPlotBackColor", "")))
        Settings.IradinaOutputFilter = Val(GetSetting("iraUI", "Settings", "IradinaOutputFilter", ""))
        Settings.IradinaDefaultPriority = Val(GetSetting("iraUI", "Settings", "IradinaDefaultPriority", ""))

        tempString = GetSetting("iraUI", "Settings", "CommandLineInterpreter", "")
        If Len(tempString) > 0 Then
            Settings.CommandLineInterpreter = tempString
        Else
            Settings.CommandLineInterpreter = "cmd.exe"
        End If

        ' The global color-scale colors come from the same keys as StandardUpperColor and
        ' StandardLowerColor. They are changed only when a value was saved, so otherwise they keep
        ' whatever they held before.
        tempString = GetSetting("iraUI", "Settings", "ResultUpperColor", "")
        If Len(tempString) > 0 Then
            ColorScaleUpperColor = Color.FromArgb(Val(tempString))
        End If

        tempString = GetSetting("iraUI", "Settings", "ResultLowerColor", "")
        If Len(tempString) > 0 Then
            ColorScaleLowerColor = Color.FromArgb(Val(tempString))
        End If


        ' Set only when the key exists; any nonzero number, including the saved "1", converts to
        ' True.
        tempString = GetSetting("iraUI", "Settings", "SingleFileMode", "")
        If Len(tempString) > 0 Then
            Settings.SingleFileMode = CInt(Val(tempString))
        End If

        ' The toolbar flags are pushed onto the main form's menu checks before UpdateToolBar runs,
        ' so it sees the loaded state.
        frmMain.ToolStripHideText.Checked = Settings.HideToolBarText
        frmMain.ToolStripUseSmallSymbols.Checked = Settings.UseSmallSymbols
        UpdateToolBar()

        If Settings.MaterialDataBaseFileName = "" Then Settings.MaterialDataBaseFileName = Application.StartupPath & "\MatDB.in"

        ' Read near the end and clamped to the settings trackbar's Minimum and Maximum, so
        ' DisplaySettings can assign it to the trackbar without going out of range.
        Settings.UpdateFrequency = Val(GetSetting("iraUI", "Settings", "UpdateFrequency", ""))
        If Settings.UpdateFrequency < frmSettings.trackUpdateFrequency.Minimum Then Settings.UpdateFrequency = frmSettings.trackUpdateFrequency.Minimum
        If Settings.UpdateFrequency > frmSettings.trackUpdateFrequency.Maximum Then Settings.UpdateFrequency = frmSettings.trackUpdateFrequency.Maximum

        ' A missing or nonpositive terminal size falls back to 80 columns by 30 rows.
        If Settings.TerminalWidth < 1 Then Settings.TerminalWidth = 80
        If Settings.TerminalHeight < 1 Then Settings.TerminalHeight = 30

        Return 0
    End Function
End Module
