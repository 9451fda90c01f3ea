''' <summary>
''' mainprogram.vb
''' Collection of subroutines that are responsible
''' for the basic program function.
'''</summary><remarks>
'''Read me
'''This is a collection of some mainprogram functions
'''</remarks>
Module modGeneral
    Public DebugText As New Text.StringBuilder
    Public DebugMessagesOn As Boolean
    Public DetailedDebugMessagesOn As Boolean = True
    Public TempDirectory As String
    Public GUI_Version As String = "1.1.3.0"
    Public Const GUI_VersionDate As String = "Aug 10th, 2023"
    Public Const GUI_VersionComment As String = ""
    Public Const CatchErrors As Boolean = True
    Public Const UseTheTimer As Boolean = True
    ''' <summary>
    ''' This is the Avogadro constant, per mole.
    ''' </summary>
    Public Const CONST_NA As Double = 6.02214179E+23
    ''' <summary>
    ''' Converts degrees to radians.
    ''' </summary>
    Public Const cDeg2rad As Double = Math.PI / 180
    Public ColorScaleUpperColor As Color
    Public ColorScaleLowerColor As Color
    ''' <summary>
    ''' Indices 0 to 3 are filled only by FillSomeLists, which must run before the array is read.
    ''' </summary>
    Public AvailableProcPrios(3) As ProcessPriorityClass


    ''' <summary>Sets a new status text of iraUI in status text of the GUI (ToolStripStatusText label in main window)</summary>
    ''' <remarks> call setstatus("new status") </remarks>
    Public Sub SetStatus(ByVal strStatus As String)
        With frmMain

            ' DoEvents lets the label repaint while the caller keeps the UI thread busy.
            .ToolStripStatusLabel.Text = strStatus
        End With

        ' delay a little bit
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Sub ConvertArrayStringToInteger(ByRef strArray() As String, ByRef IntArray() As Integer, ByVal Count As Integer)
        For n As Integer = 0 To Count - 1
            ' This uses the implicit VB conversion from String, so a non-numeric entry throws.
            ' Count must not exceed the length of either array.
            IntArray(n) = strArray(n)
        Next
    End Sub

    Public Sub ConvertArrayStringToDouble(ByRef strArray() As String, ByRef DblArray() As Double, ByVal Count As Integer)
        For n As Integer = 0 To Count - 1
            DblArray(n) = strArray(n)
        Next
    End Sub

    ''' <summary>Checks if file name has any directory structure in it. if not, it can be assumed that it has the directory of the last known file, which is passed to the routine </summary>
    Public Sub CheckAndCorrectDirectory(ByRef FileName As String, ByRef Directory As String)
        ' The directory is prefixed only when neither kind of separator occurs. For example,
        ' "a.txt" with "C:\data" becomes "C:\data\a.txt", and an empty name becomes "C:\data\".
        If InStr(FileName, "\") = 0 And InStr(FileName, "/") = 0 Then
            FileName = Directory & "\" & FileName
        End If
    End Sub

    ''' <summary>Asks user if and what to save, before closing the program</summary>
    ''' <remarks> - backup data
    ''' - call saveproject
    ''' - close iradina forms
    ''' - end program </remarks>
    Public Sub ExitProgram()
        ' A failing SaveSetting or Hide must not stop the exit, so errors are skipped.
        On Error Resume Next

        DebugMessage("Exiting program")

        ' save settings
        Call SaveSettings()

        ' ask user if he wants to save the file
        Dim MsgWindowReturn As MsgBoxResult = MsgBox("Do you want to save the project before exiting?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel)

        ' user does not want to cancel the closing
        If MsgWindowReturn <> vbCancel Then
            ' if requested, save project
            If MsgWindowReturn = vbYes Then
                ' if saving went wrong, dont close program
                If SaveClick(False) = False Then
                    ' Settings were already saved above, but the program keeps running if the
                    ' project save fails.
                    Exit Sub
                End If
            End If

            ' Positions are stored only in the Normal state, because a minimized or maximized
            ' window's Left and Top are not its restore position.
            If frmIonBeam.WindowState = FormWindowState.Normal Then
                SaveSetting("iraUI", "windows", "ion_beam_x", frmIonBeam.Left)
                SaveSetting("iraUI", "windows", "ion_beam_y", frmIonBeam.Top)
            End If
            frmIonBeam.Hide()


            If frmMaterials.WindowState = FormWindowState.Normal Then
                SaveSetting("iraUI", "windows", "materials_x", frmMaterials.Left)
                SaveSetting("iraUI", "windows", "materials_y", frmMaterials.Top)
            End If
            frmMaterials.Hide()


            If frmTargetStructure.WindowState = FormWindowState.Normal Then
                SaveSetting("iraUI", "windows", "target_x", frmTargetStructure.Left)
                SaveSetting("iraUI", "windows", "target_y", frmTargetStructure.Top)
            End If
            frmTargetStructure.Hide()

            If frmSimPars.WindowState = FormWindowState.Normal Then
                SaveSetting("iraUI", "windows", "sim_pars_x", frmSimPars.Left)
                SaveSetting("iraUI", "windows", "sim_pars_y", frmSimPars.Top)
            End If
            frmSimPars.Hide()

            If frmRunIradina.WindowState = FormWindowState.Normal Then
                SaveSetting("iraUI", "windows", "run_x", frmRunIradina.Left)
                SaveSetting("iraUI", "windows", "run_y", frmRunIradina.Top)
            End If
            frmRunIradina.Hide()

            If frmResultDisplayToolBox.WindowState = FormWindowState.Normal Then
                SaveSetting("iraUI", "windows", "resultdisplay_toolbox_x", frmResultDisplayToolBox.Left)
                SaveSetting("iraUI", "windows", "resultdisplay_toolbox_y", frmResultDisplayToolBox.Top)
            End If
            frmResultDisplayToolBox.Hide()


            If frmResultLoader.WindowState = FormWindowState.Normal Then
                SaveSetting("iraUI", "windows", "resultloader_x", frmResultLoader.Left)
                SaveSetting("iraUI", "windows", "resultloader_y", frmResultLoader.Top)
            End If
            frmResultLoader.Hide()

            If frmObjectBasedTarget.WindowState = FormWindowState.Normal Then
                SaveSetting("iraUI", "windows", "object_x", frmObjectBasedTarget.Left)
                SaveSetting("iraUI", "windows", "object_y", frmObjectBasedTarget.Top)
                SaveSetting("iraUI", "windows", "object_w", frmObjectBasedTarget.Width)
                SaveSetting("iraUI", "windows", "object_h", frmObjectBasedTarget.Height)
            End If
            frmObjectBasedTarget.Hide()

            ' This window is hidden but its position is not stored.
            frmAnalyzeResults.Hide()

            ' save main window sizes
            SaveSetting("iraUI", "windows", "width", frmMain.Width)
            SaveSetting("iraUI", "windows", "height", frmMain.Height)
            SaveSetting("iraUI", "windows", "left", frmMain.Left)
            ' The End statement after this stops the process at once, so anything that must run on
            ' shutdown has to come before it.
            SaveSetting("iraUI", "windows", "top", frmMain.Top)

            End
        End If

    End Sub

    ''' <summary>Loads each non-loaded child window after startup or project backup</summary>
    ''' <remarks> much shorter than defining them loaded in the options menue </remarks>
    Public Sub ShowWindows()
        ' MdiParent is set before Show so that each form opens inside the main window.
        frmIonBeam.MdiParent = frmMain
        frmIonBeam.Show()

        frmMaterials.MdiParent = frmMain
        frmMaterials.Show()

        frmSimPars.MdiParent = frmMain
        frmSimPars.Show()

        frmTargetStructure.MdiParent = frmMain
        frmTargetStructure.Show()

        frmRunIradina.MdiParent = frmMain
        frmRunIradina.Show()

        frmResultLoader.MdiParent = frmMain
        frmResultLoader.Show()

        frmResultDisplayToolBox.MdiParent = frmMain
        frmResultDisplayToolBox.Show()


    End Sub

    ''' <summary>Replaces any invalid characters in name string</summary>
    ''' <remarks> since otherwise iradina variable names will become invalid </remarks>
    Public Function SimplifyName(ByVal inStr As String) As String
        ' replaces ' ' and ':', ';' in strings

        inStr = Replace(inStr, " ", "_")
        ' For example, "My File: A" becomes "my_file__a".
        inStr = Replace(inStr, ":", "_")
        inStr = Replace(inStr, ";", "_")
        inStr = Replace(inStr, "\", "_")
        inStr = Replace(inStr, "/", "_")
        inStr = Replace(inStr, "?", "_")
        inStr = Replace(inStr, "*", "_")
        inStr = inStr.ToLower()

        Return inStr
    End Function


    ''' <summary> Brute force... refreshes a drawing form </summary>
    Public Sub ReDrawForm(ByVal form As Form)
        ' Moving the form by one pixel and back forces a new layout and redraw; the final position
        ' is unchanged.
        form.Left = form.Left + 1
        form.Left = form.Left - 1
    End Sub

    ''' <summary>The contents of this function are still copied in several procedures</summary>
    ''' <returns>String strSaveAs</returns>
    Public Function GetMeAFilenameForSaving(Optional ByVal strTitle As String = "Save as") As String
        DebugMessage("Ask filename ...", False)

        Dim Dialog As New SaveFileDialog
        Dim strSaveAs As String = ""

        ' Set the dialog's features
        Dialog.InitialDirectory = Project.HomeDir
        Dialog.OverwritePrompt = True
        Dialog.Title = strTitle


        ' Retrieve the filename
        If Dialog.ShowDialog = DialogResult.OK Then
            ' A cancelled dialog returns "", so callers must check for an empty string.
            strSaveAs = Dialog.FileName
        End If

        DebugMessage("finished")

        Return strSaveAs
    End Function

    ''' <summary>closes child windows, before project backup</summary>
    Public Sub UnloadChildren()
        On Error Resume Next
        ' unloads the child windows
        frmAnalyzeResults.Close()
        frmIonBeam.Close()
        frmMaterials.Close()
        frmRunIradina.Close()
        frmSimPars.Close()
        frmTargetStructure.Close()
        frmIntegratedView.Close()
        frmIradinaStatus.Close()
        frmObjectBasedTarget.Close()
        frmResultArrayDisplay.Close()
        frmToolBoxArrayMath.Close()
        frmResultDisplayToolBox.Close()
        frmResultLoader.Close()
    End Sub

    ''' <summary>
    ''' hides child window at startup
    ''' </summary>
    Public Sub HideChildWindows()
        ' hides child windows, before starting iradina

        On Error Resume Next

        ' Children are indexed from 0, hence n - 1. With no children the loop does not run.
        For n As Integer = 1 To frmMain.MdiChildren.Count
            frmMain.MdiChildren(n - 1).Hide()
        Next

    End Sub

    ''' <summary>
    ''' changes the toolbar appearance to make more buttons visible or show more details of the button tasks
    ''' </summary>
    Public Sub UpdateToolBar()
        'changes the toolbar appearance to the setting in main form

        Dim n As Integer

        DebugMessage("Update toolbar...")

        If Settings.HideToolBarText = True Then
            ' DisplayStyle and ImageScaling are set independently, so both settings apply to every
            ' item.
            For n = 0 To frmMain.ToolStrip.Items.Count - 1
                frmMain.ToolStrip.Items(n).DisplayStyle = ToolStripItemDisplayStyle.Image
            Next
        Else
            For n = 0 To frmMain.ToolStrip.Items.Count - 1
                frmMain.ToolStrip.Items(n).DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            Next
        End If

        If Settings.UseSmallSymbols Then
            For n = 0 To frmMain.ToolStrip.Items.Count - 1
                ' SizeToFit shrinks images to the strip's image size; None shows them at their own
                ' size.
                frmMain.ToolStrip.Items(n).ImageScaling = ToolStripItemImageScaling.SizeToFit
            Next
        Else
            For n = 0 To frmMain.ToolStrip.Items.Count - 1
                frmMain.ToolStrip.Items(n).ImageScaling = ToolStripItemImageScaling.None
            Next
        End If


        DebugMessage("finished")
    End Sub

    Public Sub UpdateInfoDialog()
        ' shows the actual version numbers from program
        With frmInfo
            .lblVersion.Text = "This is iraUI." & vbCrLf & "(c) by J. Doe 2023" & vbCrLf & "Institute for Solid State Physics, Example University" & vbCrLf & vbCrLf & "Version: " & GUI_Version & ", " & GUI_VersionDate & vbCrLf & vbCrLf & vbCrLf
        End With
    End Sub

    ''' <summary>
    ''' file: mainprogram.vb
    ''' function: Debug
    ''' purpose: informs user about the program activities by appending the message to the debug window
    ''' </summary>
    Public Sub DebugMessage(ByVal strMsg As String, Optional ByVal AppendNewLine As Boolean = True, Optional ByVal ShowInMsgBox As Boolean = False)

        ' debug window is toggled on by setting in frmoptions
        If DebugMessagesOn = False Then
            Exit Sub
        End If

        If ShowInMsgBox Then
            ' The message box appears only when DebugMessagesOn is True, because the check above
            ' returns first.
            MsgBox(strMsg)
        End If

        ' A time stamp is added only when the log already ends with a line feed, so the very first
        ' message has none. A message appended with AppendNewLine False is continued by the next
        ' message without a stamp.
        If DebugText.Length > 1 Then
            ' if last char of string is a line feed, add a time stamp
            If DebugText(DebugText.Length - 1) = ControlChars.Lf Then
                strMsg = Now.ToString("yyyy-MM-dd HH:mm:ss") & ": " & strMsg
            End If
        End If
        If AppendNewLine Then
            strMsg = strMsg & vbNewLine
        End If

        ' since debugging can be quite a performance killer, it can not
        ' be avoided that the debug text hits memory limit, thats why
        ' if it gets to big, just remove the starting at 10000 till end

        If DebugText.Length > 100000 Then
            ' Once the log passes 100000 characters, only its first 10000 are kept and everything
            ' after is dropped before the new message is appended. For example, a 100500-character
            ' log shrinks to 10000.
            DebugText.Remove(10000, DebugText.Length - 10000)
        End If

        DebugText.Append(strMsg)

        ' display to user
        With frmDebug
            ' this line is important
            .txtDebugField.Text = DebugText.ToString
            ' delay a little bit
            System.Windows.Forms.Application.DoEvents()
            ' this also helps...
            .txtDebugField.SelectionStart = Len(.txtDebugField.Text)
            .txtDebugField.ScrollToCaret()
        End With


    End Sub

    Public Sub DebugMessageDetail(ByVal strMsg As String, Optional ByVal AppendNewLine As Boolean = True)
        ' displays a debug message, triggered by the detailed debug mode

        ' detailed debugmessages are toggled on by setting in frmoptions
        If DetailedDebugMessagesOn = False Then
            Exit Sub
        End If

        ' DebugMessage returns early while DebugMessagesOn is False, so detailed messages also
        ' need the normal debug switch.
        DebugMessage(strMsg, AppendNewLine)
        System.Windows.Forms.Application.DoEvents()


    End Sub

    ''' <summary>tries to determine what the decimal separator by the used number format</summary>
    Public Function GetDecimalSeparator() As String
        ' The current culture formats 1.2 as "1.2" or "1,2", so the second character is the
        ' separator.
        Return Mid$((1.2).ToString, 2, 1)
    End Function

    Public Function GetDirectoryFromFileName(ByVal strFileName As String)
        ' gets the directory of a file path
        On Error Resume Next
        Dim strBack As String = ""
        Dim i As Integer

        i = Len(strFileName)
        Dim strChar As String
        ' This scans from the end for the last "\" or "/". "C:\a\b.txt" gives "C:\a", and a name
        ' without a separator gives "".
        While (i > 0)
            strChar = Mid(strFileName, i, 1)
            If strChar = "\" Or strChar = "/" Then
                strBack = Mid(strFileName, 1, i - 1)
                i = 0
            End If
            i = i - 1
        End While
        Return strBack
    End Function

    Public Function GetFileNameFromFullPath(ByVal strFileName As String)
        ' gets the file name of a full path
        On Error Resume Next
        Dim strBack As String = ""
        Dim i As Integer

        i = Len(strFileName)
        Dim strChar As String
        ' A name without any separator returns "" rather than the input. "C:\a\b.txt" gives
        ' "b.txt", and a trailing separator gives "".
        While (i > 0)
            strChar = Mid(strFileName, i, 1)
            If strChar = "\" Or strChar = "/" Then
                strBack = Mid(strFileName, i + 1)
                i = 0
            End If
            i = i - 1
        End While
        Return strBack
    End Function


    Public Sub SleepWait(ByVal interval As Integer)
        ' creates a small sleep
        Dim sw As New Stopwatch()
        sw.Start()
        ' This busy wait pumps messages, so event handlers can run during the wait. An interval of
        ' zero or less returns at once.
        Do While sw.ElapsedMilliseconds < interval
            Application.DoEvents()
        Loop
        sw.Stop()
    End Sub


    ''' <summary>Initialises some stings and lists</summary>
    ''' <remarks> returns iradinas supported process priorities</remarks>
    Public Sub FillSomeLists()
        ' An index into this array selects a priority, so reordering these entries changes what
        ' each index means.
        AvailableProcPrios(0) = ProcessPriorityClass.Normal
        AvailableProcPrios(1) = ProcessPriorityClass.BelowNormal
        AvailableProcPrios(2) = ProcessPriorityClass.Idle
        AvailableProcPrios(3) = ProcessPriorityClass.AboveNormal
    End Sub

    Public Function FontFromString(Input As String) As Font
        Dim fc As New FontConverter()
        ' The input must be in the form FontToString produces; any other string makes the
        ' converter throw.
        FontFromString = DirectCast(fc.ConvertFromString(Input), Font)
    End Function

    Public Function FontToString(Input As Font) As String
        ' prepares the font for storing it in a setting
        ' now express it as a string
        Dim fc As New FontConverter()
        FontToString = fc.ConvertToString(Input)
    End Function

    Public Sub UncheckMenuItemList(ByRef TMIList() As ToolStripMenuItem)
        For n = 0 To TMIList.Count - 1
            ' Entries that are Nothing are skipped, so the array may contain gaps.
            If Not IsNothing(TMIList(n)) Then
                TMIList(n).Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Under Mono a grid shows and hides both scroll bars without end when its columns fit only without the
    ''' vertical bar and its rows only without the horizontal one. Widening a column past the grid then keeps
    ''' the horizontal bar shown.
    ''' </summary>
    Public Sub WidenColumnPastScrollBarGap(ByVal Grid As DataGridView, ByVal Column As DataGridViewColumn)
        Dim Gap As Integer = Grid.Width
        Dim RowGap As Integer = Grid.Height - Grid.Rows.GetRowsHeight(DataGridViewElementStates.Visible)
        If Grid.ColumnHeadersVisible Then RowGap -= Grid.ColumnHeadersHeight
        For n = 0 To Grid.Columns.Count - 1
            If Grid.Columns(n).Visible Then Gap -= Grid.Columns(n).Width
        Next
        If Gap >= 0 And Gap < SystemInformation.VerticalScrollBarWidth And RowGap >= 0 And RowGap < SystemInformation.HorizontalScrollBarHeight Then
            Column.Width += Gap + 1
        End If
    End Sub

End Module
