''' <summary>
''' Base for all shapes. Every object lives in the shared ListOfTargetObjects array, and
''' TargetListPointer counts the used slots. List order is also the draw and overwrite order.
''' </summary>
Public MustInherit Class class_TargetObjects
    'this is the general definition of a target object, where t he Sub-Types (like Cylinder) are inheriting from this class


#Region "definitions"
    ''' <summary>
    ''' These numbers are written as the first field of each saved line and read back by AddObject
    ''' and GetTypeName, so renumbering breaks existing files.
    ''' </summary>
    Enum TargetObjectTypes
        TO_BLOCK = 0
        TO_CYLINDER = 1
        TO_SPHERE = 2
        TO_TRIPRISM = 3
        TO_REGPRISM = 4
    End Enum

    Public ObjectType As TargetObjectTypes
    Public ObjectName As String
    Public ObjectIsActive As Boolean
    Public ObjectMaterial As Integer
    Public Center_X As Double
    Public Center_Y As Double
    Public Center_Z As Double
    Public Phi As Double
    Public Theta As Double
    Public Psi As Double
    Public TypeName As String
    Public IsSelected As Boolean

    'these vars used for managing child objects
    Public ObjectParent As class_TargetObjects
    Public ObjectChildren() As class_TargetObjects
    Public ChildrenIndex As Integer
    Public ChildrenDepth As Integer

    'managing the list of objects
    Public Shared ListOfTargetObjects() As class_TargetObjects
    ''' <summary>
    ''' Number of used slots in ListOfTargetObjects. Slots from this index up may be Nothing or
    ''' still hold an old reference.
    ''' </summary>
    Public Shared TargetListPointer As Integer

    ''' <summary>
    ''' Separates the fields of a saved object line; the constructors split on it.
    ''' </summary>
    Public Const PropSep As String = "|"

    Public MustOverride Function DisplayMoreProperties(ByRef dgrid As DataGridView)
    Public MustOverride Function ChangeMoreProperties(ByRef dgrid As DataGridView)
    Public MustOverride Function GetMoreProperties() As String
    Public MustOverride Function SetMoreProperties(ByVal strProp As String)


    'List subs - available for all objects.
    Public Shared Sub InitClass()
        TargetListPointer = 0
        ' ReDim(10) gives 11 slots, indices 0 to 10.
        ReDim ListOfTargetObjects(10)
    End Sub


#End Region


''' <summary>
''' Grid layout: row 1 name, row 2 material, rows 3-5 center, rows 6-8 angles in degrees. With On
''' Error Resume Next, a cell that fails to convert skips only that assignment. Returns 1 only when
''' the name changed.
''' </summary>
Public Function ChangeProperties(ByVal dgrid As DataGridView)
    On Error Resume Next
    Dim DataGridChanged As Integer = 0

    With dgrid
        ' Compare before overwriting, or the change would never be seen.
        If ObjectName <> .Rows(1).Cells(1).Value Then DataGridChanged = 1
        ObjectName = .Rows(1).Cells(1).Value
        If ObjectName = "" Then ObjectName = "unnamed"
        Center_X = .Rows(3).Cells(1).Value
        Center_Y = .Rows(4).Cells(1).Value
        Center_Z = .Rows(5).Cells(1).Value
        ' The grid shows degrees but the field stores radians, e.g. 90 becomes about 1.5708. Val
        ' reads only the leading number, so text gives 0.
        Phi = cDeg2rad * Val(.Rows(6).Cells(1).Value)
        Theta = cDeg2rad * Val(.Rows(7).Cells(1).Value)
        Psi = cDeg2rad * Val(.Rows(8).Cells(1).Value)
    End With

    ' Subclasses read their rows counted from the end of the grid, so their rows must be the last
    ' ones.
    ChangeMoreProperties(dgrid)
    Return DataGridChanged
End Function

