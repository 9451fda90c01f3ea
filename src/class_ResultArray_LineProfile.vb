''' <summary>
''' Collects several line profiles, each sampled from a 3D data array along the same straight
''' segment, and plots them as coloured curves against sample index. InitStartEndPoint fixes the
''' segment and its length, and NumberOfPoints must be set before AddAProfile is called. AddAProfile
''' sizes a new profile to that count, samples the source through LoadDataToAProfile, raises DataMax
''' and rescales the plot. UpdateMe fills two menus that list normal-data arrays: one adds a
''' profile, the other draws the segment onto another array's image. MakeLineDataContextMenu
''' rebuilds the removal menu. Profiles and NextFreeProfile form a packed list that the display,
''' export and data grid code all read.
''' </summary>
Public Class class_ResultArray_LineProfile
    Inherits class_ResultArray

    ''' <summary>
    ''' One sampled curve, together with its source, its legend text and the drawing objects used by
    ''' the plot and the menus.
    ''' </summary>
    Public Structure LineProfile
        ''' <summary>
        ''' Holds exactly NumberOfPoints samples, sized by AddAProfile at the moment the profile is
        ''' created.
        ''' </summary>
        Dim Data() As Double
        Dim strSourceFileName As String
        Dim strDescription As String  'e.g. Waist plot
        Dim SourceArrayIndex As Integer
        Dim SourceArrayPointer As class_ResultArray_NormalData
        ''' <summary>
        ''' The pen colour also serves as the legend swatch in the data grid and as the menu icon
        ''' colour.
        ''' </summary>
        Dim myPen As Pen
        ''' <summary>
        ''' The bitmap and its Graphics are kept so that the next menu rebuild can dispose of them.
        ''' </summary>
        Dim myColorBitMap As Bitmap
        Dim myColorBitMapGr As Graphics
        ''' <summary>
        ''' HandleRemoveLineDataMenuClick compares this item by reference to find the profile that
        ''' was clicked.
        ''' </summary>
        Dim ContextMenuItem As ToolStripMenuItem
    End Structure

    ''' <summary>
    ''' Only entries 0 to NextFreeProfile-1 are valid. The array can be longer, because removal
    ''' shrinks the count but not the array.
    ''' </summary>
    Private Profiles() As LineProfile
    Private NextFreeProfile As Integer
    ''' <summary>
    ''' StartPoint and EndPoint are 3D coordinates used for sampling and export. The 2D copies are
    ''' used only to draw the segment over another array's image.
    ''' </summary>
    Public StartPoint(2) As Double
    Public EndPoint(2) As Double
    Public StartPoint2d As PointF
    Public EndPoint2d As PointF
    Public NumberOfPoints As Integer
    Public WidthInNm As Double
    ''' <summary>
    ''' Largest sample seen so far across all profiles. It is only ever raised, never lowered on
    ''' removal, and it gives the top of the y axis.
    ''' </summary>
    Public DataMax As Double = 0
    Public SourceSelectedPlane As PlaneNames
    Public SourceSelectedThirdIndex As Integer
    ''' <summary>
    ''' The eight colours set in InitLineColors match this count. InitLineColors has to run before
    ''' AddAProfile builds a pen from LineColor.
    ''' </summary>
    Public Shared LineColorCount = 8
    Public Shared LineColor(LineColorCount - 1) As Color
    ''' <summary>
    ''' Counts every profile ever added and is never decremented. Taken Mod LineColorCount, it
    ''' cycles colours: the ninth profile (index 8) gets 8 Mod 8 = 0, which is blue again.
    ''' </summary>
    Public CurrentColorIndex As Integer = 0

    Public Shared Sub InitLineColors()
        LineColor(0) = Color.Blue
        LineColor(1) = Color.Red
        LineColor(2) = Color.Green
        LineColor(3) = Color.Black
        LineColor(4) = Color.LightBlue
        LineColor(5) = Color.Yellow
        LineColor(6) = Color.LightGreen
        LineColor(7) = Color.Gray
    End Sub

    ''' <summary>
    ''' Copies the three coordinates element by element, so the caller's arrays are not shared.
    ''' WidthInNm is then set from VectorGetDistance of the two points.
    ''' </summary>
    Public Sub InitStartEndPoint(ByVal StartP() As Double, ByVal EndP() As Double)
        Dim loopcount As Integer
        For loopcount = 0 To 2
            StartPoint(loopcount) = StartP(loopcount)
            EndPoint(loopcount) = EndP(loopcount)
        Next
        WidthInNm = VectorGetDistance(StartP, EndP)
    End Sub

    ''' <summary>
    ''' Does nothing, because profile data comes from other arrays through AddAProfile rather than
    ''' from a file.
    ''' </summary>
    Public Overrides Sub LoadArray(ByVal strFileName As String, Optional ByVal DataTypeNumber As Integer = 0, Optional ByVal KeepOldData As Boolean = False, Optional ByVal AddingFactor As Double = 1, Optional ByVal SkipLoadFile As Boolean = False)

    End Sub


    Public Overrides Sub InitStuff(Optional ByVal InitString As String = "")
        MyBase.InitStuff("")

        ' Starts with one empty slot, so the first AddAProfile finds room without growing the
        ' array.
        ReDim Profiles(0)

        AutoRedraw = True 'make sure we have autoredraw on

        'change main menue
        MyWindow.Complete3dArrayToolStripMenuItem.Visible = False
        MyWindow.CurrentPlaneToolStripMenuItem.Visible = False
        MyWindow.AddLineDataToolStripMenuItem.Visible = True
        MyWindow.CreateLineProfileToolStripMenuItem.Visible = False
        MyWindow.ArrayMathToolStripMenuItem.Visible = False
        MyWindow.ReloadDataFromFileToolStripMenuItem.Visible = False

        ArrayType = ArrayTypes.AT_LINE_PROFILE 'line profile
    End Sub

    ''' <summary>
    ''' Draws each profile as a polyline with x running from 0 to NumberOfPoints-1, one unit per
    ''' sample. Y is the value, or its SafeLog10 when log scale is on. Returns 0 on success and -1
    ''' through the error handler.
    ''' </summary>
    Public Overrides Function DisplayPlane()
        Dim loopcount As Integer
        Dim loopindex As Integer
        Dim LastPoint As System.Drawing.PointF
        Dim ThisPoint As System.Drawing.PointF
        Dim NewValue As Double
        'OK, first clear old data
        'Clear Display
        On Error GoTo errHandler

        ' Drawing a white rectangle over the whole plot area wipes the previous curves.
        ResultImage.DrawRect(ResultImage.Origin, ResultImage.MaxPoint, Pens.White)
        ' The y maximum is re-derived from DataMax on every call, so switching log scale rescales
        ' the axis in the same way as the values.
        If UseLogScale Then ResultImage.MaxPoint.Y = SafeLog10(DataMax) Else ResultImage.MaxPoint.Y = DataMax
        ResultImage.CreateCoordScaling()

        For loopcount = 0 To NextFreeProfile - 1
            LastPoint.X = 0
            ' The first sample sits at x = 0, and the inner loop draws NumberOfPoints-1 segments.
            ' For example, 100 points give 99 segments ending at x = 99, which matches the
            ' MaxPoint.X set in ReInitDisplayPlane.
            NewValue = Profiles(loopcount).Data(0)
            If UseLogScale Then NewValue = SafeLog10(NewValue)
            LastPoint.Y = NewValue
            For loopindex = 1 To NumberOfPoints - 1
                ThisPoint.X = LastPoint.X + 1
                NewValue = Profiles(loopcount).Data(loopindex)
                If UseLogScale Then NewValue = SafeLog10(NewValue)
                ThisPoint.Y = NewValue
                ResultImage.DrawLine(LastPoint, ThisPoint, Profiles(loopcount).myPen)
                LastPoint.X = ThisPoint.X
                LastPoint.Y = ThisPoint.Y
            Next
        Next

        ResultPlaneHasBeenDisplayed = True

        Return 0

