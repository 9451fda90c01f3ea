' Holds one result field defined on a 3D cell grid and flattens it into a single array in which Z
' varies fastest and X slowest; an optional three-component vector array sits beside it. LoadArray
' takes the grid counts from the target structure and sizes the arrays. LoadNormalDataFile then
' fills the array in file order from the fourth column of each data line and records the minimum
' and maximum. Those extremes drive the colour scale, the plane image and the line-profile
' scaling. The inherited SelectedPlane and SelectedThirdIndex choose the 2D slice that is drawn,
' exported or queried. Cell_Count and Cell_Size must be filled before any index arithmetic.
Imports System.IO

Public Class class_ResultArray_NormalData
    Inherits class_ResultArray

    ''' <summary>
    ''' Flat field values with ArrayCount entries, addressed through XYZ_to_Index.
    ''' </summary>
    Public DataArray() As Double
    ''' <summary>
    ''' Extremes of the last loaded data; they default to 1 and 0 when a file gave no values.
    ''' </summary>
    Public DataMax As Double
    Public DataMin As Double

    ''' <summary>
    ''' Elements 0, 1 and 2 hold the X, Y and Z values; the same order applies to Cell_Size.
    ''' </summary>
    Public Cell_Count(2) As Integer
    Public Cell_Size(2) As Double

    Public ArrayCount As Integer

    Public AssociatedLineProfiles() As class_ResultArray_LineProfile

    ' New variables for the case that this class represents vector data
    Public VectorData As Boolean
    ''' <summary>
    ''' The first dimension is the component (0..2) and the second is the flat cell index;
    ''' DisplayPlane reads the components as red, green and blue.
    ''' </summary>
    Public DataArrayVec(2, 0) As Double

    ''' <summary>
    ''' Sizes the arrays from the grid and then picks a reader by data type; with SkipLoadFile it
    ''' only sizes them and returns before reading.
    ''' </summary>
    Public Overrides Sub LoadArray(strFileName As String, Optional ByVal DataTypeNumber As Integer = 0, Optional ByVal KeepOldData As Boolean = False, Optional ByVal AddingFactor As Double = 1.0#, Optional ByVal SkipLoadFile As Boolean = False)
        If Not (SkipLoadFile = True) Then ' support calling this routine without specifying a file to load, used for derived classes that may load the data themselves
            If Not My.Computer.FileSystem.FileExists(strFileName) Then
                DebugMessage("Error! Data file " & strFileName & " does not exist!", True, False)
                Exit Sub
            End If
        End If

        FileName = strFileName
        ' With FromOtherProject set, Cell_Count keeps whatever was stored earlier instead of the
        ' local structure's counts.
        If Not FromOtherProject Then
            Cell_Count(0) = TargetStructure.CellCountX 'the CellCount holds the number of cells, while the material array is dimmed CellCount - 1 ...
            Cell_Count(1) = TargetStructure.CellCountY
            Cell_Count(2) = TargetStructure.CellCountZ
            '.. this is also valid for the number of interfaces
        End If


        ' For example, a grid of 10 x 20 x 30 cells gives 6000 entries.
        ArrayCount = Cell_Count(0) * Cell_Count(1) * Cell_Count(2)
        ' keep array counter in first dimension (needed for conversion to 3D)

        If IsNothing(DataArray) Then ReDim DataArray(ArrayCount - 1)

        If VectorData Then
            ' The vector array is only enlarged, never shrunk, when it is already big enough.
            If Not DataArrayVec.GetUpperBound(1) >= ArrayCount - 1 Then
                ReDim DataArrayVec(2, ArrayCount - 1)
            End If
        End If

        If SkipLoadFile = True Then 'no file to load
            Exit Sub
        End If

        Select Case DataTypeNumber
            Case DataTypes.DT_Normal '"Normal data array"
                ' Both data types use the same reader; ResultsAreLoaded is set only when the
                ' reader returns 0.
                If LoadNormalDataFile(strFileName, KeepOldData, AddingFactor) = 0 Then ResultsAreLoaded = True
            Case DataTypes.DT_DynamicComposition '"3D vector data"
                If LoadNormalDataFile(strFileName, KeepOldData, AddingFactor) = 0 Then ResultsAreLoaded = True
            Case Else
                DebugMessage("Unknown data type. Cannot load file.", True, False) 'a file has been opened but is of wrong format. Not sure if we can trust the whole project then.

        End Select

    End Sub


    ''' <summary>
    ''' Reads data lines in order into consecutive slots of DataArray, taking the value from the
    ''' fourth field, then stores the extremes in DataMax and DataMin.
    ''' </summary>
    Public Overridable Function LoadNormalDataFile(ByVal strFileName As String, Optional ByVal KeepOldData As Boolean = False, Optional ByVal AddingFactor As Double = 1.0#) As Integer
        'Returns 0 on success, -1 on error
        DebugMessage("Loading result file ... " & strFileName & " ", False, False)

        ' Any runtime error, such as an unreadable file, jumps to LoadErr and returns -1 with
        ' DataMax and DataMin unchanged.
        On Error GoTo LoadErr

        Dim ArrayIndex As Integer
        Const CommentChar As String = "#"

        Dim lineData As String
        Dim splitArray(3) As String
        Dim tempValue As Double

        Dim resultStream As StreamReader = New StreamReader(strFileName)

        ' Starting at the opposite extremes lets the first stored value replace both of them.
        Dim MinVal As Double = Double.MaxValue
        Dim MaxVal As Double = Double.MinValue
        ArrayIndex = 0 'zero is the first array element
        'now readin whole file, assuming correct ordering:
        While ArrayIndex < ArrayCount And Not resultStream.EndOfStream
            lineData = resultStream.ReadLine
            ' Empty lines and comment lines do not consume an array slot.
            If lineData = "" Then Continue While 'ignore empty lines
            If Mid(lineData, 1, 1) = CommentChar Then Continue While
            ' If a line contains a space it is split on spaces, otherwise on tabs. The limit of 4
            ' puts the rest of the line into element 3, so "0 0 0 2.5" yields "2.5" for Val.
            If InStr(lineData, " ") Then
                splitArray = Split(lineData, " ", 4)
            Else
                splitArray = Split(lineData, vbTab, 4)
            End If

            ' A line with fewer than four fields still advances ArrayIndex at the end of the loop,
            ' which leaves its slot unchanged and outside the min/max search.
            If splitArray.Count > 3 Then
                tempValue = Val(splitArray(3))
                ' Accumulation mode adds the scaled value to the stored one: an old 2, a factor of
                ' 0.5 and a read value of 4 give 4.
                If KeepOldData Then
                    DataArray(ArrayIndex) = DataArray(ArrayIndex) + AddingFactor * tempValue
                Else
                    DataArray(ArrayIndex) = AddingFactor * tempValue
                End If

                ' The extremes are taken from the stored values after accumulation, not from the
                ' raw file values.
                If DataArray(ArrayIndex) > MaxVal Then
                    MaxVal = DataArray(ArrayIndex)
                End If
                If DataArray(ArrayIndex) < MinVal Then
                    MinVal = DataArray(ArrayIndex)
                End If

            End If

            ArrayIndex += 1
        End While

        ' MaxVal stays below MinVal only when no value was read; the 0..1 default keeps the colour
        ' range non-zero.
        If MaxVal < MinVal Then
            MaxVal = 1.0#
            MinVal = 0.0#
        End If 'empty data?

        DataMax = MaxVal
        DataMin = MinVal

        DebugMessage("OK", True, False)
        resultStream.Close()
        Return 0
LoadErr:
        On Error Resume Next
        DebugMessage("failed!", True, False)
        If Not IsNothing(resultStream) Then resultStream.Close()
        Return -1


    End Function

    ''' <summary>
    ''' Updates the toolbox plane radio buttons and slider to match the current plane, and clamps
    ''' SelectedThirdIndex to the slider range. BlockAutoRedraw is raised while the controls change
    ''' and is cleared at the end.
    ''' </summary>
    Public Overrides Sub DisplayDataInToolBox(Optional ByVal DoNotCallMyBaseFunction As Boolean = False)
        If Not DoNotCallMyBaseFunction Then MyBase.DisplayDataInToolBox()

        BlockAutoRedraw = True

        With ToolBoxWindow

            .lblThird.Text = SelectedThirdIndex

            Select Case SelectedPlane
                Case PlaneNames.XY
                    .radXY.Checked = True
                    ' The slider runs over the cell count along the axis normal to the plane, so
                    ' for XY that is the Z count.
                    .trackPlaneSelect.Maximum = Cell_Count(2) - 1
                Case PlaneNames.XZ
                    .radXZ.Checked = True
                    .trackPlaneSelect.Maximum = Cell_Count(1) - 1
                Case PlaneNames.YZ
                    .radYZ.Checked = True
                    .trackPlaneSelect.Maximum = Cell_Count(0) - 1
            End Select

            ' The slider maximum is set before this clamp, so a third index kept from a larger
            ' plane is reduced to a valid slice.
            If SelectedThirdIndex > .trackPlaneSelect.Maximum Then SelectedThirdIndex = .trackPlaneSelect.Maximum
            .trackPlaneSelect.Value = SelectedThirdIndex
            .lblThird.Text = SelectedThirdIndex

        End With

        BlockAutoRedraw = False
    End Sub

    ''' <summary>
    ''' With counts (4, 5, 6), the cell X=1, Y=2, Z=3 maps to 1*30 + 2*6 + 3 = 45.
    ''' </summary>
    Public Function XYZ_to_Index(ByVal X As Integer, ByVal Y As Integer, ByVal Z As Integer) As Integer
        'returns the index of an element defined by XYZ-coords and cellcount config.
        XYZ_to_Index = X * (Cell_Count(1) * Cell_Count(2)) + Y * Cell_Count(2) + Z
    End Function

    ''' <summary>
    ''' Subtracting 0.5 before the conversion to Integer maps a coordinate to its cell: with a cell
    ''' size of 5, the cell centre 7.5 gives 1.5 - 0.5 = 1, which is cell 1.
    ''' </summary>
    Public Function XYZ_to_Index(ByVal PointCoords() As Double) As Integer
        'variant with coords in nanometers
        Dim tmpArr(2) As Integer
        For dim1 As Integer = 0 To 2
            tmpArr(dim1) = PointCoords(dim1) / Cell_Size(dim1) - 0.5
        Next
        XYZ_to_Index = tmpArr(0) * (Cell_Count(1) * Cell_Count(2)) + tmpArr(1) * Cell_Count(2) + tmpArr(2)
    End Function

    ''' <summary>
    ''' The colour map spans DataMin..DataMax. The histogram box gets an X axis over the same range
    ''' and a Y axis from 0 to 1, in the toolbox picture's pixel size.
    ''' </summary>
    Public Overrides Sub InitColorScale()
        ColorMap.InitDefaultColorScale("", DataMin, DataMax)

        ColorScaleSystem = New CoordSystemPicBox(ToolBoxWindow.picBoxHistogram.ClientRectangle.Width, ToolBoxWindow.picBoxHistogram.ClientRectangle.Height)
        ColorScaleSystem.MaxPoint.X = CSng(DataMax)
        ColorScaleSystem.Origin.X = CSng(DataMin)
        ColorScaleSystem.MaxPoint.Y = 1
        ColorScaleSystem.Origin.Y = 0
        ColorScaleSystem.CreateCoordScaling()
    End Sub

    ''' <summary>
    ''' Each component is scaled to 0..255 relative to Max, and FromArgb accepts only that range, so
    ''' components must lie within 0..Max; R=0.5 with Max=1 gives CInt(127.5) = 128.
    ''' </summary>
    Function CalcRGBBasedColor(ByVal R As Double, ByVal G As Double, ByVal B As Double, ByVal Max As Double) As Color
        Return Color.FromArgb(CInt(255 * R / Max), CInt(255 * G / Max), CInt(255 * B / Max))
    End Function

    ''' <summary>
    ''' Draws the selected slice as one rectangle per cell, coloured through the colour map or from
    ''' the vector components. It returns 0 on success and -1 on any failure.
    ''' </summary>
    Public Overrides Function DisplayPlane()
        Dim plane_direction, X1, Y1, index_offset As Integer
        Dim MaxDataValue, MinDataValue, tempDataVal As Double
        Dim tempPos, tempRectSize As PointF
        DebugMessage("Attempting to display data, array no. " & myIndex.ToString & ", third index:" & SelectedThirdIndex, True, False)
        On Error GoTo Catch_DrawErr

        If IsNothing(DataArray) Then
            DebugMessage("Error: data array not defined", True, False)
            Return 0
        End If

        Dim tempPen As New Pen(Color.Black)

        ' MinDataValue and MaxDataValue hold the range shown on the scale, which is logarithmic
        ' when UseLogScale is set.
        If Not UseLogScale Then
            MinDataValue = DataMin
            MaxDataValue = DataMax
        Else
            ' Non-positive extremes cannot take a logarithm and fall back to 10 and 0. The range
            ' takes log10(v + 1) as the cells do.
            If DataMax > 0 Then
                MaxDataValue = Math.Log10(DataMax + 1)
            Else
                MaxDataValue = 10
            End If
            If DataMin > 0 Then
                MinDataValue = Math.Log10(DataMin + 1)
            Else
                MinDataValue = 0
            End If
        End If

        ' An empty range would divide by zero in the log rescaling below.
        If MaxDataValue = MinDataValue Then
            DebugMessage("Error: Max value = min value --> cannot plot data", True, False)
            Return -1
        End If

        'Select plane to display
        'find out loop variables
        Select Case SelectedPlane
            ' X1 is the horizontal in-plane axis and Y1 the vertical one; plane_direction is the
            ' axis normal to the slice.
            Case PlaneNames.YZ
                plane_direction = 0
                X1 = 1
                Y1 = 2
            Case PlaneNames.XZ
                plane_direction = 1
                X1 = 0
                Y1 = 2
            Case PlaneNames.XY
                plane_direction = 2
                X1 = 0
                Y1 = 1
        End Select

        If SelectedThirdIndex >= Cell_Count(plane_direction) Then
            DebugMessage("Error: plane index out of range.", True, False)
            Return -1
        End If

        tempRectSize.X = Cell_Size(X1)
        tempRectSize.Y = Cell_Size(Y1)
        ' The image extents are in physical units, which are the cell size times the cell count
        ' along each in-plane axis.
        ResultImage.MaxPoint.X = Cell_Size(X1) * Cell_Count(X1)
        ResultImage.MaxPoint.Y = Cell_Size(Y1) * Cell_Count(Y1)
        ResultImage.CreateCoordScaling()
        ColorMap.ClearHistogram()

        For index_y As Integer = 0 To Cell_Count(Y1) - 1
            tempPos.Y = Cell_Size(Y1) * index_y

            For index_x As Integer = 0 To Cell_Count(X1) - 1
                tempPos.X = Cell_Size(X1) * index_x

                Select Case SelectedPlane
                    Case PlaneNames.YZ
                        ' For YZ the loop's horizontal index runs along Y and its vertical index
                        ' along Z, matching X1 and Y1 above.
                        index_offset = XYZ_to_Index(SelectedThirdIndex, index_x, index_y)
                    Case PlaneNames.XZ
                        index_offset = XYZ_to_Index(index_x, SelectedThirdIndex, index_y)
                    Case PlaneNames.XY
                        index_offset = XYZ_to_Index(index_x, index_y, SelectedThirdIndex)
                End Select

                If Not VectorData Then
                    tempDataVal = DataArray(index_offset)
                    'check for log scale and convert according to global variables, if necessary
                    If UseLogScale Then
                        ' Values under 1e-5, including negative ones, are treated as zero, because
                        ' log10(v + 1) is 0 for v = 0.
                        If tempDataVal < 0.00001 Then
                            tempDataVal = 0
                        Else
                            tempDataVal = Math.Log10(tempDataVal + 1)
                        End If
                        ' The log value is placed on the colour map's linear DataMin..DataMax range.
                        tempDataVal = DataMin + (tempDataVal - MinDataValue) / (MaxDataValue - MinDataValue) * (DataMax - DataMin)
                    End If

                    tempPen.Color = ColorMap.DataValueToColor(tempDataVal)
                Else
                    tempPen.Color = CalcRGBBasedColor(DataArrayVec(0, index_offset), DataArrayVec(1, index_offset), DataArrayVec(2, index_offset), DataMax)
                End If

                ResultImage.DrawRect(tempPos, tempRectSize, tempPen)
            Next
        Next
        tempPen.Dispose()

        ' The scale labels receive the log range when log scale is on, while the cell colours were
        ' computed on the linear range.
        InitColorScaleValues(MinDataValue, MaxDataValue)
        ResultPlaneHasBeenDisplayed = True
        ColorizeScale(True, True)

        ' Lets the window process pending paint and input messages before the status message is
        ' written.
        Application.DoEvents()

        DebugMessage("Field plotted", True, False)

        Return (0)

Catch_DrawErr:
        On Error Resume Next
        DebugMessage("Plotting field failed!", True, False)
        Return (-1)

    End Function

    ''' <summary>
    ''' Draws a red polyline over the current result image through the cells of one line in the
    ''' selected slice. Its log mode uses log10(v) and treats non-positive values as 0, unlike the v
    ''' + 1 form used in DisplayPlane.
    ''' </summary>
    Public Overrides Function PlotLineProfile(LinePos As Double, Optional DrawZeroLine As Boolean = False)
        DebugMessageDetail("Plotting line profile... ", True)
        On Error GoTo Catch_ProfileDisplayErr

        If ArrayType = ArrayTypes.AT_LINE_PROFILE Then Return 0

        Dim tempY1, tempY0 As Double
        Dim LineY As Integer
        Dim tempPenMain As New Pen(Color.Red)
        Dim tempPenZeroLine As New Pen(Color.Green)
        tempPenMain.Width = 2
        tempPenZeroLine.Width = 2
        Dim MaxVal, MinVal, RangeScaleFactor As Double


        If Not UseLogScale Then
            MinVal = DataMin
            MaxVal = DataMax
        Else
            If DataMax > 0 Then
                MaxVal = Math.Log10(DataMax)
            Else
                MaxVal = 10
            End If
            If DataMin > 0 Then
                MinVal = Math.Log10(DataMin)
            Else
                MinVal = 0
            End If
        End If
        ' The vertical range always includes zero: for example, DataMin 5 and DataMax 20 plot over
        ' 0..20.
        If MinVal > 0 Then MinVal = 0

        With ResultImage.BMP
            ' Pixels per data unit; with a height of 200 and a range of -10..10 this is 10, and
            ' the zero line then sits at 200 + (-10)*10 = 100.
            RangeScaleFactor = .Height / (MaxVal - MinVal)

            If DrawZeroLine Then
                If MinVal < 0 And MaxVal > 0 Then ResultImage.bGraphics.DrawLine(tempPenZeroLine, 0, CInt(.Height + MinVal * RangeScaleFactor), .Width, CInt(.Height + MinVal * RangeScaleFactor))
            End If

            Select Case SelectedPlane
                Case PlaneNames.YZ
                    If SelectedThirdIndex >= Cell_Count(0) Then Return -1
                    Dim PixelsPerCell As Double = .Width / CDbl(Cell_Count(1))

                    'grade Schichtindex berechnen und prüfen (ob vorhanden) ..
                    LineY = LinePos / Cell_Size(2) - 0.5
                    SelectedLine = LineY

                    For Ypos As Integer = 0 To Cell_Count(1) - 2
                        tempY0 = DataArray(XYZ_to_Index(SelectedThirdIndex, Ypos, LineY))
                        tempY1 = DataArray(XYZ_to_Index(SelectedThirdIndex, Ypos + 1, LineY))
                        If UseLogScale Then
                            If tempY0 > 0 Then tempY0 = Math.Log10(tempY0) Else tempY0 = 0
                            If tempY1 > 0 Then tempY1 = Math.Log10(tempY1) Else tempY1 = 0
                        End If
                        ' Each segment joins the centres of neighbouring cells at (0.5 + i) *
                        ' PixelsPerCell, so the loop stops one cell before the end. The vertical
                        ' position is Height minus the scaled distance above MinVal.
                        ResultImage.bGraphics.DrawLine(tempPenMain, CInt((0.5 + Ypos) * PixelsPerCell), CInt(.Height - RangeScaleFactor * (-MinVal + tempY0)), CInt((1.5 + Ypos) * PixelsPerCell), CInt(.Height - RangeScaleFactor * (-MinVal + tempY1)))
                    Next
                Case PlaneNames.XZ
                    If SelectedThirdIndex >= Cell_Count(1) Then Return -1
                    Dim PixelsPerCell As Double = .Width / CDbl(Cell_Count(0))

                    LineY = LinePos / Cell_Size(2) - 0.5
                    SelectedLine = LineY

                    For Xpos As Integer = 0 To Cell_Count(0) - 2
                        tempY0 = DataArray(XYZ_to_Index(Xpos, SelectedThirdIndex, LineY))
                        tempY1 = DataArray(XYZ_to_Index(Xpos + 1, SelectedThirdIndex, LineY))
                        If UseLogScale Then
                            If tempY0 > 0 Then tempY0 = Math.Log10(tempY0) Else tempY0 = 0
                            If tempY1 > 0 Then tempY1 = Math.Log10(tempY1) Else tempY1 = 0
                        End If
                        ResultImage.bGraphics.DrawLine(tempPenMain, CInt((0.5 + Xpos) * PixelsPerCell), CInt(.Height - RangeScaleFactor * (-MinVal + tempY0)), CInt((1.5 + Xpos) * PixelsPerCell), CInt(.Height - RangeScaleFactor * (-MinVal + tempY1)))
                    Next
                Case PlaneNames.XY
                    If SelectedThirdIndex >= Cell_Count(2) Then Return -1

                    Dim PixelsPerCell As Double = .Width / CDbl(Cell_Count(0))

                    LineY = LinePos / Cell_Size(1) - 0.5
                    SelectedLine = LineY

                    ' A line position outside the Y range draws nothing for XY, but the method
                    ' still returns 0.
                    If LineY < Cell_Count(1) And LineY >= 0 Then
                        For Xpos As Integer = 0 To Cell_Count(0) - 2
                            tempY0 = DataArray(XYZ_to_Index(Xpos, LineY, SelectedThirdIndex))
                            tempY1 = DataArray(XYZ_to_Index(Xpos + 1, LineY, SelectedThirdIndex))
                            If UseLogScale Then
                                If tempY0 > 0 Then tempY0 = Math.Log10(tempY0) Else tempY0 = 0
                                If tempY1 > 0 Then tempY1 = Math.Log10(tempY1) Else tempY1 = 0
                            End If
                            ResultImage.bGraphics.DrawLine(tempPenMain, CInt((0.5 + Xpos) * PixelsPerCell), CInt(.Height - RangeScaleFactor * (-MinVal + tempY0)), CInt((1.5 + Xpos) * PixelsPerCell), CInt(.Height - RangeScaleFactor * (-MinVal + tempY1)))
                        Next
                    End If
            End Select
        End With

        Application.DoEvents()
        UpdateResultView()
        DebugMessageDetail("Line plotted at index " & LineY & ", plane direction " & SelectedPlane, True)
        Return 0
