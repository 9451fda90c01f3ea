' Defines a sphere, a triangular prism and a regular N-sided prism as target shapes, plus an arrow
' drawn on top of the cylinder shape, all through the same class_TargetObjects overrides. Each
' shape keeps its own dimensions and appends them to the end of a property grid, then reads them
' back from those same trailing rows. Each shape writes its dimensions as PropSep-terminated
' fields in a fixed order, and its string constructor reads them back in that order. The string
' constructor first passes the whole string to the base constructor. Each shape also tests whether
' a point in local coordinates lies inside it, and draws a wireframe through
' DrawLineFromObjectSystem.
Option Explicit On
Option Strict On
Option Infer Off

Imports WindowsApplication1.mod3DView
Imports WindowsApplication1.class_TargetObjects

Public Class TargetObjectSphere
    Inherits class_TargetObjects

    ''' <summary>
    ''' Radius of a ball centred on the local origin.
    ''' </summary>
    Public Radius As Double

    ''' <summary>
    ''' Appends one row, so the radius sits in the grid's last row; ChangeMoreProperties depends on
    ''' it staying last.
    ''' </summary>
    Public Overrides Function DisplayMoreProperties(ByRef dgrid As System.Windows.Forms.DataGridView) As Object

        With dgrid
            .Rows.Add(1)
            Dim r As Integer = .Rows.Count

            .Rows(r - 1).Cells(0).Value = "Radius"
            .Rows(r - 1).Cells(1).Value = Radius
        End With
        Return 0
    End Function

    Public Overrides Function GetMoreProperties() As String
        Dim strRes As String = ""

        strRes += CStr(Radius) + PropSep

        Return strRes
    End Function

    Public Overrides Function ChangeMoreProperties(ByRef dgrid As System.Windows.Forms.DataGridView) As Object
        With dgrid
            Dim r As Integer = .Rows.Count
            ' Reads the last row, where DisplayMoreProperties put the radius; Val turns
            ' non-numeric text into 0.
            Radius = Val(.Rows(r - 1).Cells(1).Value)
        End With
        Return 0
    End Function

    Public Overrides Function IsInsideLocal(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Boolean
        Dim b As Boolean = True
        ' Compares squared distances, so no square root is needed, and points on the surface count
        ' as inside; with Radius 2, point (1,1,1) gives 3, which is not above 4, so it is inside.
        If X * X + Y * Y + Z * Z > Radius * Radius Then b = False
        Return b
    End Function

    Public Overrides Function SetMoreProperties(ByVal strProp As String) As Object
        Return 0
    End Function

    Public Sub New()
        ObjectType = TargetObjectTypes.TO_SPHERE
        TypeName = GetTypeName(ObjectType)
    End Sub

    Public Sub New(ByVal Properties As String)
        MyBase.New(Properties)
        ObjectType = TargetObjectTypes.TO_SPHERE
        If Len(ObjectName) < 1 Then ObjectName = "New sphere"

        TypeName = GetTypeName(TargetObjectTypes.TO_SPHERE)

        If Len(Properties) > 0 Then
            Dim arSphProps() As String = Split(Properties, PropSep)
            If arSphProps.Count < 1 Then
                DebugMessage("Error! Sphere object definition contains too few properties! Cannot set them.", True, False)
                Exit Sub
            End If

            ' Field 0 is the radius, the one field GetMoreProperties writes.
            Radius = Val(arSphProps(0))
        End If

    End Sub

    ''' <summary>
    ''' Draws latitude rings and then meridians, sampling both angles every 20 degrees; fi is
    ''' measured from +Z, so a point's height is Radius*cos(fi) and its ring radius is
    ''' Radius*sin(fi).
    ''' </summary>
    Public Overrides Sub DrawYourself(ByVal Canv As My3DCanvasDrawing)
        Dim tetta, fi As Double
        Dim X0, Y0, Z0 As Double

        For i As Integer = 0 To 180 Step 20
            fi = i / 180 * Math.PI
            Dim R_ As Double = Math.Cos(fi) * Radius
            ' j runs to 360, which repeats the 0 point, so each ring closes.
            For j As Integer = 0 To 360 Step 20
                tetta = j / 180 * Math.PI
                Dim X1 As Double = Radius * Math.Cos(tetta) * Math.Sin(fi)
                Dim Y1 As Double = Radius * Math.Sin(tetta) * Math.Sin(fi)
                ' i > 0 skips the ring at fi = 0, which collapses to a single point; j > 0 stops
                ' the first point of a ring from joining the last point of the previous ring.
                If i > 0 And j > 0 Then
                    DrawLineFromObjectSystem(X0, Y0, R_, X1, Y1, R_, Canv)
                End If

                X0 = X1
                Y0 = Y1
            Next j
        Next i
        ' Each meridian runs from pole to pole; tetta = 0 is skipped, but tetta = 360 draws the
        ' same meridian.
        For i As Integer = 0 To 360 Step 20
            tetta = i / 180 * Math.PI
            For j As Integer = 0 To 180 Step 20
                fi = j / 180 * Math.PI
                Dim R_ As Double = Math.Cos(fi) * Radius
                Dim X1 As Double = Radius * Math.Cos(tetta) * Math.Sin(fi)
                Dim Y1 As Double = Radius * Math.Sin(tetta) * Math.Sin(fi)
                If i > 0 And j > 0 Then
                    ' Z0 is needed here because height changes along a meridian, unlike along a
                    ' ring.
                    DrawLineFromObjectSystem(X0, Y0, Z0, X1, Y1, R_, Canv)
                End If

                X0 = X1
                Y0 = Y1
                Z0 = R_
            Next j
        Next i
    End Sub

