''' <summary>
''' Maps points between user coordinates and a drawing target with a per-axis linear transform,
''' target = coord * a + b. Subclasses set ax, bx, ay and by in CreateCoordScaling, which must run
''' again after Origin, MaxPoint or the target size change; the conversion functions then read those
''' shared coefficients.
''' </summary>
Public MustInherit Class class_CoordinateSystem
    Public ax, bx, ay, by As Double
    Public Origin As PointF     ' Coordinate origin (absolute, depends exclusively on User settings)
    Public MaxPoint As PointF   ' Coordinate max point (absolute coordinate, depends exlusively on User values)

    Public Function ConvertCoordsToTarget(ByRef srcPoint As PointF, ByRef destPoint As PointF)
        destPoint.X = srcPoint.X * ax + bx
        destPoint.Y = srcPoint.Y * ay + by

        Return 0
    End Function

    Public Function ConvertTargetToCoords(ByRef srcPoint As PointF, ByRef destPoint As PointF)
        ' Inverse of ConvertCoordsToTarget; for example, ax = 100 and bx = -50 map target x = 150
        ' back to 2.
        destPoint.X = (srcPoint.X - bx) / ax
        destPoint.Y = (srcPoint.Y - by) / ay

        Return 0
    End Function

    Public MustOverride Function DrawLine(ByVal Point1 As PointF, ByVal point2 As PointF, ByRef pPen As System.Drawing.Pen)
    Public MustOverride Function DrawLineDirect(ByVal Point1 As PointF, ByVal point2 As PointF, ByRef pPen As System.Drawing.Pen)
    Public MustOverride Function DrawRect(ByVal Point1 As PointF, ByVal point2 As PointF, ByRef pPen As System.Drawing.Pen)
    Public MustOverride Function ClearMe()
    Public MustOverride Sub CreateCoordScaling()
    Public MustOverride Sub SetNewSize(ByVal Width As Integer, ByVal Height As Integer)
End Class