Catch_ProfileDisplayErr:
        DebugMessageDetail("Cannot plot line!", True)
        Return -1
    End Function

    ''' <summary>
    ''' Writes the selected slice as tab-separated lines of horizontal index, vertical index and
    ''' value, with the horizontal index in the inner loop. The axes match those of DisplayPlane,
    ''' and the whole text is built in memory before one write.
    ''' </summary>
    Public Overrides Function ExportPlane(ByVal fName As String)
        Dim XIndex, Yindex As Integer
        Dim Xcount, Ycount As Integer
        Dim TextToExport As String = ""
        DebugMessage("Exporting plane... ", True, False)

        On Error GoTo Catch_ExportToASCFile

        Select Case SelectedPlane
            Case PlaneNames.YZ
                ' Each case returns -1 for a third index beyond the grid, before any text is built
                ' or written.
                If SelectedThirdIndex >= Cell_Count(0) Then Return -1
                Xcount = Cell_Count(2) - 1
                Ycount = Cell_Count(1) - 1
                For XIndex = 0 To Xcount
                    For Yindex = 0 To Ycount
                        TextToExport &= Yindex & vbTab & XIndex & vbTab & DataArray(XYZ_to_Index(SelectedThirdIndex, Yindex, XIndex)) & vbCrLf
                    Next
                Next
            Case PlaneNames.XZ
                If SelectedThirdIndex >= Cell_Count(1) Then Return -1
                Xcount = Cell_Count(2) - 1
                Ycount = Cell_Count(0) - 1
                For XIndex = 0 To Xcount
                    For Yindex = 0 To Ycount
                        TextToExport &= Yindex & vbTab & XIndex & vbTab & DataArray(XYZ_to_Index(Yindex, SelectedThirdIndex, XIndex)) & vbCrLf
                    Next
                Next
            Case PlaneNames.XY
                If SelectedThirdIndex >= Cell_Count(2) Then Return -1
                Xcount = Cell_Count(1) - 1
                Ycount = Cell_Count(0) - 1
                For XIndex = 0 To Xcount
                    For Yindex = 0 To Ycount
                        TextToExport &= Yindex & vbTab & XIndex & vbTab & DataArray(XYZ_to_Index(Yindex, XIndex, SelectedThirdIndex)) & vbCrLf
                    Next
                Next
        End Select

        Application.DoEvents()
        System.IO.File.WriteAllText(fName, TextToExport)

        DebugMessage(" export successful", True, False)
        Return 0
Catch_ExportToASCFile:
        On Error Resume Next
        DebugMessage(" export failed!", True, False)
        Return -1
    End Function

    ''' <summary>
    ''' Writes the values of the line last chosen in PlotLineProfile, one per line and without
    ''' coordinates. It covers every cell along the horizontal axis of the slice.
    ''' </summary>
    Public Overrides Function ExportLineProfile(ByVal fName As String)
        DebugMessage("Exporting line profile... ", True, False)
        On Error GoTo Catch_LineExport
        Dim tempText As String = ""
        Dim XIndex, tempOffset As Integer
        Select Case SelectedPlane
            Case PlaneNames.YZ
                If SelectedThirdIndex >= Cell_Count(0) Then Return -1
                tempOffset = SelectedLine
                For XIndex = 0 To Cell_Count(1) - 1
                    tempText &= DataArray(XYZ_to_Index(SelectedThirdIndex, XIndex, tempOffset)) & vbCrLf
                Next
            Case PlaneNames.XZ
                If SelectedThirdIndex >= Cell_Count(1) Then Return -1
                tempOffset = SelectedLine
                For XIndex = 0 To Cell_Count(0) - 1
                    tempText &= DataArray(XYZ_to_Index(XIndex, SelectedThirdIndex, tempOffset)) & vbCrLf
                Next
            Case PlaneNames.XY
                If SelectedThirdIndex >= Cell_Count(2) Then Return -1
                tempOffset = SelectedLine
                For XIndex = 0 To Cell_Count(0) - 1
                    tempText &= DataArray(XYZ_to_Index(XIndex, tempOffset, SelectedThirdIndex)) & vbCrLf
                Next
        End Select
        System.IO.File.WriteAllText(fName, tempText)
        Return 0
Catch_LineExport:
        On Error Resume Next
        DebugMessage(" line export failed!", True, False)
        Return -1
    End Function

    ''' <summary>
    ''' Writes every cell as "x, y, z, value" with tabs, looping X, then Y, then Z, which is the
    ''' order of DataArray. The value sits in the fourth column, the one LoadNormalDataFile reads.
    ''' </summary>
    Public Overrides Function Export3DArray(ByVal fName As String)
        DebugMessage("Exporting array... ", True, False)
        On Error GoTo Catch_ExportToASCFile

        Dim OutText As String = ""

        Dim Xcount, Ycount, Zcount As Integer
        For Xcount = 0 To Cell_Count(0) - 1
            For Ycount = 0 To Cell_Count(1) - 1
                For Zcount = 0 To Cell_Count(2) - 1
                    OutText &= Xcount & vbTab & Ycount & vbTab & Zcount & vbTab & DataArray(XYZ_to_Index(Xcount, Ycount, Zcount)) & vbCrLf
                Next
            Next
        Next

        System.IO.File.WriteAllText(fName, OutText)
        Return 0

Catch_ExportToASCFile:
        On Error Resume Next
        DebugMessage(" array export failed!", True, False)
        Return -1

    End Function



    ''' <summary>
    ''' Converts a physical position in the displayed slice into 3D coordinates in Dest, which needs
    ''' three elements, and optionally returns the cell value. Early exits return 0 and leave Dest
    ''' unchanged.
    ''' </summary>
    Public Overrides Function Get3DPointFrom2DPosition(ByRef Source As PointF, ByRef Dest() As Double, Optional ByVal ReturnDataVal As Boolean = False) As Double

        'take the third value from the stored selected plane coord
        On Error GoTo GetPointErr

        Dim X1, Y1, Z1 As Integer
        Dim X1index, Y1index As Integer
        Dim Return_Value As Double = 0

        If Source.X < 0 Then Exit Function
        If Source.Y < 0 Then Exit Function

        Select Case SelectedPlane
            Case PlaneNames.YZ  'yz
                X1 = 1 : Y1 = 2 : Z1 = 0
            Case PlaneNames.XZ  'xz
                X1 = 0 : Y1 = 2 : Z1 = 1
            Case PlaneNames.XY  'xy
                X1 = 0 : Y1 = 1 : Z1 = 2
        End Select

        If SelectedThirdIndex >= Cell_Count(Z1) Then Exit Function

        ' CInt rounds to the nearest integer: with a cell size of 5, X = 12 gives 1.9, which
        ' becomes cell 2, the cell covering 10..15.
        X1index = CInt(Source.X / Cell_Size(X1) - 0.5)
        Y1index = CInt(Source.Y / Cell_Size(Y1) - 0.5)

        If X1index >= Cell_Count(X1) Then Exit Function
        If Y1index >= Cell_Count(Y1) Then Exit Function

        ' The normal coordinate is the centre of the selected slice, for example (3 + 0.5) * 5 =
        ' 17.5. The in-plane coordinates keep the raw position and are not snapped to a cell.
        Dest(Z1) = (SelectedThirdIndex + 0.5) * Cell_Size(Z1)
        Dest(X1) = Source.X
        Dest(Y1) = Source.Y

        If ReturnDataVal Then
            Select Case SelectedPlane
                Case PlaneNames.YZ  'yz
                    Return_Value = DataArray(XYZ_to_Index(SelectedThirdIndex, X1index, Y1index))
                Case PlaneNames.XZ  'xz
                    Return_Value = DataArray(XYZ_to_Index(X1index, SelectedThirdIndex, Y1index))
                Case PlaneNames.XY  'xy
                    Return_Value = DataArray(XYZ_to_Index(X1index, Y1index, SelectedThirdIndex))
            End Select
        End If