''' <summary>
''' Writes the rows that ChangeProperties reads back, then the subclass rows.
''' </summary>
Public Function DisplayProperties(ByRef dgrid As DataGridView)
    With dgrid
        .Rows.Clear()
        .Rows.Add(9)
        .Rows(0).Cells(0).Value = "type"
        .Rows(0).Cells(1).Value = TypeName
        .Rows(1).Cells(0).Value = "name"
        .Rows(1).Cells(1).Value = ObjectName
        .Rows(2).Cells(0).Value = "material"
        .Rows(2).Cells(1).Value = MaterialsInTarget(ObjectMaterial).Name
        .Rows(3).Cells(0).Value = "center x (nm)"
        .Rows(3).Cells(1).Value = Center_X
        .Rows(4).Cells(0).Value = "center y (nm)"
        .Rows(4).Cells(1).Value = Center_Y
        .Rows(5).Cells(0).Value = "center z (nm)"
        .Rows(5).Cells(1).Value = Center_Z
        .Rows(6).Cells(0).Value = "phi (deg)"
        .Rows(6).Cells(1).Value = Phi / cDeg2rad
        .Rows(7).Cells(0).Value = "theta (deg)"
        .Rows(7).Cells(1).Value = Theta / cDeg2rad
        .Rows(8).Cells(0).Value = "psi (deg)"
        .Rows(8).Cells(1).Value = Psi / cDeg2rad
    End With
    Return DisplayMoreProperties(dgrid)
End Function

Public Function GetProperties() As String
    'hier should be a common read of propertiesm ordered by object type
    'each object type specific LINE contains 
    ' type|name|isactive|material number| 
    ' center_x| Center_y| center_z| 
    ' phi| theta|Psi| 
    ' typename| and object_specific values |

    Dim Temp_Str As String
    Temp_Str = ""
    Temp_Str = ObjectType & PropSep
    Temp_Str = Temp_Str & ObjectName & PropSep
    ' Abs stores True as 1 instead of VB's -1. The loader's CBool(Val(...)) treats any nonzero
    ' value as active.
    Temp_Str = Temp_Str & Math.Abs(Val(ObjectIsActive)) & PropSep
    Temp_Str = Temp_Str & ObjectMaterial & PropSep
    Temp_Str = Temp_Str & Center_X & PropSep
    Temp_Str = Temp_Str & Center_Y & PropSep
    Temp_Str = Temp_Str & Center_Z & PropSep
    ' Angles are saved in radians with no conversion, matching what the constructor reads back.
    Temp_Str = Temp_Str & Phi & PropSep
    Temp_Str = Temp_Str & Theta & PropSep
    Temp_Str = Temp_Str & Psi & PropSep
    Temp_Str = Temp_Str & TypeName & PropSep
    ' The subclass part ends with PropSep, so every saved line ends in "|".
    Temp_Str = Temp_Str & GetMoreProperties()

    Return Temp_Str
End Function

Public Function SetProperties(ByVal strProp As String)
    SetMoreProperties(strProp)
    Return (0)
End Function

Public MustOverride Function IsInsideLocal(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Boolean
Public MustOverride Sub DrawYourself(ByVal Canv As My3DCanvasDrawing)
''' <summary>
''' X, Y and Z are ByVal, so the transform changes only local copies. CreateGridFromObjects relies
''' on this to test the same point against every object.
''' </summary>
Public Function IsInside(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Boolean
    'transforms first to object system, then, depending on object type, tests if the point is insidr or outside
    TransFormXYZtoObjectSystem(X, Y, Z)
    Return IsInsideLocal(X, Y, Z)
End Function

''' <summary>
''' Translate first, then rotate by Psi about z, Theta about x and Phi about z.
''' TransFormXYZfromObjectSystem undoes these steps in reverse order, so both orders must change
''' together.
''' </summary>
Public Function TransFormXYZtoObjectSystem(ByRef X As Double, ByRef Y As Double, ByRef Z As Double)
    'transforms the given coordinate from lab system to object system

    'translation
    X = X - Center_X
    Y = Y - Center_Y
    Z = Z - Center_Z

    'rotation
    Dim x1 As Double
    Dim y1 As Double
    Dim z1 As Double
    ' Example: with Psi = 90 degrees, the point (1,0,0) becomes (0,1,0).
    x1 = X * Math.Cos(Psi) - Y * Math.Sin(Psi)
    y1 = X * Math.Sin(Psi) + Y * Math.Cos(Psi)
    z1 = Z

    X = x1
    Y = y1 * Math.Cos(Theta) - z1 * Math.Sin(Theta)
    Z = y1 * Math.Sin(Theta) + z1 * Math.Cos(Theta)

    ' The Phi step rotates only X and Y; Z keeps the value from the Theta step.
    x1 = X
    y1 = Y

    X = x1 * Math.Cos(Phi) - y1 * Math.Sin(Phi)
    Y = x1 * Math.Sin(Phi) + y1 * Math.Cos(Phi)
    Return 0