errHandler:
        On Error Resume Next
        DebugMessage("failed!", True, False)
        frmMain.Cursor = Cursors.Default
        Return -1
    End Function

    Public Overrides Function TakeOverPropsFromLocalProject()
        Return 0
    End Function


    Public Overrides Function PlotLineProfile(ByVal LinePos As Double, Optional ByVal DrawZeroLine As Boolean = False)
        Return 0
    End Function

    Public Overrides Function ExportPlane(ByVal fName As String)
        Return 0
    End Function


    ''' <summary>
    ''' Writes tab-separated text in three parts: comment lines with the start and end coordinates,
    ''' a header naming each profile's source file, then one row per sample. Each row holds the
    ''' position in nm followed by every profile's value. Returns 0.
    ''' </summary>
    Public Overrides Function ExportLineProfile(ByVal fName As String)
        Dim fsWrite As System.IO.FileStream
        Dim sWrite As System.IO.StreamWriter
        fsWrite = New System.IO.FileStream(fName, IO.FileMode.Create, IO.FileAccess.Write)
        sWrite = New System.IO.StreamWriter(fsWrite)

        Dim loopcount As Integer
        Dim strW As String
        strW = "# Line profiles exported by iraUI"
        sWrite.WriteLine(strW)
        'header line data:
        strW = "# Start position of line: "
        strW &= vbTab & "X: " & StartPoint(0).ToString("g4")
        strW &= vbTab & "Y: " & StartPoint(1).ToString("g4")
        strW &= vbTab & "Z: " & StartPoint(2).ToString("g4")
        sWrite.WriteLine(strW)

        strW = "# End position of line: "
        strW &= vbTab & "X: " & EndPoint(0).ToString("g4")
        strW &= vbTab & "Y: " & EndPoint(1).ToString("g4")
        strW &= vbTab & "Z: " & EndPoint(2).ToString("g4")
        sWrite.WriteLine(strW)

        ' The embedded vbCrLf makes this one WriteLine produce two lines: "# Line data:" and the
        ' "#[nm]" column header.
        strW = "# Line data:" & vbCrLf & "#[nm]"
        For loopcount = 0 To NextFreeProfile - 1
            strW &= vbTab & Profiles(loopcount).strSourceFileName
        Next
        sWrite.WriteLine(strW)

        'write data to file
        Dim loopindex As Integer
        Dim LinePosition As Double
        For loopindex = 0 To NumberOfPoints - 1
            ' Uses the same fraction as the sampling in LoadDataToAProfile. With a width of 10 nm
            ' and 100 points, the positions are 0, 0.1, … 9.9.
            LinePosition = WidthInNm * loopindex / NumberOfPoints
            strW = LinePosition.ToString("g4")
            For loopcount = 0 To NextFreeProfile - 1
                ' The values are converted by concatenation, not with "g4", so they are not
                ' shortened to four significant digits like the coordinates.
                strW &= vbTab & Profiles(loopcount).Data(loopindex)
            Next
            sWrite.WriteLine(strW)
        Next

        sWrite.Close()
        fsWrite.Close()
        Return 0
    End Function

    Public Overrides Function Export3DArray(ByVal fName As String)
        Return 0
    End Function

    Public Overrides Sub ShowPointInfo(ByRef InfoPoint As System.Drawing.PointF, ByRef strTarget As String)
        'OK, display values at postion X,Y
        On Error GoTo errHandler

        strTarget = ""

errHandler:
    End Sub


    Public Overrides Sub DisplayDataInToolBox(Optional ByVal DoNotCallMyBaseFunction As Boolean = False)
        If DoNotCallMyBaseFunction = False Then
            MyBase.DisplayDataInToolBox(False)
        End If
        BlockAutoRedraw = True
        BlockAutoRedraw = False
    End Sub

    ''' <summary>
    ''' Row 0 is a title row, followed by one row per profile. The first cell is coloured with the
    ''' profile's pen as a legend, and the second holds its description. The resize loop runs to
    ''' NextFreeProfile inclusive, which covers the title row plus every profile row.
    ''' </summary>
    Public Overrides Sub WriteArrayPropertiesToDataGrid(ByRef dGrid As System.Windows.Forms.DataGridView)
        With dGrid
            Dim LoopIndex As Integer
            .Rows.Clear()
            .Rows.Add(1)
            .Rows(0).Cells(0).Value = "Data:"
            .Rows(0).Cells(1).Value = "Line profiles"
            If NextFreeProfile > 0 Then
                .Rows.Add(NextFreeProfile)
                For LoopIndex = 0 To NextFreeProfile - 1
                    .Rows(LoopIndex + 1).Cells(0).Value = ""
                    .Rows(LoopIndex + 1).Cells(0).Style.BackColor = Profiles(LoopIndex).myPen.Color
                    .Rows(LoopIndex + 1).Cells(1).Value = Profiles(LoopIndex).strDescription
                Next
            End If

            For LoopIndex = 0 To NextFreeProfile
                .AutoResizeRow(LoopIndex)
            Next
            .AutoResizeColumns()
        End With
    End Sub

    Public Overrides Function CreateArrayName()
        ArrayName = "Line profile"
        Return 0
    End Function

    ''' <summary>
    ''' Rebuilds both dropdowns from the current list of normal-data arrays. Handlers are attached
    ''' again because Clear discards the old items. The click handlers read the array index back
    ''' with Val from the start of the item text.
    ''' </summary>
    Public Overrides Sub UpdateMe()
        'first remove old items in list
        MyWindow.AddLineDataToolStripMenuItem.DropDownItems.Clear()
        MyWindow.ShowLineInPlotToolStripMenuItem.DropDownItems.Clear()
        Dim ArrayNames() As String
        Dim loopcount As Integer

        ArrayNames = class_ResultArray.GetArrayList(DataTypes.DT_Normal)
        For loopcount = 0 To ArrayNames.Count - 1
            MyWindow.AddLineDataToolStripMenuItem.DropDownItems.Add(ArrayNames(loopcount))
            ' Attaching the handler by position works because the list was cleared, so index
            ' loopcount is the item just added.
            AddHandler MyWindow.AddLineDataToolStripMenuItem.DropDownItems(loopcount).Click, AddressOf HandleAddLineDataMenuClick
            MyWindow.ShowLineInPlotToolStripMenuItem.DropDownItems.Add(ArrayNames(loopcount))
            AddHandler MyWindow.ShowLineInPlotToolStripMenuItem.DropDownItems(loopcount).Click, AddressOf HandleShowLineInPlotMenuClick
        Next
    End Sub

    ''' <summary>
    ''' Appends a profile sampled from ListOfResultArrays(SourceArrayIndex) and refuses any array
    ''' that is not normal data.
    ''' </summary>
    Public Sub AddAProfile(ByVal SourceArrayIndex As Integer)
        On Error GoTo errHandler
        'add a profile
        If TypeOf (class_ResultArray.ListOfResultArrays(SourceArrayIndex)) Is class_ResultArray_NormalData = False Then
            DebugMessage("Error: line profiles can only be created from data arrays. " & SourceArrayIndex & " is none.", True, False)
            Exit Sub
        End If

        ' The array grows by one slot only when it is full. A slot left empty by RemoveAProfile is
        ' reused without a ReDim.
        If Profiles.Count < NextFreeProfile + 1 Then ReDim Preserve Profiles(NextFreeProfile)
        ReDim Profiles(NextFreeProfile).Data(NumberOfPoints - 1)
        Profiles(NextFreeProfile).SourceArrayIndex = SourceArrayIndex
        Profiles(NextFreeProfile).SourceArrayPointer = ListOfResultArrays(SourceArrayIndex)
        Profiles(NextFreeProfile).strSourceFileName = ListOfResultArrays(SourceArrayIndex).FileName
        Profiles(NextFreeProfile).strDescription = SourceArrayIndex & ": " & ListOfResultArrays(SourceArrayIndex).ArrayName
        ' The pen is 2 pixels wide. For example, CurrentColorIndex 9 gives 9 Mod 8 = 1, which is
        ' red.
        Profiles(NextFreeProfile).myPen = New Pen(LineColor(CurrentColorIndex Mod LineColorCount), 2)
        ' The data is loaded before the count is raised. An error jumps to errHandler with the
        ' count unchanged, so the slot is reused.
        LoadDataToAProfile(NextFreeProfile)
        NextFreeProfile += 1
        CurrentColorIndex += 1
        ' The removal menu is rebuilt after the count is raised, so it includes the new profile.
        MakeLineDataContextMenu()

        DisplayDataInToolBox(False)
        DoAutoRedraw()
        Exit Sub
errHandler:
        MsgBox("Error while sampling the line profile from array " & SourceArrayIndex & ".", MsgBoxStyle.Critical)
    End Sub

    Public Sub RemoveAProfile(ByVal ProfileIndex As Integer)
        'delete unwanted profile
        If ProfileIndex = NextFreeArray - 1 Then Profiles(ProfileIndex) = Nothing
        Dim loopcount As Integer
        ' Shifting later entries down keeps the list packed. With three profiles, removing index 0
        ' moves 1 to 0 and 2 to 1, leaving the count at 2.
        For loopcount = ProfileIndex To NextFreeProfile - 2
            Profiles(loopcount) = Profiles(loopcount + 1)
        Next
        ' After the shift, the last slot duplicates its predecessor, so it is reset to an empty
        ' structure.
        Profiles(NextFreeProfile - 1) = Nothing
        NextFreeProfile -= 1
        ' The menu is rebuilt because the indexes of the remaining profiles have changed.
        MakeLineDataContextMenu()
        DisplayDataInToolBox(False)
        DoAutoRedraw()
    End Sub

    ''' <summary>
    ''' Samples the source at NumberOfPoints positions, starting at StartPoint and stepping by
    ''' (EndPoint-StartPoint)/NumberOfPoints. From x = 0 to x = 10 with 5 points, the positions are
    ''' 0, 2, 4, 6 and 8. The source's XYZ_to_Index converts each position to an index into its
    ''' DataArray.
    ''' </summary>
    Public Sub LoadDataToAProfile(ByVal ProfileIndex As Integer)
        Dim LinePosition(2), StepWidth(2) As Double
        Dim loopindex As Integer
        Dim NewValue As Double
        With Profiles(ProfileIndex).SourceArrayPointer

            VectorCopy(StartPoint, LinePosition)
            VectorSubtract(EndPoint, StartPoint, StepWidth)
            VectorMultiply(StepWidth, 1 / NumberOfPoints, StepWidth)
            For loopindex = 0 To NumberOfPoints - 1
                NewValue = .DataArray(.XYZ_to_Index(LinePosition))
                Profiles(ProfileIndex).Data(loopindex) = NewValue
                If NewValue > DataMax Then DataMax = NewValue
                VectorAdd(LinePosition, StepWidth, LinePosition)
            Next
        End With
        ' Rescales the plot, because DataMax may have grown.
        ReInitDisplayPlane()
    End Sub

    ''' <summary>
    ''' Sets the plot range to x from 0 to NumberOfPoints-1 and y from 0 to DataMax.
    ''' </summary>
    Public Sub ReInitDisplayPlane()
        'need to reset MaxScale
        ResultImage.Origin.X = 0
        ResultImage.Origin.Y = 0
        ResultImage.MaxPoint.X = CSng(NumberOfPoints - 1)
        ' A DataMax below 1e-40, for example when every sample is zero or negative, is replaced by
        ' 1 so the y range is not empty. The replacement stays in DataMax.
        If DataMax < 1.0E-40 Then DataMax = 1
        ResultImage.MaxPoint.Y = DataMax
        ResultImage.CreateCoordScaling()
    End Sub


    ''' <summary>
    ''' Builds one removal item per profile, each with a 16x16 icon filled with the pen's brush. The
    ''' handler is attached by position, which matches the profile index because the list was
    ''' cleared first.
    ''' </summary>
    Public Sub MakeLineDataContextMenu()
        With MyWindow.RemoveLineDataToolStripMenuItem
            Dim loopcount As Integer
            .DropDownItems.Clear()
            For loopcount = 0 To NextFreeProfile - 1
                Profiles(loopcount).ContextMenuItem = New ToolStripMenuItem(Profiles(loopcount).strDescription)
                ' The icon of the last rebuild belongs to an item Clear has removed.
                If Not IsNothing(Profiles(loopcount).myColorBitMap) Then Profiles(loopcount).myColorBitMapGr.Dispose() : Profiles(loopcount).myColorBitMap.Dispose()
                Profiles(loopcount).myColorBitMap = New Bitmap(16, 16)
                Profiles(loopcount).myColorBitMapGr = Graphics.FromImage(Profiles(loopcount).myColorBitMap)
                Profiles(loopcount).myColorBitMapGr.FillRectangle(Profiles(loopcount).myPen.Brush, 0, 0, 15, 15)
                Profiles(loopcount).ContextMenuItem.Image = Profiles(loopcount).myColorBitMap

                .DropDownItems.Add(Profiles(loopcount).ContextMenuItem)

                AddHandler .DropDownItems(loopcount).Click, AddressOf HandleRemoveLineDataMenuClick
            Next
        End With
    End Sub

    Public Sub HandleAddLineDataMenuClick(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        ' Val takes the leading number of the item text, so text that does not start with a digit
        ' gives index 0.
        index = Val(Sender.ToString)
        AddAProfile(index)
    End Sub

    ''' <summary>
    ''' Setting loopcount to NextFreeProfile after the removal ends the search, because the list has
    ''' just shifted.
    ''' </summary>
    Public Sub HandleRemoveLineDataMenuClick(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim loopcount As Integer = 0

        Do While loopcount < NextFreeProfile
            If Object.ReferenceEquals(Sender, Profiles(loopcount).ContextMenuItem) Then
                RemoveAProfile(loopcount)
                loopcount = NextFreeProfile
            End If
            loopcount += 1
        Loop
    End Sub

    ''' <summary>
    ''' Draws the profile's segment in red over another array's image, using the 2D endpoints. If
    ''' that array shows a different plane or slice than the one the line came from, the user is
    ''' asked first. Answering No leaves everything unchanged. Answering Yes switches the array's
    ''' plane and redraws it before the line is drawn.
    ''' </summary>
    Public Sub HandleShowLineInPlotMenuClick(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim index As Integer
        index = Val(Sender.ToString)

        'OK, check if plane matches current line plane, if not ask user which one to use!
        With class_ResultArray.ListOfResultArrays(index)
            If .SelectedPlane <> SourceSelectedPlane Or .SelectedThirdIndex <> SourceSelectedThirdIndex Then
                If MsgBox("The line profile is in a different plane than the one displayed by the selected result array." & vbCrLf & "Should the plane of the result array be changed?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
                .SelectedPlane = SourceSelectedPlane
                .SelectedThirdIndex = SourceSelectedThirdIndex
                .DisplayPlane()
            End If
        End With
        Dim LinePen As New Pen(Color.Red, 2)
        class_ResultArray.ListOfResultArrays(index).ResultImage.DrawLine(StartPoint2d, EndPoint2d, LinePen)
        LinePen.Dispose()
        class_ResultArray.ListOfResultArrays(index).UpdateResultArrayDisplayWindow()
    End Sub

    Public Overrides Function DoAutoRedraw() As Boolean

        Return MyBase.DoAutoRedraw
    End Function
End Class