End Class

Public Class TargetObjectTriPrism
    Inherits class_TargetObjects

    ''' <summary>
    ''' BaseLength runs along +X from the origin. Alpha is the angle in degrees at the origin
    ''' between the base and a second side of length SideLength. Height is the extrusion along +Z,
    ''' starting at 0.
    ''' </summary>
    Public BaseLength As Double
    Public Alpha As Double
    Public SideLength As Double
    Public Height As Double

    ''' <summary>
    ''' Fills the last four rows in a fixed order that ChangeMoreProperties reads back by offset
    ''' from the end.
    ''' </summary>
    Public Overrides Function DisplayMoreProperties(ByRef dgrid As System.Windows.Forms.DataGridView) As Object
        With dgrid
            .Rows.Add(4)
            Dim r As Integer = .Rows.Count

            .Rows(r - 4).Cells(0).Value = "Baselength"
            .Rows(r - 3).Cells(0).Value = "Alpha"
            .Rows(r - 2).Cells(0).Value = "Sidelength"
            .Rows(r - 1).Cells(0).Value = "Height"

            .Rows(r - 4).Cells(1).Value = BaseLength
            .Rows(r - 3).Cells(1).Value = Alpha
            .Rows(r - 2).Cells(1).Value = SideLength
            .Rows(r - 1).Cells(1).Value = Height
        End With
        Return 0
    End Function

    Public Overrides Function GetMoreProperties() As String
        Dim strRes As String = ""

        ' Field order here must match the string constructor: base, angle, side, height.
        strRes += CStr(BaseLength) + PropSep
        strRes += CStr(Alpha) + PropSep
        strRes += CStr(SideLength) + PropSep
        strRes += CStr(Height) + PropSep

        Return strRes
    End Function

    Public Overrides Function ChangeMoreProperties(ByRef dgrid As System.Windows.Forms.DataGridView) As Object
        With dgrid
            Dim r As Integer = .Rows.Count
            BaseLength = Val(.Rows(r - 4).Cells(1).Value)
            Alpha = Val(.Rows(r - 3).Cells(1).Value)
            SideLength = Val(.Rows(r - 2).Cells(1).Value)
            Height = Val(.Rows(r - 1).Cells(1).Value)
        End With
        Return 0
    End Function

    Public Overrides Function IsInsideLocal(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Boolean
        On Error Resume Next
        Dim b As Boolean = True
        ' z1 is the X of the left edge at height Y, and z2 is the apex height.
        Dim z1 As Double = Y / Math.Tan(Alpha * Math.PI / 180)
        Dim z2 As Double = Math.Sin(Alpha * Math.PI / 180) * SideLength
        ' z3 is the right edge, which falls linearly from BaseLength at Y = 0 to the apex X at Y =
        ' z2. For example, with BaseLength 4, Alpha 90 and SideLength 3, at Y = 1.5 X must lie
        ' between 0 and 2.
        Dim z3 As Double = z1 + BaseLength * (z2 - Y) / z2

        If Y < 0 Then b = False
        If Y > z2 Then b = False

        If X < z1 Then b = False
        If X > z3 Then b = False

        If Z < 0 Then b = False
        If Z > Height Then b = False

        Return b
    End Function

    Public Overrides Function SetMoreProperties(ByVal strProp As String) As Object
        Return 0
    End Function

    Public Sub New()
        ObjectType = TargetObjectTypes.TO_TRIPRISM
        TypeName = GetTypeName(ObjectType)
    End Sub

    Public Sub New(ByVal Properties As String)
        MyBase.New(Properties)

        If Len(ObjectName) < 1 Then ObjectName = "New triangular prism"
        ObjectType = TargetObjectTypes.TO_TRIPRISM

        TypeName = GetTypeName(TargetObjectTypes.TO_TRIPRISM)

        If Len(Properties) > 0 Then
            Dim arProps() As String = Split(Properties, PropSep)
            ' All four fields are required; if fewer are present, every dimension keeps its
            ' default.
            If arProps.Count < 4 Then
                DebugMessage("Error! Tri_prism object definition contains too few properties! Cannot set them.", True, False)
                Exit Sub
            End If

            BaseLength = Val(arProps(0))
            Alpha = Val(arProps(1))
            SideLength = Val(arProps(2))
            Height = Val(arProps(3))
        End If

    End Sub

    ''' <summary>
    ''' X1, Y1 is the apex of the triangle; the other two corners are the origin and (BaseLength,
    ''' 0).
    ''' </summary>
    Public Overrides Sub DrawYourself(ByVal Canv As My3DCanvasDrawing)
        Dim Y1 As Double = SideLength * Math.Sin(Alpha * Math.PI / 180)
        Dim X1 As Double = SideLength * Math.Cos(Alpha * Math.PI / 180)

        ' Draws the triangle at three levels: Z = 0, Height/2 and Height.
        For i As Integer = 0 To 2
            Dim Z_ As Double = Height * i / 2
            DrawLineFromObjectSystem(0, 0, Z_, BaseLength, 0, Z_, Canv)
            DrawLineFromObjectSystem(0, 0, Z_, X1, Y1, Z_, Canv)
            DrawLineFromObjectSystem(X1, Y1, Z_, BaseLength, 0, Z_, Canv)
        Next i

        DrawLineFromObjectSystem(0, 0, 0, 0, 0, Height, Canv)
        DrawLineFromObjectSystem(BaseLength, 0, 0, BaseLength, 0, Height, Canv)
        DrawLineFromObjectSystem(X1, Y1, 0, X1, Y1, Height, Canv)
    End Sub

End Class

Public Class TargetObjectRegularPrism
    Inherits class_TargetObjects

    ''' <summary>
    ''' DiameterFull is measured vertex to vertex. RadiusSmall is the centre-to-face distance
    ''' derived from it.
    ''' </summary>
    Public DiameterFull As Double
    Public RadiusSmall As Double
    Public N As Integer
    ''' <summary>
    ''' Cached angle between corners and its cosine and sine; CalcRadFromDiam must be rerun whenever
    ''' N or DiameterFull changes.
    ''' </summary>
    Private NAngle, AngCos, AngSin As Double
    ''' <summary>
    ''' Full thickness, centred on Z = 0.
    ''' </summary>
    Public Z_Size As Double

    Public Overrides Function DisplayMoreProperties(ByRef dgrid As System.Windows.Forms.DataGridView) As Object
        With dgrid
            .Rows.Add(3)
            Dim r As Integer = .Rows.Count

            .Rows(r - 3).Cells(0).Value = "diameter"
            .Rows(r - 2).Cells(0).Value = "number of corners"
            .Rows(r - 1).Cells(0).Value = "z size"
            .Rows(r - 3).Cells(1).Value = DiameterFull
            .Rows(r - 2).Cells(1).Value = N
            .Rows(r - 1).Cells(1).Value = Z_Size
        End With
        Return 0
    End Function

    Public Overrides Function GetMoreProperties() As String
        Dim strRes As String = ""

        strRes += CStr(DiameterFull) + PropSep
        strRes += CStr(N) + PropSep
        strRes += CStr(Z_Size) + PropSep

        Return strRes
    End Function

    Public Overrides Function ChangeMoreProperties(ByRef dgrid As System.Windows.Forms.DataGridView) As Object
        With dgrid
            Dim r As Integer = .Rows.Count
            DiameterFull = Val(.Rows(r - 3).Cells(1).Value)
            N = CInt(Val(.Rows(r - 2).Cells(1).Value))
            ' Called once both DiameterFull and N are read, and before any inside test uses the
            ' cached values.
            CalcRadFromDiam()
            Z_Size = Val(.Rows(r - 1).Cells(1).Value)
        End With
        Return 0
    End Function

    ''' <summary>
    ''' Tests the point against the face whose outward normal is +X, then rotates the point by
    ''' NAngle N-1 times, testing it against each of the other faces in turn. For a square with
    ''' DiameterFull 10 (apothem about 3.54), the point (0,4) reaches X = 4 on the third rotation
    ''' and is outside.
    ''' </summary>
    Public Overrides Function IsInsideLocal(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Boolean
        Dim b As Boolean = True

        If X > RadiusSmall Then b = False

        For i As Integer = 1 To N - 1
            ' t keeps the old X so the Y update uses unrotated values; X and Y are ByVal, so the
            ' caller's values are unchanged.
            Dim t As Double = X
            X = AngCos * X - AngSin * Y
            Y = AngSin * t + AngCos * Y
            If X > RadiusSmall Then b = False
        Next i

        If Math.Abs(Z) > Z_Size / 2 Then b = False
        Return b
    End Function

    Public Overrides Function SetMoreProperties(ByVal strProp As String) As Object
        Return 0
    End Function

    ''' <summary>
    ''' Defaults to a hexagon with diameter 10 and thickness 10.
    ''' </summary>
    Public Sub New()
        N = 6
        DiameterFull = 10
        Z_Size = 10
        ObjectType = TargetObjectTypes.TO_REGPRISM
        TypeName = GetTypeName(ObjectType)
        CalcRadFromDiam()
    End Sub

    Public Sub New(ByVal Properties As String)
        MyBase.New(Properties)

        If Len(ObjectName) < 1 Then ObjectName = "New prism"
        ObjectType = TargetObjectTypes.TO_REGPRISM

        TypeName = GetTypeName(TargetObjectTypes.TO_REGPRISM)

        If Len(Properties) > 0 Then
            Dim arProps() As String = Split(Properties, PropSep)
            If arProps.Count < 3 Then
                DebugMessage("Error! Reg_Prism object definition contains too few properties! Cannot set them.", True, False)
                Exit Sub
            End If

            DiameterFull = Val(arProps(0))
            N = CInt(Val(arProps(1)))
            Z_Size = Val(arProps(2))
            ' Run after all fields are read. On the early exit above, this call is skipped as
            ' well.
            CalcRadFromDiam()
        End If

    End Sub
    ''' <summary>
    ''' Starts with the two corners at plus and minus half of NAngle around +X, which bound the face
    ''' with normal +X. Each pass draws that face's top edge, bottom edge and one vertical edge,
    ''' then rotates to the next face.
    ''' </summary>
    Public Overrides Sub DrawYourself(ByVal Canv As My3DCanvasDrawing)
        Dim X1, Y1 As Double
        X1 = RadiusSmall
        Y1 = Math.Sin(NAngle / 2) * DiameterFull / 2
        Dim X0 As Double = X1
        Dim Y0 As Double = -Y1
        Dim Z_ As Double = Z_Size / 2

        For i As Integer = 0 To N - 1
            DrawLineFromObjectSystem(X0, Y0, Z_, X1, Y1, Z_, Canv)
            DrawLineFromObjectSystem(X0, Y0, -Z_, X1, Y1, -Z_, Canv)
            DrawLineFromObjectSystem(X0, Y0, Z_, X0, Y0, -Z_, Canv)
            X0 = X1
            Y0 = Y1
            X1 = X0 * AngCos - Y0 * AngSin
            Y1 = X0 * AngSin + Y0 * AngCos
        Next i
    End Sub

    ''' <summary>
    ''' Clamps N to at least 3 so the angle stays defined. For example, N = 6 and DiameterFull 10
    ''' give NAngle = 60 degrees and RadiusSmall = 5*cos(30 degrees), about 4.33.
    ''' </summary>
    Private Sub CalcRadFromDiam()
        If N < 3 Then N = 3
        NAngle = 2 * Math.PI / N
        AngCos = Math.Cos(NAngle)
        AngSin = Math.Sin(NAngle)

        RadiusSmall = DiameterFull / 2 * Math.Cos(NAngle / 2)
    End Sub
End Class

Public Class TargetObjectArrow
    Inherits TargetObjectCylinder

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Draws the inherited cylinder, then adds a cone whose base ring has twice the Radius at
    ''' Height/2 and whose tip is on the axis at Height/1.5.
    ''' </summary>
    Public Overrides Sub DrawYourself(ByVal Canv As My3DCanvasDrawing)

        MyBase.DrawYourself(Canv)

        Dim tetta As Double
        Dim X0, Y0 As Double
        Dim X1 As Double
        Dim Y1 As Double
        ' Every 20 degrees, draws a line from the ring point to the tip; from the second point on,
        ' it also draws the ring segment back to the previous point, and the 360 point closes the
        ' ring.
        For i As Integer = 0 To 360 Step 20
            tetta = i / 180 * Math.PI
            X1 = 2 * Radius * Math.Cos(tetta)
            Y1 = 2 * Radius * Math.Sin(tetta)

            DrawLineFromObjectSystem(X1, Y1, Height / 2, 0, 0, Height / 1.5, Canv)
            If i > 0 Then DrawLineFromObjectSystem(X1, Y1, Height / 2, X0, Y0, Height / 2, Canv)

            X0 = X1
            Y0 = Y1
        Next i

    End Sub
End Class
