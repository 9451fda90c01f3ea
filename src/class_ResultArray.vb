' Keeps a shared, ordered registry of result arrays, each with its own display window and a share
' of one shared toolbox window, and gives subclasses common code for naming, colour scales, saving
' images and listing. New arrays come from CreateAndLoadNewResultArray or CreateNewLineProfile:
' AddNewResultArray picks the subclass from the data type and appends it to ListOfResultArrays,
' then properties are taken over, data loaded, the colour map set up, the window shown, the plane
' drawn and the toolbox filled. Any change to the registry ends with DoListUpdate, which rebuilds
' the menu and math-toolbox lists and calls UpdateMe on every array. The shared functions also
' parse output file names, build calculated arrays from two others and sum one array type over all
' project energies.
Option Strict Off
Option Explicit On
''' <summary>
''' Subclasses supply loading, plane drawing, point info and export through the MustOverride
''' members. This base keeps the registry, the toolbox wiring, the colour scale and the name
''' handling.
''' </summary>
Public MustInherit Class class_ResultArray
    ''' <summary>
    ''' AddNewResultArray uses the value to choose the subclass. DT_Ion_Paths and DT_Cascades both
    ''' get class_ResultArray_Paths. The value is stored in DataType and used to filter the array
    ''' and menu lists.
    ''' </summary>
    Public Enum DataTypes As Integer
        DT_Normal = 0
        DT_Ion_Paths = 1
        DT_Cascades = 2
        DT_LineProfile = 3
        DT_DynamicComposition = 4
    End Enum
    ''' <summary>
    ''' Stored in ArrayType and turned into a display label by GetTypeName. GetArrayTypeByName maps
    ''' names back to only the first eight values.
    ''' </summary>
    Public Enum ArrayTypes As Integer
        AT_IONS = 0
        AT_INTERSTITIALS = 1
        AT_VACANCIES = 2
        AT_DISPLACEMENTS = 3
        AT_REPLACEMENTS = 4
        AT_LEAVING = 5
        AT_SPUTTERED = 6
        AT_CALCULATED = 7
        AT_DENSITY = 8
        AT_SINGLE_COLUMN = 9
        AT_MULTICOMPOSITION = 10
        AT_PATHS = 11
        AT_LINE_PROFILE = 12
    End Enum
    ''' <summary>
    ''' Slots 0 to NextFreeArray - 1 hold live arrays, and each array's myIndex equals its slot. The
    ''' array starts with one slot and grows in steps in AddNewResultArray, so slots past the count
    ''' can be Nothing.
    ''' </summary>
    Public Shared ListOfResultArrays(0) As class_ResultArray
    ''' <summary>
    ''' The number of live arrays, which is also the slot the next new array gets.
    ''' </summary>
    Public Shared NextFreeArray As Integer
    ''' <summary>
    ''' Passed to frmResultLoader.GetRowOfIndex to find the grid row whose type, material and
    ''' element are summed over energies.
    ''' </summary>
    Public Shared SelectedArrayIndex As Integer
    ''' <summary>
    ''' Reused by AddResultsForDifferentEnergies when asked. RemoveResultArray clears it when that
    ''' array is removed, so a removed array is never refilled.
    ''' </summary>
    Public Shared LastCreatedEnergySumArray As class_ResultArray
    ''' <summary>
    ''' Rebuilt by DoListUpdate with one item per DT_Normal array, in registry order.
    ''' </summary>
    Public Shared ContextMenuNormalDataList() As ToolStripMenuItem


    ''' <summary>
    ''' Kept equal to the slot in ListOfResultArrays; RemoveResultArray lowers it for every array
    ''' that shifts down. Window titles start with it.
    ''' </summary>
    Public myIndex As Integer
    Public FileName As String
    ''' <summary>
    ''' One of DataTypes, written by the creating functions right after AddNewResultArray.
    ''' </summary>
    Public DataType As Integer
    Public ArrayType As Integer
    ''' <summary>
    ''' When true, the creators skip TakeOverPropsFromLocalProject and keep the settings already on
    ''' the array.
    ''' </summary>
    Public FromOtherProject As Boolean
    Public MyWindow As frmResultArrayDisplay
    ''' <summary>
    ''' Set to the default instance of frmResultDisplayToolBox, so all arrays share one toolbox.
    ''' ResultArrayPointer records which array it currently shows.
    ''' </summary>
    Public ToolBoxWindow As frmResultDisplayToolBox
    Public ArrayName As String
    ''' <summary>
    ''' While true, DoAutoRedraw does nothing. DisplayDataInToolBox raises it for as long as it
    ''' writes the toolbox controls.
    ''' </summary>
    Public BlockAutoRedraw As Boolean = False

    Public Material As Integer
    Public MaterialName As String
    Public Element As Integer
    Public ElementName As String
    Public Energy As Double
    Public EnergyName As String
    ''' <summary>
    ''' A PlaneNames value; InitStuff resets it to XY and resets the two indices below to 0.
    ''' </summary>
    Public SelectedPlane As Integer
    Public SelectedThirdIndex As Integer
    Public SelectedLine As Integer
    ''' <summary>
    ''' Drawing surface for the colour scale and histogram. Its BMP is what the toolbox's
    ''' picBoxHistogram shows.
    ''' </summary>
    Public ColorScaleSystem As CoordSystemPicBox
    Public ColorMap As class_SegmentedColorMap
    ''' <summary>
    ''' Set true by the creators once LoadArray has run, or once the data has been computed
    ''' directly.
    ''' </summary>
    Public ResultsAreLoaded As Boolean = False
    ''' <summary>
    ''' ColorizeScale returns at once until this is true.
    ''' </summary>
    Public ResultPlaneHasBeenDisplayed As Boolean = False

    ' --------------------------------------------------------------------------------------------------------
    ' The actual display of the result (in a display window) is done using the result image coord system
    '
    ' what is needed:
    '       -1 overlay color scale in display window
    '       -2 overlay coord scaling into & outside image
    '       -3 catch mouse stuff in the result image
    '
    ' creating the plane: 1 for each pixel on the image:
    '                           2 calculate pixel coord in plane
    '                           3 calculate 3D Coordinate
    '                           4 request data for this spot
    '                           5 call "ApplyDataToPixel"
    '                   6 Fill image coord system plane over resultimage
    ' ---------------------------------------------------------------------------------------------------------
    Public ResultImage As CoordSystemPicBox
    ''' <summary>
    ''' Mirrored in the toolbox's chkAutoRedraw. AddResultsForDifferentEnergies turns it on only for
    ''' arrays under 20000 elements.
    ''' </summary>
    Public AutoRedraw As Boolean = False
    Public UseLogScale As Boolean = False

    ''' <summary>
    ''' Created on the first SaveBMP call and reused afterwards, so properties such as the last
    ''' filter choice stay set between saves.
    ''' </summary>
    Private MySaveImageDialog As SaveFileDialog

    ''' <summary>
    ''' AddResultsForDifferentEnergies calls this with KeepOldData True and a per-energy
    ''' AddingFactor. CreateNewCalculatedArray reaches it with SkipLoadFile True, because it fills
    ''' the data itself.
    ''' </summary>
    Public MustOverride Sub LoadArray(ByVal strFileName As String, Optional ByVal DataTypeNumber As Integer = 0, Optional ByVal KeepOldData As Boolean = False, Optional ByVal AddingFactor As Double = 1.0, Optional ByVal SkipLoadFile As Boolean = False)
    Public MustOverride Function DisplayPlane()
    Public MustOverride Sub ShowPointInfo(ByRef InfoPoint As System.Drawing.PointF, ByRef strTarget As String)
    Public MustOverride Function TakeOverPropsFromLocalProject() ' reads properties from global project
    Public MustOverride Function PlotLineProfile(ByVal LinePos As Double, Optional ByVal DrawZeroLine As Boolean = False)
    Public MustOverride Function ExportPlane(ByVal fName As String)
    Public MustOverride Function ExportLineProfile(ByVal fName As String)
    Public MustOverride Function Export3DArray(ByVal fName As String)

    ''' <summary>
    ''' Every instance gets its own display window as an MDI child of frmMain, plus an empty
    ''' ResultImage. The window stays hidden until a creator calls Show.
    ''' </summary>
    Public Sub New()
        MyWindow = New frmResultArrayDisplay
        MyWindow.MdiParent = frmMain
        ToolBoxWindow = frmResultDisplayToolBox
        ResultImage = New CoordSystemPicBox
    End Sub
    ''' <summary>
    ''' Needs ColorScaleSystem and ColorMap to exist already, so InitColorScale must run first; the
    ''' creators call this last. The base code does not read the parameter.
    ''' </summary>
    Public Overridable Sub DisplayDataInToolBox(Optional ByVal DoNotCallMyBaseFunction As Boolean = False)
        BlockAutoRedraw = True
        ToolBoxWindow.ResultArrayPointer = Me

        WriteArrayPropertiesToDataGrid(ToolBoxWindow.dGridArrayProps)
        With ToolBoxWindow
            .picBoxHistogram.Image = ColorScaleSystem.BMP
            .lblUpperColor.BackColor = ColorMap.ColorLast
            .lblLowerColor.BackColor = ColorMap.Colors(0)
            .chkAutoRedraw.Checked = AutoRedraw
            .chkLogScale.Checked = UseLogScale
        End With
        BlockAutoRedraw = False
    End Sub
    ''' <summary>
    ''' Clears the rows first, so repeated calls replace the five label/value rows instead of adding
    ''' to them.
    ''' </summary>
    Public Overridable Sub WriteArrayPropertiesToDataGrid(ByRef dGrid As System.Windows.Forms.DataGridView)
        Dim i As Integer
        With dGrid
            .Rows.Clear()
            .Rows.Add(5)
            .Rows(0).Cells(0).Value = "Data:"
            .Rows(0).Cells(1).Value = GetTypeName(ArrayType)

            .Rows(1).Cells(0).Value = "Element:"
            .Rows(1).Cells(1).Value = ElementName


            .Rows(2).Cells(0).Value = "Material:"
            .Rows(2).Cells(1).Value = MaterialName

            .Rows(3).Cells(0).Value = "Energy:"
            .Rows(3).Cells(1).Value = EnergyName

            .Rows(4).Cells(0).Value = "Filename:"
            .Rows(4).Cells(1).Value = FileName

            For i = 0 To 4
                .AutoResizeRow(i)
            Next
            .AutoResizeColumns()
        End With
    End Sub
    ''' <summary>
    ''' Format "g4" keeps four significant digits: 12345.678 shows as "1.235E+04" and 0.5 as "0.5".
    ''' </summary>
    Public Sub InitColorScaleValues(ByVal Min As Double, ByVal Max As Double)
        ToolBoxWindow.lblMin.Text = Min.ToString("g4")
        ToolBoxWindow.lblMax.Text = Max.ToString("g4")
    End Sub
    ''' <summary>
    ''' Any error inside jumps to EH, logs "failed!" and returns without raising. The toolbox keeps
    ''' whatever images and colours it had before.
    ''' </summary>
    Public Sub ColorizeScale(Optional ByVal DrawScalingLine As Boolean = True, Optional ByVal DrawHistogram As Boolean = True)
        On Error GoTo EH
        DebugMessageDetail("Colorizing scale ... ", False)
        If Not ResultPlaneHasBeenDisplayed Then Exit Sub

        ColorMap.ColorizeScale(ColorScaleSystem, DrawScalingLine, DrawHistogram)
        ToolBoxWindow.picBoxHistogram.Image = ColorScaleSystem.BMP

        ToolBoxWindow.lblUpperColor.BackColor = ColorMap.ColorLast
        ToolBoxWindow.lblLowerColor.BackColor = ColorMap.Colors(0)

        DebugMessageDetail("OK", True)
        Exit Sub
