Public Class TargetObjectCylinder
    Inherits class_TargetObjects

    Public Radius As Double
    Public Height As Double


    ''' <summary>
    ''' Appends two rows at the end of the grid. ChangeMoreProperties reads the last two rows back.
    ''' </summary>
    Public Overrides Function DisplayMoreProperties(ByRef dgrid As DataGridView)
        'this adds more property rows for the block-specific properties in this case.
        Dim GridCountbefore As Integer
        With dgrid
            .Rows.Add(2)
            GridCountbefore = .Rows.Count
            .Rows.Item(GridCountbefore - 2).Cells(0).Value = "Radius"
            ' This row holds Height.
            .Rows.Item(GridCountbefore - 1).Cells(0).Value = "z size"
            .Rows.Item(GridCountbefore - 2).Cells(1).Value = Radius
            .Rows.Item(GridCountbefore - 1).Cells(1).Value = Height

        End With
        Return (0)
    End Function

    Public Overrides Function GetMoreProperties() As String
        Dim Temp_Str As String
        Temp_Str = ""

        Temp_Str = Temp_Str & Radius & PropSep
        Temp_Str = Temp_Str & Height & PropSep

        Return Temp_Str
    End Function

    Public Overrides Function ChangeMoreProperties(ByRef dgrid As DataGridView)
        'here, we already know the properties have changed but not actually changed them - did this in the class_targetobjects routine.
        With dgrid
            Dim gridcountbefore As Integer = .Rows.Count
            Radius = Val(.Rows(gridcountbefore - 2).Cells(1).Value)
            Height = Val(.Rows(gridcountbefore - 1).Cells(1).Value)

        End With

        Return 0
    End Function

    ''' <summary>
    ''' The side surface counts as inside (&gt; rather than &gt;=), but the two end faces are
    ''' outside. Example: Radius 2 accepts X=2, Y=0 when Z is within range.
    ''' </summary>
    Public Overrides Function IsInsideLocal(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Boolean
        'returns true, if the point given is in the object's body.
        'first check all ouside tests - as soon as one is false, the point is outside
        Dim IsInside As Boolean = True


        If Z <= -Height / 2 Then IsInside = False
        If Z >= +Height / 2 Then IsInside = False

        If (X * X + Y * Y) > (Radius * Radius) Then IsInside = False

        Return IsInside

    End Function

    Public Overrides Function SetMoreProperties(ByVal strProp As String)
        Return 0
    End Function

    Public Sub New()
        MyBase.New()
        ObjectType = TargetObjectTypes.TO_CYLINDER
        TypeName = GetTypeName(ObjectType)
    End Sub

    ''' <summary>
    ''' Requires 3 fields though only 2 are used. The base passes the trailing empty field of a
    ''' saved line, e.g. "1.5|4||" splits into 4 fields.
    ''' </summary>
    Public Sub New(ByVal Properties As String)
        MyBase.New(Properties) 'loads the general props
        ObjectType = TargetObjectTypes.TO_CYLINDER
        If Len(ObjectName) < 1 Then ObjectName = "New cylinder"
        TypeName = GetTypeName(TargetObjectTypes.TO_CYLINDER)

        'reads the specific props
        If Len(Properties) > 0 Then
            Dim propstring() As String
            propstring = Split(Properties, PropSep)


            If propstring.Count < 3 Then
                DebugMessage("Error! Cylinder object definition contains too few properties! Cannot set them.", True, False)
                Exit Sub
            End If

            Radius = Val(propstring(0))
            Height = Val(propstring(1))

        End If

    End Sub

    ''' <summary>
    ''' Draws 19 points, 0 to 360 in steps of 20. The point at 360 repeats the one at 0, which
    ''' closes the rings into 18 segments.
    ''' </summary>
    Public Overrides Sub DrawYourself(ByVal Canv As My3DCanvasDrawing)
        'draw selves in the given canvas in the object system (this function must know how a Cylinder looks from inside).
        Dim p1x As Double
        Dim p1y As Double
        Dim p0x As Double
        Dim p0y As Double


        For i As Integer = 0 To 360 Step 20
            ' This local Phi hides the field only inside this method. DrawLineFromObjectSystem
            ' still rotates with the object's own Phi.
            Dim Phi As Double
            Phi = i / 180 * Math.PI
            p1x = Radius * Math.Cos(Phi)
            p1y = Radius * Math.Sin(Phi)
            DrawLineFromObjectSystem(p1x, p1y, Height / 2, p1x, p1y, -Height / 2, Canv)

            ' The first point has no previous point to connect to.
            If i > 0 Then
                DrawLineFromObjectSystem(p1x, p1y, Height / 2, p0x, p0y, Height / 2, Canv)
                DrawLineFromObjectSystem(p1x, p1y, -Height / 2, p0x, p0y, -Height / 2, Canv)
                ' Adds a middle ring at z = 0 besides the top and bottom rings.
                DrawLineFromObjectSystem(p1x, p1y, 0, p0x, p0y, 0, Canv)
            End If

            p0x = p1x
            p0y = p1y


        Next

    End Sub


End Class