End Function

''' <summary>
''' Point needs at least 3 elements. The elements are passed ByRef, so the array is updated in
''' place.
''' </summary>
Public Function TransFormXYZtoObjectSystem(ByRef Point() As Double)
    'similar, to array with 3 coordinates

    TransFormXYZtoObjectSystem(Point(0), Point(1), Point(2))
    Return 0
End Function

''' <summary>
''' Applies -Phi, -Theta, -Psi in that order and translates last, which exactly undoes
''' TransFormXYZtoObjectSystem.
''' </summary>
Public Function TransFormXYZfromObjectSystem(ByRef X As Double, ByRef Y As Double, ByRef Z As Double)
    'transforms the given coordinate from object system to lab system

    Dim x1 As Double
    Dim y1 As Double
    Dim z1 As Double

    x1 = X * Math.Cos(-Phi) - Y * Math.Sin(-Phi)
    y1 = X * Math.Sin(-Phi) + Y * Math.Cos(-Phi)
    z1 = Z

    X = x1
    Y = y1 * Math.Cos(-Theta) - z1 * Math.Sin(-Theta)
    Z = y1 * Math.Sin(-Theta) + z1 * Math.Cos(-Theta)

    x1 = X * Math.Cos(-Psi) - Y * Math.Sin(-Psi)
    y1 = X * Math.Sin(-Psi) + Y * Math.Cos(-Psi)
    z1 = Z

    X = x1
    Y = y1
    Z = z1

    'now transform to normalized lab coordinates
    X = X + Center_X
    Y = Y + Center_Y
    Z = Z + Center_Z

    Return 0
End Function

Public Function TransFormXYZfromObjectSystem(ByRef Point() As Double)
    'similar, to array with 3 coordinates

    TransFormXYZfromObjectSystem(Point(0), Point(1), Point(2))
    Return 0
End Function

''' <summary>
''' Endpoints are given in object coordinates. Selected objects pass 2 as the last argument, others
''' use the default.
''' </summary>
Public Sub DrawLineFromObjectSystem(ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double, ByVal canv As My3DCanvasDrawing)

    'transform and draw
    Dim p1(2) As Double
    Dim p2(2) As Double
    p1(0) = X1
    p1(1) = Y1
    p1(2) = Z1
    p2(0) = X2
    p2(1) = Y2
    p2(2) = Z2


    TransFormXYZfromObjectSystem(p1)
    TransFormXYZfromObjectSystem(p2)
    If IsSelected Then
        DrawLineOnCamera(p1, p2, canv, GetColor(ObjectMaterial), 2)
    Else
        DrawLineOnCamera(p1, p2, canv, GetColor(ObjectMaterial))
    End If

End Sub

Public Sub New()
    TypeName = "undefined"
    ObjectName = "New object"
    IsSelected = False

    'initializing for child elementes
    ReDim ObjectChildren(5)
    ChildrenIndex = 0

End Sub

