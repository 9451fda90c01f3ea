''' <summary>
''' Maps data values to colours by linear interpolation between ascending breakpoints (DataPoints)
''' paired with Colors. InitDefaultColorScale and ColorScaleFromForm produce the breakpoints and
''' colours. Both end in InitColorMapFromDataPointsAndColors, which caches RGB bytes in ColorBytes
''' and calls SetDataValues to cache DataPointLast and DataWidth and to set the scale box's x range.
''' DataMin and DataMax must be set before those calls, because DataWidth comes from them rather
''' than from the points. DataValueToColor also counts values into a 256-bin histogram that
''' ColorizeScale draws beside the scale, and ClearHistogram resets it between passes.
''' </summary>
Public Class class_SegmentedColorMap
    Public SegmentCount As Integer = 1
    Public DataMin As Double
    Public DataMax As Double
    ''' <summary>
    ''' Breakpoints in ascending order, which GetSegmentOfDataPoint relies on. Colors holds one
    ''' colour per breakpoint.
    ''' </summary>
    Public DataPoints() As Double
    Public DataPointLast As Double
    Public DataWidth As Double
    Public Colors() As Color
    Public ColorLast As Color
    ''' <summary>
    ''' Indexed (breakpoint, channel) with channels R, G, B.
    ''' </summary>
    Public ColorBytes(,) As Byte

    Public Const ColorHistogramBins As Integer = 256
    Public ColorHistogramBinWidth As Double
    ''' <summary>
    ''' Bins span DataMin to DataMax in 256 equal steps.
    ''' </summary>
    Public ColorHistogram(ColorHistogramBins - 1) As Integer

    Public ColorScaleSystem As CoordSystemPicBox

    Public Sub New(ByRef ColorScalePicBox As CoordSystemPicBox)
        ' Refusing Nothing ensures SetDataValues always has a scale box to update.
        If ColorScalePicBox Is Nothing Then Throw New Exception()
        Me.ColorScaleSystem = ColorScalePicBox
    End Sub

    Public Function GetColor(ByVal DataValue As Double) As System.Drawing.Color
        ' A zero range or a value below the first point gets the first colour. A value at or above
        ' the last point gets ColorLast.
        If Me.DataWidth = 0 Then Return Me.Colors(0)
        If DataValue < Me.DataPoints(0) Then Return Me.Colors(0)
        If DataValue >= Me.DataPointLast Then Return Me.ColorLast
        Dim C1, C2 As Byte
        Dim DataColorComponents(3) As Byte

        Dim segment As Integer = Me.GetSegmentOfDataPoint(DataValue)
        Dim fraction As Double = 0.0 '0 <= fraction < 1
        If Me.DataPoints(segment + 1) <> Me.DataPoints(segment) Then
            ' Example: points 0 and 10, value 2.5 gives fraction 0.25.
            fraction = (DataValue - Me.DataPoints(segment)) / (Me.DataPoints(segment + 1) - Me.DataPoints(segment))
        End If
        Dim i As Integer = 0
        While i <= 2
            C1 = Me.ColorBytes(segment, i)
            C2 = Me.ColorBytes(segment + 1, i)
            ' Each channel moves linearly from C1 to C2. For 0 to 255 at fraction 0.5, 127.5
            ' rounds to 128.
            DataColorComponents(i) = CByte(CInt(C1) + (CInt(C2) - CInt(C1)) * fraction)
            i += 1
        End While
        Return Me.CreateColorFromComponents(DataColorComponents)
    End Function

    Public Function DataValueToColor(ByVal DataValue As Double) As System.Drawing.Color
        If Me.DataWidth = 0.0 Then
            Return Me.Colors(0)
        End If
        On Error Resume Next
        ' Example: DataMin 0, width 10, value 5 gives 127.5, which rounds to bin 128. Values
        ' outside the range give an index that raises, Resume Next skips the count, and the colour
        ' is still returned.
        Dim i As Integer = CInt((DataValue - Me.DataMin) / Me.DataWidth * 255.0)
        Me.ColorHistogram(i) += 1
        Return GetColor(DataValue)
    End Function

    Public Function EditColorMap() As System.Windows.Forms.DialogResult
        Dim frm As New frmColorMapEditor(Me)

        Dim erg As DialogResult
        ' The presets write into this map, so Cancel puts the old points and colours back.
        Dim OldPoints() As Double = Me.DataPoints, OldColors() As Color = Me.Colors

        ' Colors must have as many entries as DataPoints, because each row pairs the two.
        Me.ColorScaleToForm(frm)
        erg = frm.ShowDialog()
        ' Cancel rebuilds ColorBytes, DataWidth and the scale axis from the saved arrays.
        If erg = Windows.Forms.DialogResult.OK Then Me.ColorScaleFromForm(frm) Else InitColorMapFromDataPointsAndColors(OldPoints, OldColors)
        Return erg
    End Function


    Public Sub ColorScaleToForm(ByRef Form As frmColorMapEditor)
        With Form.dGridValColors
            .Rows.Clear()
            .Rows.Add(Me.DataPoints.Length)
            .AllowUserToAddRows = True
            For i As Integer = 0 To Me.DataPoints.Length - 1
                .Rows(i).Cells(0).Value = Me.DataPoints(i)
                .Rows(i).Cells(1).Style.BackColor = Me.Colors(i)
                ' The hex text is for display; ColorScaleFromForm reads the cell background
                ' colour.
                .Rows(i).Cells(1).Value = Hex(Me.Colors(i).ToArgb)
            Next
        End With
    End Sub


    Public Sub ColorScaleFromForm(ByRef Form As frmColorMapEditor)
        Dim i As Integer
        With Form.dGridValColors
            Try
                ' Sorting by value keeps the breakpoints ascending for interpolation. If the sort
                ' fails, the rows are read in their current order.
                .Sort(.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            Catch ex As Exception
                DebugMessage("Error: Cannot sort data: " & ex.Message, True)
            End Try

            ' Turning this off removes the blank new-entry row, so RowCount counts only real rows.
            .AllowUserToAddRows = False
            ReDim Me.DataPoints(.RowCount - 1)
            ReDim Me.Colors(.RowCount - 1)
            For i = 0 To .RowCount - 1
                Me.DataPoints(i) = Val(.Rows(i).Cells(0).Value)
                Me.Colors(i) = .Rows(i).Cells(1).Style.BackColor
            Next
        End With
        'initialize the color map using the new data:
        InitColorMapFromDataPointsAndColors(Me.DataPoints, Me.Colors)
    End Sub

    ''' <summary>
    ''' DataValueToColor only adds to the bins, so they must be cleared before each new colouring
    ''' pass.
    ''' </summary>
    Public Function ClearHistogram()
        For i As Integer = 0 To Me.ColorHistogram.Length - 1
            Me.ColorHistogram(i) = 0
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The array is taken as given. DataWidth uses DataMin/DataMax, not the first and last points.
    ''' </summary>
    Public Function SetDataValues(ByVal dValues() As Double)
        Me.DataPoints = dValues
        Me.DataPointLast = Me.DataPoints(Me.DataPoints.Length - 1)
        Me.DataWidth = Me.DataMax - Me.DataMin
        Me.ColorScaleSystem.Origin.X = Me.DataMin
        Me.ColorScaleSystem.MaxPoint.X = Me.DataMax
        Me.ColorScaleSystem.CreateCoordScaling()
        Return 0
    End Function

    ''' <summary>
    ''' NaN arguments keep the current DataMin/DataMax.
    ''' </summary>
    Public Sub InitDefaultColorScale(ByVal ScaleName As String, Optional ByVal NewDataMin As Double = Double.NaN, Optional ByVal NewDataMax As Double = Double.NaN)
        Dim SegmentPointCount As Integer = 2
        Dim NewColors(1) As Color

        If Not Double.IsNaN(NewDataMin) Then Me.DataMin = NewDataMin
        If Not Double.IsNaN(NewDataMax) Then Me.DataMax = NewDataMax
        'Set some standard values first:
        'Minimum and maximum points of the scale:
        ReDim Me.DataPoints(0 To SegmentPointCount - 1)
        Me.DataPoints(0) = Me.DataMin
        Me.DataPoints(SegmentPointCount - 1) = Me.DataMax
        Me.DataWidth = Me.DataMax - Me.DataMin

        'Now set specified values:
        Select Case ScaleName
            Case "blackwhite"
                SegmentPointCount = 2
                NewColors(0) = Color.Black
                NewColors(1) = Color.White
            Case "redzeroblue"
                SegmentPointCount = 3
                ReDim Me.DataPoints(0 To SegmentPointCount - 1)
                ReDim NewColors(0 To SegmentPointCount - 1)
                Me.DataPoints(0) = Me.DataMin
                ' The middle point is fixed at 0, so values below zero shade from red and values
                ' above zero shade towards blue.
                Me.DataPoints(1) = 0.0
                Me.DataPoints(SegmentPointCount - 1) = Me.DataMax
                NewColors(0) = Color.Red
                NewColors(1) = Color.White
                NewColors(2) = Color.Blue
            Case "rainbowjet"
                SegmentPointCount = 7
                ReDim Me.DataPoints(0 To SegmentPointCount - 1)
                ReDim NewColors(0 To SegmentPointCount - 1)
                Me.DataPoints(0) = Me.DataMin
                For i As Integer = 1 To SegmentPointCount - 1
                    ' Even spacing, e.g. DataMin 0 and DataMax 60 give 0, 10, 20, 30, 40, 50, 60.
                    Me.DataPoints(i) = Me.DataMin + i * Me.DataWidth / (SegmentPointCount - 1)
                Next
                NewColors(0) = Color.Black
                NewColors(1) = Color.DarkViolet
                NewColors(2) = Color.Blue
                NewColors(3) = Color.Green
                NewColors(4) = Color.Yellow
                NewColors(5) = Color.Red
                NewColors(6) = Color.White
            Case Else
                DebugMessage("Create standard color scale.", True)
                SegmentPointCount = 2
                NewColors(0) = Settings.StandardLowerColor
                NewColors(1) = Settings.StandardUpperColor
                ReDim Me.DataPoints(0 To SegmentPointCount - 1)
                Me.DataPoints(0) = Me.DataMin
                Me.DataPoints(SegmentPointCount - 1) = Me.DataMax
        End Select
        Me.DataPointLast = Me.DataPoints(SegmentPointCount - 1)
        'init color map with the color scale:
        InitColorMapFromDataPointsAndColors(Me.DataPoints, NewColors)
    End Sub

    ''' <summary>
    ''' NewColors needs at least as many entries as Data. ColorLast is taken from its last entry.
    ''' </summary>
    Public Sub InitColorMapFromDataPointsAndColors(ByVal Data() As Double, ByVal NewColors() As Color)
        Dim i As Integer
        ' Must run first, because the ColorBytes size below comes from the updated DataPoints.
        Me.SetDataValues(Data)

        Dim pointCount As Integer = Me.DataPoints.Length
        ReDim Me.ColorBytes(0 To pointCount - 1, 0 To 2)
        Me.Colors = NewColors
        Me.ColorLast = NewColors(NewColors.Length - 1)
        For i = 0 To pointCount - 1
            Me.ColorBytes(i, 0) = Me.Colors(i).R
            Me.ColorBytes(i, 1) = Me.Colors(i).G
            Me.ColorBytes(i, 2) = Me.Colors(i).B
        Next
    End Sub

    ''' <summary>
    ''' Advances while the value lies beyond the segment's upper point, e.g. points 0, 5, 10: 7
    ''' gives segment 1, and 5 gives segment 0 with fraction 1. The caller ensures the value lies
    ''' below the last point so the loop stops.
    ''' </summary>
    Private Function GetSegmentOfDataPoint(ByVal DataValue) As Double
        Dim segment As Integer = 0
        While DataValue > Me.DataPoints(segment + 1)
            segment += 1
        End While
        Return segment
    End Function


    Private Function GetColorComponents(ByRef Source As Color, ByRef Dest() As Byte)
        Dim i As Integer = Source.ToArgb
        ' The bytes follow machine byte order, with blue first and alpha last on little-endian
        ' hardware. That differs from the R, G, B order of ColorBytes.
        Dest = BitConverter.GetBytes(i)
        Return 0
    End Function

    Public Function CreateColorFromComponents(ByRef Components() As Byte) As Color
        Dim i As Integer

        ' R·65536 + G·256 + B minus 2^24 equals the signed 32-bit ARGB value with alpha 255.
        i = &H10000 * Components(0) + &H100 * Components(1) + Components(2) - &H1000000
        Return Color.FromArgb(i)

    End Function


    ''' <summary>
    ''' Moves the starting or ending point of the scale.
    ''' </summary>
    ''' <param name="Fraction">Fractional part of total point range.</param>
    ''' <param name="SegmentFirst">True if first segment point should be moved, otherwise last.</param>
    Public Function MoveSegment(ByVal Fraction As Double, ByVal SegmentFirst As Boolean)
        If Fraction >= 0 And Fraction <= 1.0 Then
            ' Fraction is relative to DataMin..DataMax, e.g. range 0 to 200 with 0.25 gives 50.
            ' Only the breakpoint moves; the colours stay.
            Dim AbsDist As Double = Me.DataMin + Fraction * Me.DataWidth
            If SegmentFirst Then
                Me.DataPoints(0) = AbsDist
            Else
                Me.DataPoints(Me.DataPoints.Length - 1) = AbsDist
                Me.DataPointLast = AbsDist
            End If
        Else
            modGeneral.DebugMessage("Invalid fraction for segment move:" & Fraction, True)
        End If
        Return 0
    End Function

    Public Function SetSingleColor(ByVal SegmentIndex As Integer, ByVal NewColor As Color)
        ' An index of -1 selects the last breakpoint.
        If SegmentIndex = -1 Then SegmentIndex = Me.Colors.Length - 1
        If SegmentIndex < 0 Or SegmentIndex >= Me.Colors.Length Then
            modGeneral.DebugMessage("Invalid color map segment index:" & SegmentIndex, True)
            Return 0
        End If
        Me.Colors(SegmentIndex) = NewColor
        Me.ColorBytes(SegmentIndex, 0) = NewColor.R
        Me.ColorBytes(SegmentIndex, 1) = NewColor.G
        Me.ColorBytes(SegmentIndex, 2) = NewColor.B
        ' Keeps GetColor's above-range colour in step with the last breakpoint.
        If SegmentIndex = Me.Colors.Length - 1 Then Me.ColorLast = NewColor
        Return 0
    End Function


    ''' <summary>
    ''' Draws the color scale plus a corresponding color histogram if wanted.
    ''' </summary>
    ''' <param name="PicBox">Output CoordSystemPicBox.</param>
    ''' <param name="DrawScalingLine">If true, draw line marking the scale's first and last data point</param>
    ''' <param name="DrawHistogram">If true, draw color histogram next to scale</param>
    Public Sub ColorizeScale(ByRef PicBox As CoordSystemPicBox, Optional ByVal DrawScalingLine As Boolean = True, Optional ByVal DrawHistogram As Boolean = True)
        Dim p1, p2 As PointF
        On Error GoTo Failed
        DebugMessage("Colorizing scale ... ", False)
        Dim i As Integer
        Dim f As Double
        Dim Col As Double
        Dim penScale As Pen = New Pen(Color.Black, 1.0)
        Dim LastY As Double = 0
        Dim penHistogram As Pen = New Pen(Color.Green)
        Dim HistHeight As Integer = PicBox.BMP.Height
        ' Paths fill no histogram; an empty one gives a flat line instead of NaN.
        Dim Scaling As Double = HistHeight / Math.Max(Me.ColorHistogram.Max, 1)
        Dim tmpY As Double
        For i = 0 To PicBox.BMP.Width
            ' f runs from 0 to 1 inclusive, so the bin index CInt(f·255) stays within 0 to 255.
            f = i / PicBox.BMP.Width ' fraction 0 <= f < 1
            Col = Me.DataMin + (f * (Me.DataWidth))
            penScale.Color = Me.GetColor(Col)
            PicBox.bGraphics.DrawLine(penScale, i, 0, i, HistHeight)
            tmpY = HistHeight - Me.ColorHistogram(CInt(f * 255.0)) * Scaling
            If DrawHistogram And i > 0 Then PicBox.bGraphics.DrawLine(penHistogram, i - 1, CInt(LastY), i, CInt(tmpY))
            LastY = tmpY
        Next
        If DrawScalingLine Then
            ' The line runs in data coordinates from the first to the last breakpoint, marking
            ' where the scale's colour ramp begins and ends.
            p1.X = Me.DataPoints(0)
            p1.Y = 0
            p2.X = Me.DataPointLast
            p2.Y = 1
            PicBox.DrawLine(p1, p2, Pens.Red)
        End If
        frmAnalyzeResults.picBoxHistogram.Image = PicBox.BMP
        DebugMessage("OK", True)
        penScale.Dispose() : penHistogram.Dispose()
        Exit Sub
' Any drawing error is logged and the picture box image is left as it was.
Failed:
        DebugMessage("failed!", True)
        If penHistogram IsNot Nothing Then penScale.Dispose() : penHistogram.Dispose()
        Exit Sub
    End Sub

End Class
