''' <summary>
''' Defines a box-shaped target object centred on its own origin, with full edge lengths X_Size,
''' Y_Size and Z_Size. It adds these three sizes to the base class's property grid rows, saved
''' property string and string constructor. IsInsideLocal receives a point that the base class has
''' already moved into the object system. DrawYourself passes the twelve box edges through the base
''' class's transform back to lab coordinates.
''' </summary>
Public Class TargetObjectBlock
    Inherits class_TargetObjects

    ''' <summary>
    ''' Full edge lengths; every test and drawing uses half of each size as the distance from the
    ''' centre.
    ''' </summary>
    Public X_Size As Double
    Public Y_Size As Double
    Public Z_Size As Double


    Public Overrides Function DisplayMoreProperties(ByRef dgrid As DataGridView)
        'this adds more property rows for the block-specific properties in this case.
        Dim GridCountbefore As Integer
        With dgrid
            .Rows.Add(3)
            ' Rows.Count is read after adding, so the last three rows are the block rows;
            ' ChangeMoreProperties reads them back by the same offsets.
            GridCountbefore = .Rows.Count
            .Rows.Item(GridCountbefore - 3).Cells(0).Value = "x size"
            .Rows.Item(GridCountbefore - 2).Cells(0).Value = "y size"
            .Rows.Item(GridCountbefore - 1).Cells(0).Value = "z size"
            .Rows.Item(GridCountbefore - 3).Cells(1).Value = X_Size
            .Rows.Item(GridCountbefore - 2).Cells(1).Value = Y_Size
            .Rows.Item(GridCountbefore - 1).Cells(1).Value = Z_Size
        End With
        Return (0)
    End Function

    Public Overrides Function GetMoreProperties() As String
        Dim Temp_Str As String
        Temp_Str = ""

        ' Appended after the base fields and type name. Each value ends with PropSep, so a block
        ' with sizes 10, 20 and 30 yields "10|20|30|".
        Temp_Str = Temp_Str & X_Size & PropSep
        Temp_Str = Temp_Str & Y_Size & PropSep
        Temp_Str = Temp_Str & Z_Size & PropSep

        Return Temp_Str
    End Function

    Public Overrides Function ChangeMoreProperties(ByRef dgrid As DataGridView)
        'here, we already know the properties have changed but not actually changed them - did this in the class_targetobjects routine.
        With dgrid
            Dim gridcountbefore As Integer = .Rows.Count
            ' Val turns text that is not numeric into 0, so a bad cell sets that size to zero.
            X_Size = Val(.Rows(gridcountbefore - 3).Cells(1).Value)
            Y_Size = Val(.Rows(gridcountbefore - 2).Cells(1).Value)
            Z_Size = Val(.Rows(gridcountbefore - 1).Cells(1).Value)

        End With

        Return 0
    End Function

    Public Overrides Function IsInsideLocal(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Boolean
        'returns true, if the point given is in the object's body.
        'first check all ouside tests - as soon as one is false, the point is outside
        Dim IsInside As Boolean = True
        ' The bounds are strict, so a point on a face counts as outside. With X_Size = 10, X = 5
        ' is outside and X = 4.9 is inside; a zero size puts every point outside.
        If X <= -X_Size / 2 Then IsInside = False
        If X >= +X_Size / 2 Then IsInside = False

        If Y <= -Y_Size / 2 Then IsInside = False
        If Y >= +Y_Size / 2 Then IsInside = False

        If Z <= -Z_Size / 2 Then IsInside = False
        If Z >= +Z_Size / 2 Then IsInside = False

        Return IsInside

    End Function

    Public Overrides Function SetMoreProperties(ByVal strProp As String)

        ' Returns 0 without reading strProp.
        Return 0
    End Function

    Public Sub New()
        MyBase.New()
        ObjectType = TargetObjectTypes.TO_BLOCK
        TypeName = GetTypeName(ObjectType)
    End Sub

    Public Sub New(ByVal Properties As String)
        ' The base constructor takes Properties ByRef and replaces it with the fields after index
        ' 10, so propstring(0) below is the first block size.
        MyBase.New(Properties) 'loads the general props
        If Len(ObjectName) < 1 Then ObjectName = "New block"
        ObjectType = TargetObjectTypes.TO_BLOCK
        TypeName = GetTypeName(TargetObjectTypes.TO_BLOCK)

        'reads the specific props
        If Len(Properties) > 0 Then
            Dim propstring() As String
            propstring = Split(Properties, PropSep)


            ' The trailing PropSep adds an empty last element, so "10|20|30|" splits into four
            ' parts.
            If propstring.Count < 3 Then
                DebugMessage("Error! Block object definition contains too few properties! Cannot set them.", True, False)
                ' On too few fields the sizes stay 0.
                Exit Sub
            End If


            X_Size = Val(propstring(0))
            Y_Size = Val(propstring(1))
            Z_Size = Val(propstring(2))

        End If

    End Sub

    ''' <summary>
    ''' The first four lines outline the top face at +Z_Size/2, the next four the bottom face, and
    ''' the last four join the corners vertically.
    ''' </summary>
    Public Overrides Sub DrawYourself(ByVal Canv As My3DCanvasDrawing)
        'draw selves in the given canvas in the object system (thisfunction must know how a block looks from inside).
        DrawLineFromObjectSystem(X_Size / 2, Y_Size / 2, Z_Size / 2, -X_Size / 2, Y_Size / 2, Z_Size / 2, Canv)
        DrawLineFromObjectSystem(-X_Size / 2, Y_Size / 2, Z_Size / 2, -X_Size / 2, -Y_Size / 2, Z_Size / 2, Canv)
        DrawLineFromObjectSystem(-X_Size / 2, -Y_Size / 2, Z_Size / 2, X_Size / 2, -Y_Size / 2, Z_Size / 2, Canv)
        DrawLineFromObjectSystem(X_Size / 2, -Y_Size / 2, Z_Size / 2, X_Size / 2, Y_Size / 2, Z_Size / 2, Canv)

        DrawLineFromObjectSystem(X_Size / 2, Y_Size / 2, -Z_Size / 2, -X_Size / 2, Y_Size / 2, -Z_Size / 2, Canv)
        DrawLineFromObjectSystem(-X_Size / 2, Y_Size / 2, -Z_Size / 2, -X_Size / 2, -Y_Size / 2, -Z_Size / 2, Canv)
        DrawLineFromObjectSystem(-X_Size / 2, -Y_Size / 2, -Z_Size / 2, X_Size / 2, -Y_Size / 2, -Z_Size / 2, Canv)
        DrawLineFromObjectSystem(X_Size / 2, -Y_Size / 2, -Z_Size / 2, X_Size / 2, Y_Size / 2, -Z_Size / 2, Canv)

        DrawLineFromObjectSystem(X_Size / 2, Y_Size / 2, -Z_Size / 2, X_Size / 2, Y_Size / 2, Z_Size / 2, Canv)
        DrawLineFromObjectSystem(X_Size / 2, -Y_Size / 2, -Z_Size / 2, X_Size / 2, -Y_Size / 2, Z_Size / 2, Canv)
        DrawLineFromObjectSystem(-X_Size / 2, Y_Size / 2, -Z_Size / 2, -X_Size / 2, Y_Size / 2, Z_Size / 2, Canv)
        DrawLineFromObjectSystem(-X_Size / 2, -Y_Size / 2, -Z_Size / 2, -X_Size / 2, -Y_Size / 2, Z_Size / 2, Canv)

    End Sub
End Class
