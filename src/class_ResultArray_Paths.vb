''' <summary>
''' Plots paths read from a text file as line segments coloured by energy, projected onto the XY, XZ
''' or YZ plane. TakeOverPropsFromLocalProject copies the cell counts and sizes from
''' TargetStructure; these set the plot extent and the bounds that ShowPointInfo checks. LoadArray
''' only records the file name, and every DisplayPlane call reads the file again. Each data line
''' holds three coordinates and an energy, and an empty line starts a new path. Energies are clipped
''' to the range 0 to MaxEnergy and mapped to colours through ColorMap.
''' </summary>
Public Class class_ResultArray_Paths
    Inherits class_ResultArray

    ''' <summary>
    ''' Both arrays are indexed 0 = X, 1 = Y, 2 = Z, which is the same order as the coordinate
    ''' columns in the path file.
    ''' </summary>
    Public Cell_Count(2) As Integer
    Public Cell_Size(2) As Double


    Public Overrides Sub LoadArray(ByVal strFileName As String, Optional ByVal DataTypeNumber As Integer = 0, Optional ByVal KeepOldData As Boolean = False, Optional ByVal AddingFactor As Double = 1, Optional ByVal SkipLoadFile As Boolean = False)
        FileName = strFileName
    End Sub


    Public Overrides Sub InitStuff(Optional ByVal InitString As String = "")
        MyBase.InitStuff("")

        InitColorScale()
        ' The colour scale runs from 0 to Energy*1000, the same upper limit DisplayPlane uses for
        ' MaxEnergy.
        InitColorScaleValues(0, Energy * 1000)

        'OK, inits done
        MyWindow.ExportDataToolStripMenuItem.Visible = False
        MyWindow.ReloadDataFromFileToolStripMenuItem.Visible = False

        ArrayType = ArrayTypes.AT_PATHS
    End Sub

    ''' <summary>
    ''' Returns 0 after drawing, and -1 if the file is missing or reading fails.
    ''' </summary>
    Public Overrides Function DisplayPlane()
        Dim Lower As Integer, Upper As Integer
        Dim NewValue As Double

        DebugMessage("Loading path file ... " & FileName, False, False)

        On Error GoTo errHandler

        If My.Computer.FileSystem.FileExists(FileName) = False Then
            DebugMessage("Error! Data file " & FileName & " does not exist!", True, False)
            Return -1
        End If

        frmMain.Cursor = Cursors.WaitCursor

        'OK, first figure out selected plane
        Select Case SelectedPlane
            Case PlaneNames.XY
                Lower = 0
                Upper = 1
            Case PlaneNames.XZ
                Lower = 0
                Upper = 2
            Case PlaneNames.YZ
                Lower = 1
                Upper = 2
        End Select

        'Clear Display
        ResultImage.ClearMe()
        ' The extent is cell size times cell count. For example, 50 cells of 2 give a width of
        ' 100.
        ResultImage.MaxPoint.X = Cell_Size(Lower) * Cell_Count(Lower)
        ResultImage.MaxPoint.Y = Cell_Size(Upper) * Cell_Count(Upper)
        ResultImage.CreateCoordScaling()
        Dim BackPen As New Pen(Settings.PathPlotBackColor)
        ResultImage.DrawRect(New Point(0, 0), ResultImage.MaxPoint, BackPen)
        BackPen.Dispose()

        Dim LastPoint As System.Drawing.PointF
        Dim ThisPoint As System.Drawing.PointF

        LastPoint = New PointF(0, 0)
        ThisPoint = New PointF(0, 0)
        Dim FirstLoop As Boolean = True

        Dim DrawPen As New Pen(Color.Black)

        Dim MaxEnergy As Double
        Dim loopcount As Integer
        Dim LineToRead As String
        Dim objReader As IO.StreamReader
        Dim TempStr(3) As String

        MaxEnergy = Energy * 1000
        ' A MaxEnergy below 0.1 is replaced by 1, so the colour range is never close to zero.
        If MaxEnergy < 0.1 Then MaxEnergy = 1
        ' The colour map gets the range 0..MaxEnergy unless it already has one.
        If ColorMap.DataWidth = 0 Then ColorMap.InitDefaultColorScale("", 0, MaxEnergy)

        'Now read data
        objReader = New System.IO.StreamReader(FileName)

        loopcount = 0
        ' At most 100000 non-empty lines are read, and anything after that is ignored. Empty lines
        ' do not count toward the limit, because loopcount only rises in the Else branch.
        Do While loopcount < 100000 And Not objReader.EndOfStream
            LineToRead = objReader.ReadLine
            If Len(LineToRead) = 0 Then
                ' The next point starts a fresh path instead of being joined to the previous one.
                FirstLoop = True
            Else
                'Get Values
                If InStr(LineToRead, " ") Then TempStr = Split(LineToRead, " ", 4) Else TempStr = Split(LineToRead, vbTab, 4)
                ' A line with fewer than four fields draws nothing and does not break the current
                ' path, but it still counts toward the line limit.
                If TempStr.Count > 3 Then
                    NewValue = Val(TempStr(3))
                    ' For example, with MaxEnergy 5 a value of 7 becomes 5 and is drawn in the top
                    ' colour.
                    If NewValue > MaxEnergy Then NewValue = MaxEnergy
                    If NewValue < 0 Then NewValue = 0

                    'color
                    DrawPen.Color = ColorMap.GetColor(NewValue)

                    'Point
                    ThisPoint.X = Val(TempStr(Lower))
                    ThisPoint.Y = Val(TempStr(Upper))
                    ' The first point of a path only sets LastPoint. Each point after it adds one
                    ' segment.
                    If FirstLoop = False Then  'Draw a line
                        ResultImage.DrawLine(LastPoint, ThisPoint, DrawPen)
                    End If
                    LastPoint.X = ThisPoint.X
                    LastPoint.Y = ThisPoint.Y
                    FirstLoop = False
                End If
                loopcount += 1
            End If
        Loop
        DrawPen.Dispose()
        ResultPlaneHasBeenDisplayed = True
        ' Refreshes the colour legend to the range 0 to MaxEnergy actually used for drawing.
        ColorizeScale(True, True)
        InitColorScaleValues(0, MaxEnergy)

        DebugMessage("OK", True, False)

        objReader.Close()
        frmMain.Cursor = Cursors.Default
        Return 0

' Any failure, e.g. a file that cannot be read, ends here: the reader is closed, the cursor
' restored and -1 returned.
errHandler:
        On Error Resume Next

        DebugMessage("failed!", True, False)

        If IsNothing(objReader) = False Then objReader.Close()

        frmMain.Cursor = Cursors.Default
        Return -1
    End Function

    Public Overrides Function TakeOverPropsFromLocalProject()
        Cell_Count(0) = TargetStructure.CellCountX
        Cell_Count(1) = TargetStructure.CellCountY
        Cell_Count(2) = TargetStructure.CellCountZ

        Cell_Size(0) = TargetStructure.CellSizeX
        Cell_Size(1) = TargetStructure.CellSizeY
        Cell_Size(2) = TargetStructure.CellSizeZ
        Return 0
    End Function


    Public Overrides Function PlotLineProfile(ByVal LinePos As Double, Optional ByVal DrawZeroLine As Boolean = False)
        'Not implemented
        Return 0
    End Function

    Public Overrides Function ExportPlane(ByVal fName As String)
        'Not needed!!
        Return 0
    End Function

    Public Overrides Function ExportLineProfile(ByVal fName As String)
        'Not needed!!
        Return 0
    End Function

    Public Overrides Function Export3DArray(ByVal fName As String)
        'Not needed!!
        Return 0
    End Function

    ''' <summary>
    ''' Shows the pointer's coordinates in nm only when the point lies inside the plane's extent.
    ''' Negative points exit early and leave strTarget unchanged. The cell test assigns point/size -
    ''' 0.5 to an Integer, which rounds. For example, X = 7 with a cell size of 2 gives 3.0, which
    ''' is cell 3 and is checked against the count.
    ''' </summary>
    Public Overrides Sub ShowPointInfo(ByRef InfoPoint As System.Drawing.PointF, ByRef strTarget As String)
        'OK, display values at postion X,Y
        On Error GoTo errHandler

        Dim CoordA As Integer, CoordB As Integer
        Dim outstr As String = ""

        If InfoPoint.X < 0 Then Exit Sub
        If InfoPoint.Y < 0 Then Exit Sub
        'need to map information with current plane!
        Select Case SelectedPlane
            Case PlaneNames.YZ
                CoordA = InfoPoint.X / Cell_Size(1) - 0.5#
                CoordB = InfoPoint.Y / Cell_Size(2) - 0.5#
                If CoordA < Cell_Count(1) Then
                    If CoordB < Cell_Count(2) Then
                        outstr &= "Y: " & InfoPoint.X.ToString("g3") & " nm"
                        outstr &= vbCrLf & "Z: " & InfoPoint.Y.ToString("g3") & " nm"
                    End If
                End If
            Case PlaneNames.XZ
                CoordA = InfoPoint.X / Cell_Size(0) - 0.5#
                CoordB = InfoPoint.Y / Cell_Size(2) - 0.5#
                If CoordA < Cell_Count(0) Then
                    If CoordB < Cell_Count(2) Then
                        outstr &= "X: " & InfoPoint.X.ToString("g3") & " nm"
                        outstr &= vbCrLf & "Z: " & InfoPoint.Y.ToString("g3") & " nm"
                    End If
                End If
            Case PlaneNames.XY
                CoordA = InfoPoint.X / Cell_Size(0) - 0.5#
                CoordB = InfoPoint.Y / Cell_Size(1) - 0.5#
                If CoordA < Cell_Count(0) Then
                    If CoordB < Cell_Count(1) Then
                        outstr &= "X: " & InfoPoint.X.ToString("g3") & " nm"
                        outstr &= vbCrLf & "Y: " & InfoPoint.Y.ToString("g3") & " nm"
                    End If
                End If
        End Select

        'show data
        strTarget = outstr

errHandler:
    End Sub

    ''' <summary>
    ''' Copies the selected plane and slice into the tool box controls.
    ''' </summary>
    Public Overrides Sub DisplayDataInToolBox(Optional ByVal DoNotCallMyBaseFunction As Boolean = False)
        MyBase.DisplayDataInToolBox(False)
        BlockAutoRedraw = True
        With ToolBoxWindow
            .lblThird.Text = SelectedThirdIndex
            Select Case SelectedPlane
                Case PlaneNames.XY
                    .radXY.Checked = True
                Case PlaneNames.XZ
                    .radXZ.Checked = True
                Case PlaneNames.YZ
                    .radYZ.Checked = True
            End Select

            ' TrackBar.Value throws for values above Maximum, so SelectedThirdIndex is clamped
            ' first. The clamped value is also kept in SelectedThirdIndex.
            If SelectedThirdIndex > .trackPlaneSelect.Maximum Then SelectedThirdIndex = .trackPlaneSelect.Maximum
            .trackPlaneSelect.Value = SelectedThirdIndex

        End With
        BlockAutoRedraw = False
    End Sub
End Class