''' <summary>
''' Properties is ByRef. After a full read it is replaced by only the fields after index 10, so the
''' subclass constructor can parse its own part. An empty string keeps the defaults.
''' </summary>
Public Sub New(ByRef Properties As String)
    Me.New()

    If Len(Properties) > 0 Then
        Dim propstring() As String
        propstring = Split(Properties, PropSep)


        If propstring.Count < 11 Then
            DebugMessage("Error! Object definition contains too few properties! Cannot set them.", True, False)
            Exit Sub
        End If

        ObjectType = Val(propstring(0))
        ObjectName = propstring(1)
        ObjectIsActive = CBool(Val(propstring(2)))
        ObjectMaterial = Val(propstring(3))
        Center_X = Val(propstring(4))
        Center_Y = Val(propstring(5))
        Center_Z = Val(propstring(6))
        ' Angles here are raw radians, unlike the degrees shown in the grid.
        Phi = Val(propstring(7))
        Theta = Val(propstring(8))
        Psi = Val(propstring(9))
        ' Subclass constructors overwrite TypeName and ObjectType after this.
        TypeName = propstring(10)

        'copy here all properties not used by the supertype so objects can decode that
        Dim strOtherProps As String = ""
        ' Example: "0|b|1|3|0|0|0|0|0|0|Block|2|4|6|" splits into 15 fields, the last one empty,
        ' so Properties becomes "2|4|6||".
        For i As Integer = 11 To propstring.Count - 1
            strOtherProps = strOtherProps & propstring(i) & PropSep
        Next
        Properties = strOtherProps

    End If


End Sub
''' <summary>
''' Only the value cell of row 2, the material row, reacts. The chosen number must be a valid index
''' into MaterialsInTarget.
''' </summary>
Public Sub CallDoubleClickProp(ByRef dgridView As DataGridView, ByVal RowIndex As Integer, ByVal CellIndex As Integer)

    'first sets the stuff decicated to this current object
    If CellIndex = 1 And RowIndex = 2 Then
        frmMaterialSelector.SelectedMaterial = ObjectMaterial
        frmMaterialSelector.ShowDialog()
        ObjectMaterial = frmMaterialSelector.SelectedMaterial
        dgridView.Rows(2).Cells(1).Value = MaterialsInTarget(ObjectMaterial).Name
    End If

End Sub

Public Sub DeepClone(ByVal SourceObject As class_TargetObjects)

End Sub

''' <summary>
''' Grows only when full. Example: with slots 0-5 used, adding at index 6 resizes to 0-11.
''' </summary>
Public Sub AddChild(ByRef Ch As class_TargetObjects)
    If UBound(ObjectChildren) < ChildrenIndex Then
        ReDim Preserve ObjectChildren(ChildrenIndex + 5)
    End If
    ObjectChildren(ChildrenIndex) = Ch
    ChildrenIndex = ChildrenIndex + 1
End Sub

''' <summary>
''' Removes only the first match and shifts later children left. With no match nothing changes.
''' </summary>
Public Sub RemoveChild(ByRef Ch As class_TargetObjects)
    Dim i As Integer = 0
    Dim j As Integer = 0
    Do While i < ChildrenIndex
        If ReferenceEquals(Ch, ObjectChildren(i)) Then
            ObjectChildren(i) = Nothing
            ChildrenIndex = ChildrenIndex - 1
            For j = i To ChildrenIndex - 1
                ObjectChildren(j) = ObjectChildren(j + 1)
            Next
            ' Pushes i past the count so the loop ends after the first removal.
            i = ChildrenIndex + 2 'ending the loop
        End If
        i = i + 1
    Loop
End Sub

''' <summary>
''' P must not be Nothing. The depth is always one more than the parent's depth.
''' </summary>
Public Sub SetParent(ByRef P As class_TargetObjects)
    ObjectParent = P
    ChildrenDepth = P.ChildrenDepth + 1
    P.AddChild(Me)
End Sub


''' <summary>
''' The numbers follow TargetObjectTypes.
''' </summary>
Public Shared Function GetTypeName(ByVal TypeNumber As Integer) As String
    Select Case TypeNumber
        Case TargetObjectTypes.TO_BLOCK
            Return "Block"
        Case TargetObjectTypes.TO_CYLINDER
            Return "Cylinder"
        Case TargetObjectTypes.TO_SPHERE
            Return "Sphere"
        Case TargetObjectTypes.TO_TRIPRISM
            Return "Triangular_Prism"
        Case TargetObjectTypes.TO_REGPRISM
            Return "Regular_Prism"
        Case Else
            Return "undefined"
    End Select

