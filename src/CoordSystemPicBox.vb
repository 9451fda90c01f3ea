''' <summary>
''' Draws onto an in-memory bitmap. The zoom is kept as fractions of the Origin to MaxPoint span, so
''' the pixel scale can be rebuilt whenever the bitmap size changes.
''' </summary>
Public Class CoordSystemPicBox
    Inherits class_CoordinateSystem

    Public BMP As Drawing.Bitmap
    Public bGraphics As Drawing.Graphics

    Public ZoomBottomLeft As PointF     ' Relative coords wrt Origin and MaxPoint (0<len<1)
    Public ZoomTopRight As PointF       ' Relative coords wrt Origin and MaxPoint (0<len<1)

    Public Sub New()
        ' Normal constructor without specified values
        Me.New(1, 1)
    End Sub

    Public Sub New(ByVal Width As Integer, ByVal Height As Integer)
        ' Creates a new coordinate object with a bitmap of the specified size
        ' The underlying bitmap is instantiated.

        ' Create Bitmap (initialized as empty)
        BMP = New Drawing.Bitmap(Width, Height)

        ' Set the underlying graphics object to the newly created bitmap
        bGraphics = Drawing.Graphics.FromImage(BMP)

        ' Initialize data (defaults)
        Origin.X = 0
        Origin.Y = 0
        ' A unit span keeps the divisors nonzero. If MaxPoint is later set equal to Origin on an
        ' axis, ZoomSetByDataPoints and CreateCoordScaling divide by zero.
        MaxPoint.X = 1
        MaxPoint.Y = 1

        ' Load zoom defaults
        ZoomReset()

        ' Initialize scaling
        CreateCoordScaling()
    End Sub

    Public Sub ZoomReset()
        ' Resets zoom to full extent
        ZoomBottomLeft.X = 0
        ZoomBottomLeft.Y = 0

        ZoomTopRight.X = 1
        ZoomTopRight.Y = 1
    End Sub

    Public Sub ZoomSetByDataPoints(ByVal BottomLeft As PointF, ByVal TopRight As PointF)
        ' Sets the zoom level in the coordinate system
        ' in response to selection by mouse etc.

        ' Check validity of arguments
        Dim tmp As Double

        ' Corners may arrive in any order, for example from a drag toward the upper left. Swapping
        ' makes BottomLeft the minimum on each axis.
        If BottomLeft.X > TopRight.X Then
            tmp = BottomLeft.X
            BottomLeft.X = TopRight.X
            TopRight.X = tmp
        End If
        If BottomLeft.Y > TopRight.Y Then
            tmp = BottomLeft.Y
            BottomLeft.Y = TopRight.Y
            TopRight.Y = tmp
        End If

        ' Check if box is too small
        If (TopRight.X - BottomLeft.X) < 0.001 Then Exit Sub
        ' A box narrower than 0.001 data units on either axis keeps the current zoom, so a plain
        ' click does not produce a zero-width range.
        If (TopRight.Y - BottomLeft.Y) < 0.001 Then Exit Sub

        ' DataPoints are absolute coordinates, and must be converted into relative ones wrt Origin and MaxPoint
        ZoomBottomLeft.X = (BottomLeft.X - Origin.X) / (MaxPoint.X - Origin.X)
        ZoomBottomLeft.Y = (BottomLeft.Y - Origin.Y) / (MaxPoint.Y - Origin.Y)

        ' Corners outside the user range are clamped to 0..1. For example, Origin.X 0, MaxPoint.X
        ' 200 and BottomLeft.X -20 give -0.1, which becomes 0.
        If ZoomBottomLeft.X < 0 Then ZoomBottomLeft.X = 0
        If ZoomBottomLeft.X > 1 Then ZoomBottomLeft.X = 1
        If ZoomBottomLeft.Y < 0 Then ZoomBottomLeft.Y = 0
        If ZoomBottomLeft.Y > 1 Then ZoomBottomLeft.Y = 1

        ZoomTopRight.X = (TopRight.X - Origin.X) / (MaxPoint.X - Origin.X)
        ZoomTopRight.Y = (TopRight.Y - Origin.Y) / (MaxPoint.Y - Origin.Y)

        If ZoomTopRight.X < 0 Then ZoomTopRight.X = 0
        If ZoomTopRight.X > 1 Then ZoomTopRight.X = 1
        If ZoomTopRight.Y < 0 Then ZoomTopRight.Y = 0
        If ZoomTopRight.Y > 1 Then ZoomTopRight.Y = 1

        ' Update scaling
        CreateCoordScaling()
    End Sub

    ''' <summary>
    ''' Maps the zoomed window Min..Max onto the whole bitmap, with Y flipped so Min.Y lands on row
    ''' Height and Max.Y on row 0. For example, Width 400, Min.X 10 and Max.X 110 give ax 4 and bx
    ''' -40, so X 60 maps to pixel 200.
    ''' </summary>
    Public Overrides Sub CreateCoordScaling()
        ' Calculates the coordinate scaling parameters
        ' (Used for both Zooming and Draw-On-Screen)

        Dim Max As PointF
        Dim Min As PointF

        ' Calculate user's working region
        Min.X = Origin.X + ZoomBottomLeft.X * (MaxPoint.X - Origin.X)
        Min.Y = Origin.Y + ZoomBottomLeft.Y * (MaxPoint.Y - Origin.Y)
        Max.X = Origin.X + ZoomTopRight.X * (MaxPoint.X - Origin.X)
        Max.Y = Origin.Y + ZoomTopRight.Y * (MaxPoint.Y - Origin.Y)

        ax = BMP.Width / (Max.X - Min.X)
        bx = -Min.X * ax
        ay = -BMP.Height / (Max.Y - Min.Y)
        by = BMP.Height - Min.Y * ay
    End Sub

    Public Overrides Sub SetNewSize(ByVal Width As Integer, ByVal Height As Integer)
        ' Sets a new size to the display region
        ' Creates a new underlying bitmap and creates new graphics object

        ' Create Bitmap (initialized as empty). The old bitmap may still be shown by a picture box,
        ' so only its graphics object is released here.
        BMP = New Drawing.Bitmap(Width, Height)

        ' Set the underlying graphics object to the newly created bitmap
        bGraphics.Dispose()
        bGraphics = Drawing.Graphics.FromImage(BMP)

        ' Recreate coordinate system (apply new size)
        CreateCoordScaling()

        DebugMessage("New bitmap created with " & Width & "x" & Height & ".", True, False)
    End Sub

    Public Overrides Function DrawLine(ByVal Point1 As System.Drawing.PointF, ByVal Point2 As System.Drawing.PointF, ByRef pPen As System.Drawing.Pen)
        ' Draws a line in the coordinate system

        ' Convert points from Coord to Target
        Dim tPoint1 As PointF
        Dim tPoint2 As PointF

        ConvertCoordsToTarget(Point1, tPoint1)
        ConvertCoordsToTarget(Point2, tPoint2)

        ' Use bitmap to draw underlying line
        bGraphics.DrawLine(pPen, tPoint1, tPoint2)
        Return 0
    End Function

    Public Overrides Function DrawLineDirect(ByVal Point1 As System.Drawing.PointF, ByVal Point2 As System.Drawing.PointF, ByRef pPen As System.Drawing.Pen)
        ' Draws a line in the Bitmap without coordinate conversion
        bGraphics.DrawLine(pPen, Point1, Point2)
        Return 0
    End Function

    ''' <summary>
    ''' WidthHeight is a size in data units, not a second corner. Only the pen's brush is used.
    ''' </summary>
    Public Overrides Function DrawRect(ByVal Point1 As PointF, ByVal WidthHeight As PointF, ByRef pPen As Pen)
        ' Draws a filled rectangle in the coordinate system

        ' Convert points from Coord to Target
        Dim tPoint1 As PointF
        Dim w As Single
        Dim h As Single

        w = ax * WidthHeight.X
        h = ay * WidthHeight.Y
        ConvertCoordsToTarget(Point1, tPoint1)

        ' If the height is negative, we need to adjust a couple of things to correctly draw a rectangle,
        ' even in cases when the height is negative (i.e. top of rectangle is displayed at a lower depth than the bottom)
        If h < 0 Then
            tPoint1.Y = tPoint1.Y + h
            h = -h
        End If

        ' Use bitmap to draw underlying rectangle
        bGraphics.FillRectangle(pPen.Brush, tPoint1.X, tPoint1.Y, w, h)
        Return 0
    End Function

    Public Overrides Function ClearMe()
        ' Clear Canvas
        bGraphics.FillRectangle(Brushes.White, 0, 0, BMP.Width, BMP.Height)
        Return 0
    End Function
End Class