EH:
        DebugMessageDetail("failed!", True)

    End Sub
    ''' <summary>
    ''' Hands over the current ResultImage bitmap. UpdateResultArrayDisplayWindow below does exactly
    ''' the same.
    ''' </summary>
    Public Sub UpdateResultView()
        MyWindow.picDisplay.Image = ResultImage.BMP
    End Sub
    ''' <summary>
    ''' The text begins with a comma and a space. Creators put the index and ": " in front of it,
    ''' giving titles such as "3: , Material: Si, Element: B, Energy: 250".
    ''' </summary>
    Public Overridable Function CreateArrayName()
        ArrayName = ", Material: " & MaterialName & ", Element: " & ElementName & ", Energy: " & EnergyName
        Return 0
    End Function
    ''' <summary>
    ''' InputBox returns an empty string when cancelled, so both a cancel and an empty entry give
    ''' "none". The title is then the bare name, without the index prefix the creators use.
    ''' </summary>
    Public Function RenameArray()
        ArrayName = InputBox("Enter name:", "Arrayname", ArrayName)
        If ArrayName = "" Then ArrayName = "none"
        MyWindow.Text = ArrayName
        Return 0
    End Function
    Public Sub UpdateResultArrayDisplayWindow()
        MyWindow.picDisplay.Image = ResultImage.BMP
    End Sub
    ''' <summary>
    ''' Keeps an existing ColorMap and resets it to the default scale, with NaN as the limits. It
    ''' then builds a fresh ColorScaleSystem sized to the histogram box, with MaxPoint at (2, 1),
    ''' before the scaling is created.
    ''' </summary>
    Public Overridable Sub InitColorScale()
        If ColorMap Is Nothing Then ColorMap = New class_SegmentedColorMap(ResultImage)
        ColorMap.InitDefaultColorScale("", Double.NaN, Double.NaN)
        ColorScaleSystem = New CoordSystemPicBox(ToolBoxWindow.picBoxHistogram.ClientRectangle.Width, ToolBoxWindow.picBoxHistogram.ClientRectangle.Height)
        ColorScaleSystem.MaxPoint.X = 2.0
        ColorScaleSystem.MaxPoint.Y = 1.0
        ColorScaleSystem.CreateCoordScaling()
    End Sub
    ''' <summary>
    ''' Redraws only when all three hold: AutoRedraw is on, the window is not minimized and no
    ''' toolbox update is blocking. It then draws the plane and copies it into the window.
    ''' </summary>
    Public Overridable Function DoAutoRedraw() As Boolean
        If AutoRedraw And _
            Not MyWindow.WindowState = FormWindowState.Minimized And _
            Not BlockAutoRedraw Then
            DisplayPlane()
            UpdateResultArrayDisplayWindow()
        End If
    End Function
    ''' <summary>
    ''' Returns 0 after a save or a cancel. Any error shows a message and returns -1.
    ''' </summary>
    Public Function SaveBMP()
        On Error GoTo EH
        If IsNothing(MySaveImageDialog) Then
            MySaveImageDialog = New SaveFileDialog
            MySaveImageDialog.DefaultExt = "bmp"
            MySaveImageDialog.AddExtension = True
            MySaveImageDialog.Filter = "Bitmap (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg|PNG (*.png)|*.png|All files (*.*)|*.*"
        End If
        If MySaveImageDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim F As System.Drawing.Imaging.ImageFormat = Drawing.Imaging.ImageFormat.Bmp
            ' FilterIndex counts from 1, so 1 is subtracted. Picking PNG (index 3) gives case 2.
            ' "All files" (index 4) matches no case and keeps Bmp. The typed extension never
            ' changes the format.
            Select Case MySaveImageDialog.FilterIndex - 1
                Case 0
                    F = Drawing.Imaging.ImageFormat.Bmp
                Case 1
                    F = Drawing.Imaging.ImageFormat.Jpeg
                Case 2
                    F = Drawing.Imaging.ImageFormat.Png
            End Select

            MyWindow.picDisplay.Image.Save(MySaveImageDialog.FileName, F)
        End If

        Return 0