' Successful runs also reach this label, so both success and errors return Return_Value.
GetPointErr:
        Return Return_Value
    End Function

    ''' <summary>
    ''' Formats the clicked point's coordinates and value to four significant digits. A point
    ''' outside the slice shows zeros, and on an error strTarget is left unchanged.
    ''' </summary>
    Public Overrides Sub ShowPointInfo(ByRef InfoPoint As System.Drawing.PointF, ByRef strTarget As String)
        On Error GoTo GetInfoErr
        Dim V As Double
        Dim tmpStr As String = ""
        Dim DataPoint(2) As Double
        V = Get3DPointFrom2DPosition(InfoPoint, DataPoint, True)
        tmpStr = "X: " & DataPoint(0).ToString("g4") & " nm"
        tmpStr &= vbCrLf & "Y: " & DataPoint(1).ToString("g4") & " nm"
        tmpStr &= vbCrLf & "Z: " & DataPoint(2).ToString("g4") & " nm"
        tmpStr &= vbCrLf & "Value (1/cm³)/(ions/cm²):" & vbCrLf & V.ToString("g4")
        strTarget = tmpStr
        Exit Sub
GetInfoErr:
    End Sub

    ''' <summary>
    ''' Copies the grid counts and sizes from the local target structure and recomputes ArrayCount
    ''' as their product; it does not resize the arrays.
    ''' </summary>
    Public Overrides Function TakeOverPropsFromLocalProject()
        Cell_Count(0) = TargetStructure.CellCountX
        Cell_Count(1) = TargetStructure.CellCountY
        Cell_Count(2) = TargetStructure.CellCountZ
        Cell_Size(0) = TargetStructure.CellSizeX
        Cell_Size(1) = TargetStructure.CellSizeY
        Cell_Size(2) = TargetStructure.CellSizeZ

        ArrayCount = 1
        For loopDIM As Integer = 0 To 2
            ArrayCount *= Cell_Count(loopDIM)
        Next
        Return 0
    End Function

    Public Overrides Function CreateArrayName()
        ArrayName = GetTypeName(ArrayType) & ", Material: " & MaterialName & ", Element: " & ElementName & ", Energy: " & EnergyName
        Return 0
    End Function

    ''' <summary>
    ''' Clears the values for a fresh accumulation and returns -1 if the array was never allocated.
    ''' DataMax and DataMin are left unchanged.
    ''' </summary>
    Function ZeroMyData()
        If IsNothing(DataArray) Then Return -1
        For loopIndex As Integer = 0 To DataArray.Count - 1
            DataArray(loopIndex) = 0
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Sets the array type from InitString and hides the line-data menu entries. AutoRedraw is only
    ''' enabled below 20000 cells, so a 30 x 30 x 30 grid (27000) has it off.
    ''' </summary>
    Public Overrides Sub InitStuff(Optional ByVal InitString As String = "")
        MyBase.InitStuff(InitString)
        ArrayType = GetArrayTypeByName(InitString, ArrayType)
        MyWindow.RemoveLineDataToolStripMenuItem.Visible = False 'disable button, because should not be used for non-AD ion beam transport mode
        MyWindow.AddLineDataToolStripMenuItem.Visible = False
        MyWindow.ShowLineInPlotToolStripMenuItem.Visible = False
        If ArrayCount < 20000 Then AutoRedraw = True Else AutoRedraw = False
    End Sub

End Class