End Function

''' <summary>
''' On an unknown type no slot is used and the count does not change.
''' </summary>
Public Shared Sub AddObject(ByVal ObjType As Integer, Optional ByVal Properties As String = "")
    If TargetListPointer >= ListOfTargetObjects.Count Then
        ReDim Preserve ListOfTargetObjects(TargetListPointer + 5)
    End If
    Select Case ObjType
        Case TargetObjectTypes.TO_BLOCK
            ListOfTargetObjects(TargetListPointer) = New TargetObjectBlock(Properties)
        Case TargetObjectTypes.TO_CYLINDER
            ListOfTargetObjects(TargetListPointer) = New TargetObjectCylinder(Properties)
        Case TargetObjectTypes.TO_SPHERE
            ListOfTargetObjects(TargetListPointer) = New TargetObjectSphere(Properties)
        Case TargetObjectTypes.TO_TRIPRISM
            ListOfTargetObjects(TargetListPointer) = New TargetObjectTriPrism(Properties)
        Case TargetObjectTypes.TO_REGPRISM
            ListOfTargetObjects(TargetListPointer) = New TargetObjectRegularPrism(Properties)
        Case Else
            MsgBox("Error: trying to create undefined object!", vbOKOnly + vbCritical)
            Exit Sub
    End Select
    TargetListPointer = TargetListPointer + 1

End Sub

''' <summary>
''' sourceObj is not range-checked. MemberwiseClone is shallow, so the copy shares the
''' ObjectChildren array and ObjectParent with the source.
''' </summary>
Public Shared Sub DuplicateObject(ByVal sourceObj As Integer)
    'copies the given object from the list
    If TargetListPointer >= ListOfTargetObjects.Count Then
        ReDim Preserve ListOfTargetObjects(TargetListPointer + 5)
    End If

    'first copy-constructing new object
    ListOfTargetObjects(TargetListPointer) = ListOfTargetObjects(sourceObj).MemberwiseClone()
    ListOfTargetObjects(TargetListPointer).DeepClone(ListOfTargetObjects(sourceObj))
    'setting new properties for that
    ListOfTargetObjects(TargetListPointer).ObjectName = ListOfTargetObjects(TargetListPointer).ObjectName & "_copy"
    TargetListPointer = TargetListPointer + 1
End Sub

''' <summary>
''' List box index i always matches ListOfTargetObjects(i). Empty names are replaced on the object
''' itself, not just in the display.
''' </summary>
Public Shared Sub DisplayObjectList(ByRef lstBox As CheckedListBox)
    With lstBox
        .Items.Clear()
        For i As Integer = 0 To TargetListPointer - 1
            If ListOfTargetObjects(i).ObjectName = "" Then ListOfTargetObjects(i).ObjectName = "Unnamed object"
            .Items.Add(" " & ListOfTargetObjects(i).ObjectName, ListOfTargetObjects(i).ObjectIsActive)
        Next
    End With

End Sub

Public Shared Sub UnselectAll()
    'makes sure that none of the objects is listed as selected
    For i As Integer = 0 To TargetListPointer - 1
        ListOfTargetObjects(i).IsSelected = False
    Next
End Sub

''' <summary>
''' Later objects shift down one slot. An out-of-range index does nothing.
''' </summary>
Public Shared Sub DeleteObject(ByVal ObjectIndex As Integer)
    'deletes the given index from the list

    If ObjectIndex >= TargetListPointer Or ObjectIndex < 0 Then Exit Sub 'not a valid index

    ListOfTargetObjects(ObjectIndex) = Nothing
    For i As Integer = ObjectIndex To TargetListPointer - 2
        ListOfTargetObjects(i) = ListOfTargetObjects(i + 1)
    Next

    TargetListPointer = TargetListPointer - 1