EH:
        MsgBox("Error while saving bitmap", MsgBoxStyle.Critical)
        Return -1
    End Function
    ''' <summary>
    ''' The base ignores InitString; CreateAndLoadNewResultArray passes the array type name for
    ''' subclasses to use. The ColorScaleSystem made here is the one the new ColorMap is built on,
    ''' before InitColorScale replaces it.
    ''' </summary>
    Public Overridable Sub InitStuff(Optional ByVal InitString As String = "")
        SelectedPlane = PlaneNames.XY
        SelectedThirdIndex = 0
        SelectedLine = 0
        ColorScaleSystem = New CoordSystemPicBox(frmResultDisplayToolBox.picBoxHistogram.Width, frmResultDisplayToolBox.picBoxHistogram.Height)

    End Sub
    ''' <summary>
    ''' DoListUpdate calls this on every array after each registry change. The base does nothing.
    ''' </summary>
    Public Overridable Sub UpdateMe()

    End Sub
    ''' <summary>
    ''' Subclasses map a plane position to a 3D point. The base writes the origin and returns 0, and
    ''' Dest needs at least three elements.
    ''' </summary>
    Public Overridable Function Get3DPointFrom2DPosition(ByRef Source As System.Drawing.PointF, ByRef Dest() As Double, Optional ByVal ReturnDataVal As Boolean = False) As Double
        Dest(0) = 0.0
        Dest(1) = 0.0
        Dest(2) = 0.0
        Return 0.0
    End Function

    ''' <summary>
    ''' Numbered 0 to 2; InitStuff starts every array on XY.
    ''' </summary>
    Public Enum PlaneNames As Integer
        YZ = 0
        XZ = 1
        XY = 2
    End Enum
    ''' <summary>
    ''' Used both as positions in GetListOfOperationsAsString and as the formula selector in
    ''' CreateNewCalculatedArray.
    ''' </summary>
    Public Enum MathOperations As Integer
        AtimesC = 0
        AplusBtimesC = 1
    End Enum
    Public Function AddArrayToMe(ByVal srcArray As class_ResultArray)
        Return 0
    End Function
    ''' <summary>
    ''' Any error jumps to THEEND and returns Arr as far as it got. An unknown TypeNumber makes
    ''' AddNewResultArray return Nothing, the next line then fails, and Nothing comes back.
    ''' </summary>
    Public Shared Function CreateAndLoadNewResultArray(ByVal strFilename As String, _
                                                       Optional ByVal TypeNumber As Integer = 0, Optional ByVal FromOtherProj As Boolean = False, _
                                                       Optional ByVal strMaterial As String = "", Optional ByVal strElem As String = "", Optional ByVal strArrayType As String = "", _
                                                       Optional ByVal strEnergy As String = "", _
                                                       Optional ByVal SkipLoadFile As Boolean = False) As class_ResultArray

        On Error GoTo THEEND
        Dim Arr As class_ResultArray
        Arr = AddNewResultArray(TypeNumber)
        Arr.FromOtherProject = FromOtherProj
        Arr.DataType = TypeNumber

        If Not FromOtherProj Then
            ' Runs before LoadArray, so loading sees the local project's settings.
            Arr.TakeOverPropsFromLocalProject()
        Else
            ' keep the same settings as in the loaded project
        End If
        Arr.LoadArray(strFilename, TypeNumber, SkipLoadFile:=SkipLoadFile)
        Arr.InitStuff(strArrayType)
        Arr.ResultsAreLoaded = True
        ' Built on the ColorScaleSystem that InitStuff just made. InitColorScale then keeps this
        ' map and replaces the surface.
        Arr.ColorMap = New class_SegmentedColorMap(Arr.ColorScaleSystem)
        Arr.InitColorScale()
        Arr.MaterialName = strMaterial
        Arr.ElementName = strElem
        Arr.EnergyName = strEnergy
        ' Val reads leading digits only: "250" gives 250, and "sum", as
        ' AddResultsForDifferentEnergies passes, gives 0.
        Arr.Energy = Val(strEnergy)
        Arr.MyWindow.HostArray = Arr
        Arr.CreateArrayName()
        Arr.MyWindow.Text = Arr.myIndex & ": " & Arr.ArrayName
        Arr.MyWindow.Show()
        ' The image size is taken from the now shown window's picture area, before the first
        ' DisplayPlane draws into it.
        Arr.ResultImage.SetNewSize(Arr.MyWindow.picDisplay.ClientRectangle.Width, Arr.MyWindow.picDisplay.ClientRectangle.Height)
        Arr.DisplayPlane()
        Arr.UpdateResultArrayDisplayWindow()
        Arr.DisplayDataInToolBox()
        ' Makes the new array appear in the menus and in the math toolbox lists.
        DoListUpdate()

THEEND:
        Return Arr
    End Function
    ''' <summary>
    ''' Returns Nothing for an unknown type, without touching the registry. Growth example: the
    ''' one-slot start array stores the first array at 0. The second call finds Count 1 &lt; 2 and
    ''' grows the array to upper bound 6, so the next five additions need no resize.
    ''' </summary>
    Public Shared Function AddNewResultArray(ByVal DataTypeNumber As Integer) As class_ResultArray
        Dim NewArr As class_ResultArray
        Select Case DataTypeNumber
            Case DataTypes.DT_Normal
                NewArr = New class_ResultArray_NormalData
            Case DataTypes.DT_Ion_Paths
                NewArr = New class_ResultArray_Paths
            Case DataTypes.DT_Cascades
                NewArr = New class_ResultArray_Paths
            Case DataTypes.DT_LineProfile
                NewArr = New class_ResultArray_LineProfile
            Case DataTypes.DT_DynamicComposition
                NewArr = New class_ResultArray_DynamicComposition
            Case Else
                Return Nothing
        End Select

        If ListOfResultArrays.Count < NextFreeArray + 1 Then
            ReDim Preserve ListOfResultArrays(NextFreeArray + 5)
        End If
        ListOfResultArrays(NextFreeArray) = NewArr
        NewArr.myIndex = NextFreeArray
        NextFreeArray += 1
        Return NewArr
    End Function
    ''' <summary>
    ''' Shifts each later array down one slot and lowers its myIndex, keeping index equal to slot.
    ''' Example with 4 arrays, removing 1: slots 2 and 3 move to 1 and 2, slot 3 becomes Nothing and
    ''' NextFreeArray becomes 3. ArrayIndex must be below NextFreeArray.
    ''' </summary>
    Public Shared Sub RemoveResultArray(ByVal ArrayIndex As Integer)
        Dim i As Integer
        If ReferenceEquals(ListOfResultArrays(ArrayIndex), LastCreatedEnergySumArray) Then LastCreatedEnergySumArray = Nothing
        If ArrayIndex = NextFreeArray - 1 Then ListOfResultArrays(ArrayIndex) = Nothing
        For i = ArrayIndex To NextFreeArray - 2
            ListOfResultArrays(i) = ListOfResultArrays(i + 1)
            ListOfResultArrays(i).myIndex -= 1
        Next
        ListOfResultArrays(NextFreeArray - 1) = Nothing
        NextFreeArray -= 1

        DoListUpdate()
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Values outside ArrayTypes give "Unknown".
    ''' </summary>
    Public Shared Function GetTypeName(ByVal TypeNumber As Integer) As String
        Select Case TypeNumber
            Case ArrayTypes.AT_IONS
                GetTypeName = "Ions"
            Case ArrayTypes.AT_INTERSTITIALS
                GetTypeName = "Interstitials"
            Case ArrayTypes.AT_VACANCIES
                GetTypeName = "Vacancies"
            Case ArrayTypes.AT_DISPLACEMENTS
                GetTypeName = "Displacements"
            Case ArrayTypes.AT_REPLACEMENTS
                GetTypeName = "Replacements"
            Case ArrayTypes.AT_SPUTTERED
                GetTypeName = "Sputtered"
            Case ArrayTypes.AT_CALCULATED
                GetTypeName = "Calculated"
            Case ArrayTypes.AT_LEAVING
                GetTypeName = "Leaving"
            Case ArrayTypes.AT_DENSITY
                GetTypeName = "Density"
            Case ArrayTypes.AT_MULTICOMPOSITION
                GetTypeName = "Composition"
            Case ArrayTypes.AT_SINGLE_COLUMN
                GetTypeName = "Partial density"
            Case ArrayTypes.AT_PATHS
                GetTypeName = "Paths"
            Case ArrayTypes.AT_LINE_PROFILE
                GetTypeName = "Line profile"
            Case Else
                GetTypeName = "Unknown"
        End Select
    End Function

    ''' <summary>
    ''' The return value is DT_Normal, DT_Ion_Paths, DT_Cascades or DT_DynamicComposition. It is
    ''' -1 when the name has no dot or parsing fails. The parsed names come back through the ByRef
    ''' strings.
    ''' </summary>
    Public Shared Function DissectFileName(ByVal Filename As String, ByRef typeString As String, ByRef Material As String, ByRef Element As String, ByRef Energy As String, Optional ByVal ExternalProject As Boolean = False) As Integer
        ' Any runtime error, such as too few dot-separated parts for the "elem" case, ends with
        ' -1.
        On Error GoTo errHandler
        Dim foundNumber As Boolean
        Dim j As Integer
        Dim tmp As String
        Dim MatIndex, ElemIndex As Integer
        Dim tmpmat As String = ""
        Dim DataType As Integer = -1

        foundNumber = False
        typeString = "undefined"

        Dim SplitResult() As String = Split(Filename, ".")
        If SplitResult.Count < 2 Then Return -1

        ' Get extension && header (without energy extension)
        Dim ext As String = SplitResult(SplitResult.Count - 1)
        ' Compared with "composition" below, then replaced by the first part for the energy scan.
        Dim head As String = SplitResult(SplitResult.Count - 2)
        tmpmat = ""
        DataType = DataTypes.DT_Normal
        If Not ExternalProject Then
            If Project.EnergiesCount <= 1 Then
                ' For a local project with at most one energy, the energy comes from ionE0 divided
                ' by 1000, so 250000 becomes "250".
                Energy = CStr(Val(GetConfigSetting("ionE0", Project.ConfigFile)) / 1000)
            End If
        End If
        ' Only the "sum", "cascades", "elem" and composition paths change this default.
        Element = "ions"
        Select Case ext
            Case "sum"
                Material = "sum"
                Element = "all"
                ' For "x.vac.sum" the part before the extension, "vac", goes to tmpmat, and the
                ' lookup below turns it into "Vacancies".
                tmpmat = SplitResult(SplitResult.Count - 2)
            Case "total"
                typeString = "Implanted"
                Material = ""
            Case "replacements"
                typeString = "Replacing"
                Material = ""
            Case "leaving"
                typeString = "Leaving"
                Material = ""
            Case "leaving_directions"
                typeString = "Leaving directions"
                Material = ""
            Case "ionpaths"
                typeString = "Paths"
                Material = ""
                DataType = DataTypes.DT_Ion_Paths
            Case "cascades"
                typeString = "Recoil cascade"
                Element = "recoils"
                Material = ""
                DataType = DataTypes.DT_Cascades
            Case Else
                ' InStr gives the match position, so any position above 0 counts as true. The name
                ' needs at least six parts, because tmpmat comes from the sixth part from the end.
                If InStr(ext, "elem") Then
                    tmpmat = SplitResult(SplitResult.Count - 6)
                    ' Mid from character 4 and from character 5 drop the leading letters: a part
                    ' "mat1" gives material index 1, and an extension "elem2" gives element index
                    ' 2.
                    MatIndex = Val(Mid(SplitResult(SplitResult.Count - 2), 4))
                    ElemIndex = Val(Mid(ext, 5))
                    If Not ExternalProject Then
                        Material = MaterialsInTarget(MatIndex).Name
                        Element = PSE_ZtoName(MaterialsInTarget(MatIndex).Elements(ElemIndex).Z)
                    Else
                        ' For an external project the material index itself becomes the material
                        ' text. The element Z is read from the fourth part from the end, starting
                        ' at its second character, so "Z14" gives 14.
                        Material = MatIndex
                        Element = PSE_ZtoName(Val(Mid(SplitResult(SplitResult.Count - 4), 2)))
                    End If
                End If
        End Select
        ' Composition files override everything the extension set.
        If head = "composition" Then
            typeString = "Composition"
            Material = "all"
            Element = "all"
            DataType = DataTypes.DT_DynamicComposition
        End If
        ' Runs after the extension switch and can overwrite its type, element, material and data
        ' type; only "ionpaths" and "cascades" change the data type here.
        Select Case tmpmat
            Case "disp"
                typeString = "Displacements"
            Case "vac"
                typeString = "Vacancies"
            Case "int"
                typeString = "Interstitials"
            Case "repl"
                typeString = "Replacements"
            Case "leaving"
                typeString = "Leaving"
            Case "leaving_directions"
                typeString = "Leaving"
            Case "disp"
                typeString = "Displacements"
            Case "ionpaths"
                typeString = "Paths"
                Element = "ions"
                Material = ""
                DataType = DataTypes.DT_Ion_Paths
            Case "cascades"
                typeString = "Recoil cascade"
                Element = "recoils"
                Material = ""
                DataType = DataTypes.DT_Cascades
        End Select

        head = SplitResult(0)


        j = Len(head)
        tmp = ""
        ' Scans the first dot-separated part from the right and collects every digit, even across
        ' other characters. The digits become the energy at the first "E" met after at least one
        ' digit. Examples: "runE250x" gives "250" and "E2a5" gives "25". Without such an "E",
        ' Energy keeps the config value or the caller's value; single-energy projects skip the scan.
        Do While j > 0 And (ExternalProject Or Project.EnergiesCount > 1)
            If Char.IsDigit(Mid(head, j, 1)) Then
                foundNumber = True
                tmp = Mid(head, j, 1) & tmp
            Else
                If Mid(head, j, 1) = "E" And foundNumber Then
                    j = 0
                    Energy = tmp
                End If
            End If
            j -= 1
        Loop
        Return DataType
errHandler:
        Return -1
    End Function
    ''' <summary>
    ''' Example: "Vacancies" gives "vac" and AT_VACANCIES, while "Composition" matches nothing and
    ''' returns DefaultType.
    ''' </summary>
    Public Shared Function GetArrayTypeByName(ByVal strName As String, Optional ByVal DefaultType As Integer = ArrayTypes.AT_IONS) As Integer
        GetArrayTypeByName = DefaultType
        ' Only the first three letters count, in any case. Unmatched names get DefaultType.
        Select Case LCase(Mid(strName, 1, 3))
            Case "ion"
                GetArrayTypeByName = ArrayTypes.AT_IONS
            Case "int"
                GetArrayTypeByName = ArrayTypes.AT_INTERSTITIALS
            Case "vac"
                GetArrayTypeByName = ArrayTypes.AT_VACANCIES
            Case "dis"
                GetArrayTypeByName = ArrayTypes.AT_DISPLACEMENTS
            Case "rep"
                GetArrayTypeByName = ArrayTypes.AT_REPLACEMENTS
            Case "spu"
                GetArrayTypeByName = ArrayTypes.AT_SPUTTERED
            Case "cal"
                GetArrayTypeByName = ArrayTypes.AT_CALCULATED
            Case "lea"
                GetArrayTypeByName = ArrayTypes.AT_LEAVING
            ' should not be called for ionpath or lineprofile data/arrays
        End Select
    End Function

    ''' <summary>
    ''' Each entry is "registry index: name", so after filtering, list positions no longer equal
    ''' registry indices. Callers recover the index with Val, as CreateNewCalculatedArray does. With
    ''' no match the result is an empty array.
    ''' </summary>
    Public Shared Function GetArrayList(Optional ByVal DataTypeRestrict As Integer = -1) As String()
        Dim tmpStrD() As String
        Dim j As Integer
        Dim i As Integer
        ReDim tmpStrD(NextFreeArray - 1)
        j = 0
        For i = 0 To NextFreeArray - 1
            If DataTypeRestrict = -1 Or DataTypeRestrict = ListOfResultArrays(i).DataType Then
                tmpStrD(j) = CStr(i) & ": " & ListOfResultArrays(i).ArrayName
                j = j + 1
            End If
        Next
        ReDim Preserve tmpStrD(j - 1)
        Return tmpStrD

    End Function
    ''' <summary>
    ''' Must run after every registry change. It rebuilds the DT_Normal context menu and the math
    ''' toolbox lists, then lets every array update itself.
    ''' </summary>
    Public Shared Sub DoListUpdate()

        CreateContextMenuList(ContextMenuNormalDataList, DataTypes.DT_Normal)

        frmToolBoxArrayMath.UpdateArrayLists()
        Dim i As Integer
        For i = 0 To NextFreeArray - 1
            ListOfResultArrays(i).UpdateMe()
        Next
    End Sub
    ''' <summary>
    ''' ByRef, because ReDim gives the caller a new array. The items only get their text here, in
    ''' the same "index: name" form as GetArrayList.
    ''' </summary>
    Public Shared Sub CreateContextMenuList(ByRef CM() As ToolStripMenuItem, Optional ByVal DataTypeRestrict As Integer = -1)
        Dim i As Integer
        ReDim CM(NextFreeArray - 1)

        Dim j As Integer = 0
        For i = 0 To NextFreeArray - 1
            If DataTypeRestrict = -1 Or DataTypeRestrict = ListOfResultArrays(i).DataType Then
                CM(j) = New ToolStripMenuItem
                CM(j).Text = CStr(i) & ": " & ListOfResultArrays(i).ArrayName
                j = j + 1
            End If
        Next
        ReDim Preserve CM(j - 1)
    End Sub
    ''' <summary>
    ''' On Error Resume Next means a failing step is skipped and the rest still runs. Point1 and
    ''' point2 are positions in the source image, turned into plane coordinates and then into 3D
    ''' points that set the line's ends.
    ''' </summary>
    Public Shared Sub CreateNewLineProfile(ByVal Point1 As PointF, ByVal point2 As PointF, ByRef SourceArray As class_ResultArray_NormalData, Optional ByVal LoadLineFromData As Boolean = False, Optional ByVal SourceArrayIndex As Integer = 0)
        On Error Resume Next
        Dim tmpLine As class_ResultArray_LineProfile
        Dim TmpStart, TmpEnd As PointF
        tmpLine = AddNewResultArray(DataTypes.DT_LineProfile)
        tmpLine.FromOtherProject = False
        tmpLine.DataType = DataTypes.DT_LineProfile

        If Not tmpLine.FromOtherProject Then
            tmpLine.TakeOverPropsFromLocalProject()
        Else
            ' keep the same settings as in the loaded project
        End If

        tmpLine.InitStuff()
        tmpLine.ResultsAreLoaded = True

        tmpLine.InitColorScale()

        tmpLine.MyWindow.HostArray = tmpLine
        tmpLine.CreateArrayName()
        tmpLine.MyWindow.Text = tmpLine.myIndex & ": " & tmpLine.ArrayName
        tmpLine.MyWindow.Show()
        tmpLine.ResultImage.SetNewSize(tmpLine.MyWindow.picDisplay.ClientRectangle.Width, tmpLine.MyWindow.picDisplay.ClientRectangle.Height)
        SourceArray.ResultImage.ConvertTargetToCoords(Point1, TmpStart)
        SourceArray.ResultImage.ConvertTargetToCoords(point2, TmpEnd)
        Dim tmpStartDat(2) As Double, TmpEndDat(2) As Double

        SourceArray.Get3DPointFrom2DPosition(TmpStart, tmpStartDat)
        SourceArray.Get3DPointFrom2DPosition(TmpEnd, TmpEndDat)
        ' The profile is sampled at 100 points along the line.
        tmpLine.NumberOfPoints = 100

        tmpLine.StartPoint2d = TmpStart
        tmpLine.EndPoint2d = TmpEnd
        tmpLine.InitStartEndPoint(tmpStartDat, TmpEndDat)
        tmpLine.SourceSelectedPlane = SourceArray.SelectedPlane
        tmpLine.SourceSelectedThirdIndex = SourceArray.SelectedThirdIndex
        ' Profile data is only taken from an array when LoadLineFromData is set; otherwise only
        ' the line geometry is set.
        If LoadLineFromData Then
            tmpLine.AddAProfile(SourceArrayIndex)
        End If
        tmpLine.DisplayPlane()
        tmpLine.UpdateResultArrayDisplayWindow()
        tmpLine.DisplayDataInToolBox()
        DoListUpdate()

    End Sub
    ''' <summary>
    ''' Each string sits at its MathOperations value, so a selected list position equals the
    ''' operation code.
    ''' </summary>
    Public Shared Function GetListOfOperationsAsString() As String()
        Dim tmp(1) As String
        tmp(MathOperations.AtimesC) = "A * C"
        tmp(MathOperations.AplusBtimesC) = "A + B * C"
        Return tmp
    End Function

    ''' <summary>
    ''' RArray1 and RArray2 are list entries such as "2: , Material: ...", and Val gives 2. Both
    ''' must name existing arrays, even for A * C, or the sub returns without a message. Errors are
    ''' skipped, not raised.
    ''' </summary>
    Public Shared Sub CreateNewCalculatedArray(ByVal OperationIndex As Integer, ByVal RArray1 As String, ByVal RArray2 As String, ByVal ConstVal As Double)
        On Error Resume Next
        Dim i As Integer
        Dim Arr1 As class_ResultArray_NormalData = ListOfResultArrays(Val(RArray1))
        Dim Arr2 As class_ResultArray_NormalData = ListOfResultArrays(Val(RArray2))
        If IsNothing(Arr1) Then Return
        If IsNothing(Arr2) Then Return
        ' SkipLoadFile True gives an empty normal array titled as "Calculated". Its ArrayCount
        ' drives the loop, so both sources must hold at least that many elements.
        Dim Result As class_ResultArray_NormalData = CreateAndLoadNewResultArray("", DataTypes.DT_Normal, False, , , "Calculated", , True)

        Result.ArrayType = ArrayTypes.AT_CALCULATED

        ' Starting at the opposite extremes lets the first value set both limits: values 3, -1, 7
        ' end with min -1 and max 7.
        Result.DataMin = Double.MaxValue
        Result.DataMax = Double.MinValue


        For i = 0 To Result.ArrayCount - 1

            Select Case OperationIndex
                Case MathOperations.AtimesC
                    Result.DataArray(i) = Arr1.DataArray(i) * ConstVal
                Case MathOperations.AplusBtimesC
                    Result.DataArray(i) = Arr1.DataArray(i) + Arr2.DataArray(i) * ConstVal

                Case Else
                    ' An unknown operation code fills the result with zeros.
                    Result.DataArray(i) = 0
            End Select

            If Result.DataMax < Result.DataArray(i) Then
                Result.DataMax = Result.DataArray(i)
            End If
            If Result.DataMin > Result.DataArray(i) Then
                Result.DataMin = Result.DataArray(i)
            End If
        Next
        Result.ResultsAreLoaded = True
        Result.ResultPlaneHasBeenDisplayed = True
        Result.InitColorScale()
        Result.DisplayPlane()
        Result.UpdateResultView()
        Result.UpdateResultArrayDisplayWindow()
    End Sub
    ''' <summary>
    ''' Returns -3 when no files are listed, -2 when the project has no energies or the type is not
    ''' standard data, -1 on any error and 0 on success.
    ''' </summary>
    Public Shared Function AddResultsForDifferentEnergies(Optional ByVal UseLastEnergySumArray As Boolean = False)
        On Error GoTo EH
        Dim i As Integer
        If frmResultLoader.ListOfFileNames.Count < 1 Then Return -3
        If Project.EnergiesCount < 1 Then Return -2
        Dim Indices(Project.EnergiesCount - 1) As Integer
        Dim Sum As class_ResultArray_NormalData
        With frmResultLoader
            Dim SelectedRow As Integer
            Dim Files(Project.EnergiesCount - 1) As String
            SelectedRow = .GetRowOfIndex(SelectedArrayIndex)
            With .dGridAvailableFiles
                For i = 0 To .Rows.Count - 1
                    If .Rows(i).Cells("Arraytype").Value = .Rows(SelectedRow).Cells("Arraytype").Value Then
                        If .Rows(i).Cells("Material").Value = .Rows(SelectedRow).Cells("Material").Value Then
                            If .Rows(i).Cells("Element").Value = .Rows(SelectedRow).Cells("Element").Value Then
                                ' Each matching row lands at its energy's position, so a later row
                                ' with the same energy overwrites an earlier one. Energies with no
                                ' match leave an empty file name.
                                Indices(FindEnergyFromMultiple(.Rows(i).Cells("Energy").Value)) = .Rows(i).Cells("Index").Value
                                Files(FindEnergyFromMultiple(.Rows(i).Cells("Energy").Value)) = frmResultLoader.OutputFileBaseDir & "\" & .Rows(i).Cells("Filename").Value
                            End If
                        End If
                    End If
                Next
            End With

            ' Only the first energy's type is checked.
            If .ListOfTypes(Indices(0)) <> DataTypes.DT_Normal Then
                DebugMessage("Adding arrays for different energies only works for standard data!", True, False)
                Return -2
            End If

            ' A new sum array is made from the first energy's file unless reuse is requested and a
            ' previous sum still exists.
            If Not UseLastEnergySumArray Or IsNothing(LastCreatedEnergySumArray) Then
                Sum = CreateAndLoadNewResultArray(Files(0), .ListOfTypes(Indices(0)), False, _
                                                  .dGridAvailableFiles.Rows(SelectedRow).Cells("Material").Value, _
                                                  .dGridAvailableFiles.Rows(SelectedRow).Cells("Element").Value, _
                                                  .dGridAvailableFiles.Rows(SelectedRow).Cells("Arraytype").Value, "sum")
                Sum.FileName = ""
            Else
                Sum = LastCreatedEnergySumArray
                ' A reused sum takes the type and name of what it now holds.
                Sum.ArrayType = GetArrayTypeByName(.dGridAvailableFiles.Rows(SelectedRow).Cells("Arraytype").Value)
                Sum.MaterialName = .dGridAvailableFiles.Rows(SelectedRow).Cells("Material").Value
                Sum.ElementName = .dGridAvailableFiles.Rows(SelectedRow).Cells("Element").Value
                Sum.CreateArrayName()
            End If
            Sum.MyWindow.Text = Sum.ArrayName

            ' Cleared first, so the loop below accumulates from zero even when an old sum is
            ' reused.
            Sum.ZeroMyData()

            For i = 0 To Project.EnergiesCount - 1
                ' KeepOldData True adds each energy's data to what is already held. The factor
                ' comes from column 1 of row i of the energy grid.
                Sum.LoadArray(Files(i), .ListOfTypes(Indices(i)), True, _
                              Val(frmToolBoxArrayMath.dGridEnergy.Rows(i).Cells(1).Value))

            Next
        End With
        ' Large arrays get no auto redraw, so each later setting change does not trigger a full
        ' plane redraw.
        If Sum.ArrayCount < 20000 Then
            Sum.AutoRedraw = True
        Else
            Sum.AutoRedraw = False
        End If

        Sum.ResultsAreLoaded = True
        Sum.InitColorScale()
        Sum.DoAutoRedraw()
        If Not Sum.MyWindow.Focused Then Sum.MyWindow.Show()

        ' Remembered so the next call can refill this same window instead of making another.
        LastCreatedEnergySumArray = Sum

        Return 0

EH:
        Return -1
    End Function
    ''' <summary>
    ''' Returns 0 for zero or negative input, the same as for 1: 1000 gives 3, while 0 and -5 both
    ''' give 0.
    ''' </summary>
    Public Shared Function SafeLog10(ByVal Val As Double) As Double
        If Val > 0.0 Then
            Return Math.Log10(Val)
        Else
            Return 0.0
        End If
    End Function

End Class
