Imports WindowsApplication1.modGeneral
Imports WindowsApplication1.modVectors

Public Module mod3DView

    Public Block3dView As My3DCanvasDrawing
    Public Object3dView As My3DCanvasDrawing

    ''' <summary>
    ''' Direc must be unit length. PlaneX and PlaneY span the plane perpendicular to Direc and are
    ''' rebuilt by ConstructCameraPlaneVectors.
    ''' </summary>
    Public Structure CameraView

        Public Position As Double()
        Public Direc As Double()

        ''' <summary>
        ''' Projected offsets grow in proportion to this distance.
        ''' </summary>
        Public PlaneDist As Double

        Public ViewRotation As Double

        Public PlaneX As Double()
        Public PlaneY As Double()

        Public ScaleCamPlane As Double
        ''' <summary>
        ''' Pixel position where a point on the view axis lands.
        ''' </summary>
        Public XOffset As Double
        Public YOffset As Double

        ''' <summary>
        ''' Shared by the draw routines, which overwrite its Color and Width. The Pen is a
        ''' reference, so these changes persist even through copies of the structure.
        ''' </summary>
        Public CurrentPen As Pen

    End Structure

    ''' <summary>
    ''' Errors are swallowed. If a projected coordinate is infinite or NaN, CInt overflows and the
    ''' DrawLine statement is skipped.
    ''' </summary>
    Public Sub DrawLineOnCamera(ByRef Point1() As Double, ByRef Point2() As Double, ByRef Canv As My3DCanvasDrawing, ByVal Col As Color)
        'this draws a space line on the camera plane

        Dim Px1 As Double, Px2 As Double, Py1 As Double, Py2 As Double

        On Error Resume Next

        ProjectSpacePointToCameraPlane(Point1, Px1, Py1, Canv.Camera)
        ProjectSpacePointToCameraPlane(Point2, Px2, Py2, Canv.Camera)

        Canv.Camera.CurrentPen.Color = Col
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, CInt(Px1), CInt(Py1), CInt(Px2), CInt(Py2))

    End Sub

    Public Sub DrawLineOnCamera(ByRef Point1() As Double, ByRef Point2() As Double, ByRef Canv As My3DCanvasDrawing, ByVal Col As Color, ByVal LineWidth As Integer)
        'this draws a space line on the camera plane (sets Width property of camera pen)

        Canv.Camera.CurrentPen.Width = LineWidth
        DrawLineOnCamera(Point1, Point2, Canv, Col)
        ' The width is reset to 1, not to its previous value.
        Canv.Camera.CurrentPen.Width = 1.0#

    End Sub

    Public Sub DrawLineOnCamera(ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, ByRef Canv As My3DCanvasDrawing, ByVal Col As Color, Optional ByVal LineWidth As Integer = 1)
        Dim Point1(2) As Double
        Dim Point2(2) As Double
        Point1(0) = X1
        Point1(1) = Y1
        Point1(2) = Z1
        Point2(0) = X2
        Point2(1) = Y2
        Point2(2) = Z2
        DrawLineOnCamera(Point1, Point2, Canv, Col, LineWidth)
    End Sub

    ''' <summary>
    ''' R = Point - Position and d = Direc·R, the depth along the view axis. R/d has depth 1, and
    ''' subtracting Direc leaves only the sideways offset. Example with the InitCamera defaults: the
    ''' origin gives R = (1000,1000,1000), d ≈ 1732, R/d = Direc, offset 0, so it lands at (XOffset,
    ''' YOffset).
    ''' </summary>
    Public Function ProjectSpacePointToCameraPlane(ByRef Point() As Double, ByRef Px As Double, ByRef Py As Double, ByRef Cam As CameraView)
        'project point to camera plane

        Dim RelativeVector(2) As Double
        Dim DistOnCAMVect As Double
        Dim VectorOnCAMLine(2) As Double
        Dim VectorOnCAMVector(2) As Double
        Dim VectorOnCAMPlane(2) As Double

        modVectors.VectorSubtract(Point, Cam.Position, RelativeVector)

        DistOnCAMVect = VectorScalarProduct(Cam.Direc, RelativeVector)

        ' A point level with the camera gives d = 0, which produces infinite or NaN results.
        ' Points behind the camera give a negative d and are not rejected.
        modVectors.VectorMultiply(RelativeVector, 1.0# / DistOnCAMVect, VectorOnCAMLine)

        modVectors.VectorSubtract(VectorOnCAMLine, Cam.Direc, VectorOnCAMVector)

        modVectors.VectorMultiply(VectorOnCAMVector, Cam.PlaneDist, VectorOnCAMPlane)

        'now find the projections of the CAMplane vector onto the plane vectors
        Px = VectorScalarProduct(VectorOnCAMPlane, Cam.PlaneX) * Cam.ScaleCamPlane + Cam.XOffset
        ' Negated because screen Y grows downward.
        Py = -VectorScalarProduct(VectorOnCAMPlane, Cam.PlaneY) * Cam.ScaleCamPlane + Cam.YOffset

        ' The return value is always 0; results come back through Px and Py.
        ProjectSpacePointToCameraPlane = 0

    End Function

    Public Function ProjectSpacePointToCameraPlane(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByRef Px As Double, ByRef Py As Double, ByRef Cam As CameraView)
        Dim Point(2) As Double
        Point(0) = X
        Point(1) = Y
        Point(2) = Z
        ProjectSpacePointToCameraPlane(Point, Px, Py, Cam)
        ProjectSpacePointToCameraPlane = 0
    End Function

    Public Function ProjectSpacePointToCameraPlane(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByRef ReturnPoint As PointF, ByRef Cam As CameraView)
        Dim Point(2) As Double
        Point(0) = X
        Point(1) = Y
        Point(2) = Z
        ProjectSpacePointToCameraPlane(Point, ReturnPoint, Cam)
        ProjectSpacePointToCameraPlane = 0
    End Function

    ''' <summary>
    ''' Px and Py are narrowed from Double to Single in the PointF.
    ''' </summary>
    Public Function ProjectSpacePointToCameraPlane(ByRef Point() As Double, ByRef ReturnPoint As PointF, ByRef Cam As CameraView)
        Dim Px As Double
        Dim Py As Double
        ProjectSpacePointToCameraPlane(Point, Px, Py, Cam)
        ReturnPoint.X = Px
        ReturnPoint.Y = Py
        ProjectSpacePointToCameraPlane = 0
    End Function

    ''' <summary>
    ''' This builds the camera's up vector by removing the Direc component from a world axis.
    ''' Default example: Direc ≈ (0.577,0.577,0.577) and Y = (0,1,0) give Y - 0.577·Direc =
    ''' (-0.333,0.667,-0.333), which normalizes to (-0.408,0.816,-0.408).
    ''' </summary>
    Public Function ConstructCameraPlaneVectors(ByRef Cam As CameraView)
        'this function constructs the camera vectors on the cameraplane
        'these vectors span the camera plane with the properties:
        '-perpendicular to each other
        '-perpendicular to camera direction
        '-are normalized

        ReDim Cam.PlaneX(2)
        ' ReDim allocates new arrays, so arrays previously assigned to these fields are left
        ' untouched.
        ReDim Cam.PlaneY(2)

        Dim IVector(2) As Double
        Dim DistOnDirVector As Double
        Dim RelativeVector(2) As Double

        ' World Y is used as the hint unless the camera looks almost straight along +Y or -Y. There
        ' Y is nearly parallel to Direc and the remainder would shrink toward zero.
        If Math.Abs(Cam.Direc(1)) < 0.99999 Then
            IVector(0) = 0
            IVector(1) = 1
            IVector(2) = 0
        Else
            IVector(0) = 1
            IVector(1) = 0
            IVector(2) = 0
        End If

        'project to find vector of plane, perpendicular to CAM direction
        'first measure the projection of the incoming vector
        DistOnDirVector = VectorScalarProduct(IVector, Cam.Direc)

        'now take the relative vector of the incoming vector, that is rel to plane
        modVectors.VectorMultiply(Cam.Direc, -DistOnDirVector, RelativeVector)

        'add all together to find plane vector
        modVectors.VectorAdd(IVector, RelativeVector, Cam.PlaneY)

        'now scale the camplane vector y to unit length
        modVectors.VectorNormalize(Cam.PlaneY)

        'rotate planeY 90 deg around CAM.DIREC to get planeX vector
        VectorFreeRotate(Cam.PlaneY, Cam.PlaneX, Cam.Direc, Math.PI / 2.0#)

        'now scale the camplane vector x to unit length
        modVectors.VectorNormalize(Cam.PlaneX)

        ConstructCameraPlaneVectors = 0

    End Function

    ''' <summary>
    ''' Normalizes first so the plane vectors end up scaled by ScaleCamPlane rather than by earlier
    ''' scaling.
    ''' </summary>
    Public Sub CameraScalePlane(ByRef cam As CameraView)
        modVectors.VectorNormalize(cam.PlaneX)
        modVectors.VectorNormalize(cam.PlaneY)

        modVectors.VectorMultiply(cam.PlaneX, cam.ScaleCamPlane)
        modVectors.VectorMultiply(cam.PlaneY, cam.ScaleCamPlane)
    End Sub

    Public Sub InitCamera(ByRef Cam As CameraView)
        'initialise camera dimensions for the internal drawing depictions
        'this will be done as our plan 3D view scheme... if you don't like it, you can reprogram it yourself.
        ' ---    camera view
        '
        '        Z   Y
        '         \ |
        '          \|     X

        'set camera position and direction 
        'camera direction must be a normalised vector for correct viewing, and you must make sure:
        'cam.position must be different from cam.direc by at least 10.0# in each dimension
        ReDim Cam.Position(2)
        ReDim Cam.Direc(2)
        Cam.Position(0) = -1000.0#
        Cam.Position(1) = -1000.0#
        Cam.Position(2) = -1000.0#

        Cam.Direc(0) = 1.0#
        Cam.Direc(1) = 1.0#
        Cam.Direc(2) = 1.0#

        ' The projection treats Direc·R as a distance and subtracts Direc, which is only correct
        ' for a unit vector.
        modVectors.VectorNormalize(Cam.Direc)

        'set plane distance.. this is the projection distance of the camera plane before any scaling is applied
        'this is a scalar distance, direction is determined by the camera position and direction vectors
        Cam.PlaneDist = 500.0#

        'set plane rotation... a scalar rotation about the camera view vector
        Cam.ViewRotation = 0#

        'scale factor distance on camera plane. Scales entire camera plane.
        Cam.ScaleCamPlane = 0.2#
        ' InitMy3DCanvas and UpdateScaleFromPictureBox replace these with the canvas centre.
        Cam.XOffset = 100.0#
        Cam.YOffset = 100.0#

        Cam.ViewRotation = Math.PI * 3.0# / 2.0# 'consistent with a rotation of -90 deg in cam space
        'now call the subroutine that constructs the vector defining the plane space and these are assigned
        'to the PlaneX and PlaneY vectors in CAMERA subtype
        ConstructCameraPlaneVectors(Cam)

        ' Each call creates a new Pen object.
        Cam.CurrentPen = New Pen(Color.Red, 1.0#)

        ' This must follow ConstructCameraPlaneVectors, because it rescales the vectors that call
        ' creates.
        CameraScalePlane(Cam)

    End Sub

    Public Sub UpdateScaleFromPictureBox(ByRef pBox As PictureBox, ByRef Canv As My3DCanvasDrawing)
        ' Sizes under 50 px are ignored, and the old bitmap and offsets are kept.
        If pBox.Width < 50 Then Exit Sub
        If pBox.Height < 50 Then Exit Sub

        Canv.Camera.XOffset = pBox.Width / 2.0#
        Canv.Camera.YOffset = pBox.Height / 2.0#
        Canv.Width = pBox.Width
        Canv.Height = pBox.Height
        ' Canv.BMP must already exist. The bitmap and the GraphicEngine drawing on it are replaced.
        Canv.GraphicEngine.Dispose()
        Canv.BMP.Dispose()
        Canv.BMP = New Drawing.Bitmap(Canv.Width, Canv.Height)
        Canv.GraphicEngine = Graphics.FromImage(Canv.BMP)
    End Sub

    ''' <summary>
    ''' This is a value type, so copies share BMP, GraphicEngine, Camera.CurrentPen and the fonts,
    ''' but not Width, Height or the camera's numeric fields.
    ''' </summary>
    Public Structure My3DCanvasDrawing
        Public BMP As Drawing.Bitmap
        Public Width As Integer
        Public Height As Integer
        Public Camera As CameraView
        Public GraphicEngine As Graphics
        Public CurrentFont As Font
        Public CurrentBoldFont As Font
        Public FontBrush As Brush
    End Structure


    Public Sub InitMy3DCanvas(ByRef MC As My3DCanvasDrawing, ByVal Width As Integer, ByVal Height As Integer)
        ' The old graphics object and bold font are released, then every field is reset, so nothing
        ' from a previous canvas survives. The old bitmap is left to the garbage collector, as a
        ' picture box may still show it.
        If MC.GraphicEngine IsNot Nothing Then MC.GraphicEngine.Dispose()
        If MC.CurrentBoldFont IsNot Nothing Then MC.CurrentBoldFont.Dispose()
        MC = New My3DCanvasDrawing
        MC.Width = Width
        MC.Height = Height
        If MC.BMP IsNot Nothing Then
            MC.BMP.Dispose()
        End If
        MC.BMP = New Bitmap(Width, Height)
        InitCamera(MC.Camera)
        ' The offsets put the view-axis point at the bitmap centre.
        MC.Camera.XOffset = MC.Width / 2.0#
        MC.Camera.YOffset = MC.Height / 2.0#
        MC.GraphicEngine = Graphics.FromImage(MC.BMP)
        ' The font is taken from a control on frmTargetStructure, so that form's control must
        ' exist when this runs.
        MC.CurrentFont = frmTargetStructure.cmdUpdate.Font
        MC.CurrentBoldFont = New Font(MC.CurrentFont.FontFamily, 12, FontStyle.Bold)
        MC.FontBrush = Brushes.Black
    End Sub

    Public Sub InitMy3DCanvas(ByRef MC As My3DCanvasDrawing)
        InitMy3DCanvas(MC, 200, 200)
    End Sub

    ''' <summary>
    ''' Passing ByVal is enough here because GraphicEngine is a reference.
    ''' </summary>
    Public Sub ViewFillWhite(ByVal Canv As My3DCanvasDrawing)
        Canv.GraphicEngine.FillRectangle(Brushes.White, 0, 0, Canv.Width, Canv.Height)
    End Sub

    ''' <summary>
    ''' The projected point becomes the top-left corner of the text. Errors are swallowed, so the
    ''' text is silently skipped.
    ''' </summary>
    Public Sub WriteTextOnCamera(ByVal strText As String, ByVal Canv As My3DCanvasDrawing, ByRef Position As Double(), Optional ByVal UseBold As Boolean = False)
        'this writes text on the camera plane

        Dim Px1 As Double, Py1 As Double

        On Error Resume Next

        ProjectSpacePointToCameraPlane(Position, Px1, Py1, Canv.Camera)
        WriteTextOnCameraCAMPos(strText, Canv, CInt(Px1), CInt(Py1), UseBold)

    End Sub
    Public Sub WriteTextOnCamera(ByVal strText As String, ByVal Canv As My3DCanvasDrawing, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, Optional ByVal UseBold As Boolean = False)
        'this writes text on the camera plane
        Dim Position(2) As Double
        Position(0) = X
        Position(1) = Y
        Position(2) = Z

        WriteTextOnCamera(strText, Canv, Position, UseBold)

    End Sub
    Public Sub WriteTextOnCameraCAMPos(ByVal strText As String, ByVal Canv As My3DCanvasDrawing, ByVal X As Integer, ByVal Y As Integer, Optional ByVal UseBold As Boolean = False)
        'this draws text on the CAMERA plane

        On Error Resume Next

        If UseBold Then
            Canv.GraphicEngine.DrawString(strText, Canv.CurrentBoldFont, Canv.FontBrush, X, Y)
        Else
            Canv.GraphicEngine.DrawString(strText, Canv.CurrentFont, Canv.FontBrush, X, Y)
        End If
    End Sub

    Public Sub DrawPolygonOnCameraCAMPos(ByRef Canv As My3DCanvasDrawing, ByRef PointList() As PointF, ByRef pPen As Pen)
        ' This fills with the pen's brush; no outline is drawn.
        Canv.GraphicEngine.FillPolygon(pPen.Brush, PointList)
    End Sub

    ''' <summary>
    ''' VectorList rows 0..MaxIndex hold x, y and z in columns 0..2. The polygon is filled with the
    ''' pen's current colour, and errors are not caught.
    ''' </summary>
    Public Sub DrawPolygonOnCamera(ByRef Canv As My3DCanvasDrawing, ByRef VectorList(,) As Double, ByVal MaxIndex As Integer)
        Dim Index As Integer
        Dim ArrayTemp(MaxIndex) As PointF
        For Index = 0 To MaxIndex
            ProjectSpacePointToCameraPlane(VectorList(Index, 0), VectorList(Index, 1), VectorList(Index, 2), ArrayTemp(Index), Canv.Camera)
        Next Index
        Canv.GraphicEngine.FillPolygon(Canv.Camera.CurrentPen.Brush, ArrayTemp)
    End Sub

    Public Sub DrawLineOnCameraCAMPos(ByRef Canv As My3DCanvasDrawing, ByRef Point1 As PointF, ByRef Point2 As PointF, ByRef pPen As Pen)
        'this draws the camera lines on the camera plane
        Canv.GraphicEngine.DrawLine(pPen, Point1, Point2)
    End Sub

    Public Sub DrawArrowOnCamera(ByRef Head() As Double, ByRef Tail() As Double, ByRef Canv As My3DCanvasDrawing, ByVal Col As Color, Optional ByVal LineWidth As Integer = 1, Optional ByVal HeadLength As Integer = 10)
        Dim Angle2 As Double
        Dim PointCamHead As PointF = New PointF()
        Dim PointCamTail As PointF = New PointF
        Canv.Camera.CurrentPen.Width = LineWidth
        Canv.Camera.CurrentPen.Color = Col

        ProjectSpacePointToCameraPlane(Head, PointCamHead, Canv.Camera)
        ProjectSpacePointToCameraPlane(Tail, PointCamTail, Canv.Camera)

        DrawLineOnCameraCAMPos(Canv, PointCamHead, PointCamTail, Canv.Camera.CurrentPen)

        'Rotate arrows to place them parallel to the line
        Angle2 = System.Math.Atan2(PointCamHead.Y - PointCamTail.Y, PointCamHead.X - PointCamTail.X) + System.Math.PI

        'Draw arrow heads
        PointCamTail.X = PointCamHead.X + HeadLength * System.Math.Cos(Angle2 + 0.5)
        ' Each barb is HeadLength pixels long and sits 0.5 rad (about 28.6°) to one side of the
        ' shaft.
        PointCamTail.Y = PointCamHead.Y + HeadLength * System.Math.Sin(Angle2 + 0.5)
        DrawLineOnCameraCAMPos(Canv, PointCamHead, PointCamTail, Canv.Camera.CurrentPen)

        PointCamTail.X = PointCamHead.X + HeadLength * System.Math.Cos(Angle2 - 0.5)
        PointCamTail.Y = PointCamHead.Y + HeadLength * System.Math.Sin(Angle2 - 0.5)
        DrawLineOnCameraCAMPos(Canv, PointCamHead, PointCamTail, Canv.Camera.CurrentPen)

        ' Only the width is reset; the pen keeps Col.
        Canv.Camera.CurrentPen.Width = 1.0#

    End Sub

    Public Sub DrawArrowOnCamera(ByVal HeadX As Double, ByVal HeadY As Double, ByVal HeadZ As Double, ByVal TailX As Double, ByVal TailY As Double, ByVal TailZ As Double, ByRef Canv As My3DCanvasDrawing, ByVal Col As Color, Optional ByVal LineWidth As Integer = 1, Optional ByVal HeadLength As Integer = 10)
        Dim Head(2) As Double
        Dim Tail(2) As Double
        Head(0) = HeadX
        Head(1) = HeadY
        Head(2) = HeadZ
        Tail(0) = TailX
        Tail(1) = TailY
        Tail(2) = TailZ
        DrawArrowOnCamera(Head, Tail, Canv, Col, LineWidth, HeadLength)
    End Sub

    ''' <summary>
    ''' This draws an axis-aligned box between opposite corners Point1 and Point2. Corner index
    ''' bits: 4 = x from Point2, 2 = y from Point2, 1 = z from Point2. So 0 is Point1 and 7 is
    ''' Point2.
    ''' </summary>
    Public Sub DrawCubeOnCamera(ByRef Point1() As Double, ByRef Point2() As Double, ByRef Canv As My3DCanvasDrawing, ByVal Col As Color, Optional ByVal LineWidth As Integer = 1)
        'this draws a cube on the camera plane

        On Error Resume Next

        Dim ArrayPoints(7) As PointF
        Dim TempPoint(2) As Double

        ProjectSpacePointToCameraPlane(Point1, ArrayPoints(0), Canv.Camera)

        TempPoint(0) = Point1(0)
        TempPoint(1) = Point1(1)
        TempPoint(2) = Point2(2)
        ProjectSpacePointToCameraPlane(TempPoint, ArrayPoints(1), Canv.Camera)

        TempPoint(0) = Point1(0)
        TempPoint(1) = Point2(1)
        TempPoint(2) = Point1(2)
        ProjectSpacePointToCameraPlane(TempPoint, ArrayPoints(2), Canv.Camera)

        TempPoint(0) = Point1(0)
        TempPoint(1) = Point2(1)
        TempPoint(2) = Point2(2)
        ProjectSpacePointToCameraPlane(TempPoint, ArrayPoints(3), Canv.Camera)

        TempPoint(0) = Point2(0)
        TempPoint(1) = Point1(1)
        TempPoint(2) = Point1(2)
        ProjectSpacePointToCameraPlane(TempPoint, ArrayPoints(4), Canv.Camera)

        TempPoint(0) = Point2(0)
        TempPoint(1) = Point1(1)
        TempPoint(2) = Point2(2)
        ProjectSpacePointToCameraPlane(TempPoint, ArrayPoints(5), Canv.Camera)

        TempPoint(0) = Point2(0)
        TempPoint(1) = Point2(1)
        TempPoint(2) = Point1(2)
        ProjectSpacePointToCameraPlane(TempPoint, ArrayPoints(6), Canv.Camera)

        ProjectSpacePointToCameraPlane(Point2, ArrayPoints(7), Canv.Camera)

        Canv.Camera.CurrentPen.Width = LineWidth
        Canv.Camera.CurrentPen.Color = Col

        ' The face at x = Point1(0).
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(0), ArrayPoints(1))
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(1), ArrayPoints(3))
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(3), ArrayPoints(2))
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(2), ArrayPoints(0))

        ' The face at x = Point2(0).
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(4), ArrayPoints(5))
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(5), ArrayPoints(7))
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(7), ArrayPoints(6))
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(6), ArrayPoints(4))

        ' These edges join the two faces corner to corner, where indices differ only in bit 4.
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(0), ArrayPoints(4))
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(1), ArrayPoints(5))
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(2), ArrayPoints(6))
        Canv.GraphicEngine.DrawLine(Canv.Camera.CurrentPen, ArrayPoints(3), ArrayPoints(7))

        ' Only the width is reset; the pen keeps Col.
        Canv.Camera.CurrentPen.Width = 1.0#

    End Sub

    Public Sub DrawCubeOnCamera(ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, ByRef Canv As My3DCanvasDrawing, ByVal Col As Color, Optional ByVal LineWidth As Integer = 1)
        Dim Point1(2) As Double
        Dim Point2(2) As Double
        Point1(0) = X1
        Point1(1) = Y1
        Point1(2) = Z1

        Point2(0) = X2
        Point2(1) = Y2
        Point2(2) = Z2
        DrawCubeOnCamera(Point1, Point2, Canv, Col, LineWidth)
    End Sub


End Module