End Sub

''' <summary>
''' Order matters: a later object overwrites earlier ones in the grid and is drawn after them.
''' </summary>
Public Shared Sub ExchangeObject(ByVal Obj1 As Integer, ByVal Obj2 As Integer)
    'exchanges the objects' order IF possible, otherwise just returns

    If Obj1 < 0 Or Obj1 >= TargetListPointer Then Exit Sub 'not in range
    If Obj2 < 0 Or Obj2 >= TargetListPointer Then Exit Sub 'not in range

    Dim TempObj As class_TargetObjects
    TempObj = ListOfTargetObjects(Obj1)
    ListOfTargetObjects(Obj1) = ListOfTargetObjects(Obj2)
    ListOfTargetObjects(Obj2) = TempObj

End Sub

''' <summary>
''' One line per object. An empty list returns "".
''' </summary>
Public Shared Function GetAllObjectsString() As String
    'creates a specific string out of the list of objects
    Dim SingleObjectProperties As String
    Dim targetString As String
    targetString = ""
    For i As Integer = 0 To TargetListPointer - 1
        SingleObjectProperties = ListOfTargetObjects(i).GetProperties
        targetString = targetString & "GUI_define_target_object=" & SingleObjectProperties & vbNewLine


    Next
    Return targetString

End Function

Public Shared Sub ClearAllObjects()
    'clears the list of objects
    ReDim ListOfTargetObjects(0)
    ' ReDim(9) leaves 10 empty slots, and all earlier objects are dropped.
    ReDim ListOfTargetObjects(9)
    TargetListPointer = 0

End Sub

''' <summary>
''' Cells that no active object covers keep whatever TargetComposition held before.
''' </summary>
Public Shared Sub CreateGridFromObjects()
    Dim TestPosition_X As Double
    Dim TestPosition_Y As Double
    Dim TestPosition_Z As Double

    'scan the whole target with the test point and see what object we are in.
    For TestX As Integer = 0 To TargetStructure.CellCountX - 1
        ' Tests each cell's center, e.g. cell 2 with size 10 gives 25.
        TestPosition_X = (TestX + 0.5) * TargetStructure.CellSizeX
        ' The last X slice shows (n-1)/n*100, so the bar never reaches 100 inside the loop.
        frmObjectBasedTarget.ProgressBar.Value = TestX / TargetStructure.CellCountX * 100
        ' Runs once per X slice so the form stays responsive during the scan.
        Application.DoEvents()
        For TestY As Integer = 0 To TargetStructure.CellCountY - 1
            TestPosition_Y = (TestY + 0.5) * TargetStructure.CellSizeY
            For TestZ As Integer = 0 To TargetStructure.CellCountZ - 1
                TestPosition_Z = (TestZ + 0.5) * TargetStructure.CellSizeZ
                'now check for all objects, if we are inside
                For iObj As Integer = 0 To TargetListPointer - 1
                    If ListOfTargetObjects(iObj).ObjectIsActive Then
                        If ListOfTargetObjects(iObj).IsInside(TestPosition_X, TestPosition_Y, TestPosition_Z) Then
                            'writing the material number of the last matching object in here, not the object number.
                            'This might later lead to conflicts - needs to be controlled when loading / generating things.
                            TargetComposition(TestX, TestY, TestZ) = ListOfTargetObjects(iObj).ObjectMaterial
                        End If
                    End If
                    'the top-most object is always overwriting the smaller  below (assumption)
                Next
            Next
        Next
    Next
End Sub

''' <summary>
''' Inactive objects are skipped here, as in the grid scan.
''' </summary>
Public Shared Sub DrawAllObjects(ByVal Canv As My3DCanvasDrawing)
    'draws all objects listed in the list
    For i As Integer = 0 To TargetListPointer - 1
        If ListOfTargetObjects(i).ObjectIsActive Then
            ListOfTargetObjects(i).DrawYourself(Canv)
        End If
    Next
End Sub

End Class
