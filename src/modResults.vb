Option Explicit On

Imports System.Drawing
Imports System.Math

Module modResults
    Private ResultArray(,,) As Double = {{{0.0R}}}  'array containing result values: ResultArray(Type(0..99), Energy, X/Y/Z)
    Private ResultArrayMax(,) As Double = {{0.0R}}  'array containing max. result value (Energy, Type)
    Private ResultArrayMin(,) As Double = {{0.0R}}  'array containing min. result value(Energy, Type)
    Public ResultColorMaps(,) As class_SegmentedColorMap = {{Nothing}} 'array containing ColorMaps for each result type and energy
    Public Const AdditionalTempArrayCount As Integer = 4
    Private Const RA_IONS_TOTAL As Integer = 0 'these constants are used to determine the
    Private Const RA_IONS_REPL As Integer = 1  'additional Array indexes by adding these
    Private Const RA_INTS As Integer = 0       'constants to the start index
    Private Const RA_REPL As Integer = 1
    Private Const RA_VACS As Integer = 2
    Private Const RA_DISP As Integer = 3 'so the constants determine number of additional arrays!
    Private Const TYPE_COUNTER As Integer = 4 ' = number of Additional Arrays
    Private Const RowHeight As Integer = 20 'in Pixels; used for regulation of row heigth in dgrid
    Private ResMaxIndex As Integer 'amount of values = number of raster elements of Target-Structure 'set in LoadResults
    Private ResArrayCount As Integer 'amount of Arrays (low & high limit) ' needed to be set for Deserialization
    Public ResultSelectedPlane As Integer  'Plane for which the result view is currently activated (0 = x; 1 = y; 2 = z) 'default
    Public ResultSelectedThirdIndex As Integer 'Index in the third dimension, where the plane intersects the 3rd dimension
    Public ResultSelectedLine As Integer 'Index of the selected line
    Public ColorScaleSystem As CoordSystemPicBox 'Scaling System for the small Color bar ruler on the right of the result
    'coordinate system which is used to draw the plot
    Public ResultsAreLoaded As Boolean = False
    Public ResultPlaneHasBeenDisplayed As Boolean = False
    ''' <summary>
    ''' Rows 0..AdditionalTempArrayCount-1. Column 0 holds the type index, column 1 the energy
    ''' index.
    ''' </summary>
    Public ArrayMathABD(AdditionalTempArrayCount - 1, 1) As Integer 'OperandMatrix Index1=SelectedArray, (0=A, 1=B, 3=D) Index2: 0 = Index1, 1=Index2(SelectedTATGET)
    Public SelectedFieldIndex As Integer 'SelectedRow of dGridFields
    Public SelectedEnergyIndex As Integer 'selected Energy
    Public ArrayMathC As Double
    Public ResultImage As CoordSystemPicBox
    ''' <summary>
    ''' Flattens (X,Y,Z) with Z varying fastest, the same order the result files are read in.
    ''' Example: CellCountY = 10, CellCountZ = 20, (1,2,3) gives 1*200 + 2*20 + 3 = 243.
    ''' </summary>
    Public Function XYZ_to_Index(ByVal X As Integer, ByVal Y As Integer, ByVal Z As Integer) As Integer
        XYZ_to_Index = X * (TargetStructure.CellCountY * TargetStructure.CellCountZ) + Y * TargetStructure.CellCountZ + Z
    End Function

    Public Function LoadResFileIntoArray(ByRef strFileName As String, ByVal typeIndex As Integer, ByVal eIndex As Integer)
        Dim ResultValue As Double
        Dim ColorMap As class_SegmentedColorMap
        Dim ValueMinOfFile As Double = Double.MaxValue
        Dim ValueMaxOfFile As Double = Double.MinValue
        Dim ResStreamReader As System.IO.StreamReader
        Dim Counter As Integer
        Dim strArray(3) As String
        Dim strLine As String

        DebugMessage("Loading result file ... " & strFileName)


        On Error GoTo errHandler1
        ResStreamReader = New System.IO.StreamReader(strFileName)

        ' Reads at most ResMaxIndex lines, and extra lines are ignored. A shorter file leaves the
        ' remaining cells unchanged. An empty file leaves min at Double.MaxValue and max at
        ' Double.MinValue.
        Do While (Counter < ResMaxIndex) And ResStreamReader.EndOfStream = False
            strLine = ResStreamReader.ReadLine

            ' The value is taken from the fourth field. Fields must be separated by single spaces,
            ' or by tabs when the line has no space. The limit of 4 keeps the rest of the line in
            ' field 3.
            If InStr(strLine, " ") Then
                strArray = Split(strLine, " ", 4)
            Else
                strArray = Split(strLine, vbTab, 4)
            End If

            ' The files use '.' in every culture. A line that cannot be converted jumps to
            ' errHandler1, so the min/max and color map of this slot are not updated.
            ResultValue = Double.Parse(strArray(3), Globalization.CultureInfo.InvariantCulture)

            'Analyzing resultValue & storing it in corresponding array
            If ResultValue > ValueMaxOfFile Then ValueMaxOfFile = ResultValue
            If ResultValue < ValueMinOfFile Then ValueMinOfFile = ResultValue
            ResultArray(typeIndex, eIndex, Counter) = ResultValue

            Counter += 1
        Loop
        ResultArrayMax(typeIndex, eIndex) = ValueMaxOfFile
        ResultArrayMin(typeIndex, eIndex) = ValueMinOfFile

        'create new ColorMap
        If ColorScaleSystem Is Nothing Then
            ' One scale system, created on first use, is shared by every color map.
            ColorScaleSystem = New CoordSystemPicBox(frmAnalyzeResults.picBoxHistogram.Width, frmAnalyzeResults.picBoxHistogram.Height)
        End If
        ColorMap = New class_SegmentedColorMap(ColorScaleSystem)
        ColorMap.InitDefaultColorScale("default", ValueMinOfFile, ValueMaxOfFile) 'Init default colorMap
        ResultColorMaps(typeIndex, eIndex) = ColorMap

        DebugMessage("OK", True)
        ResStreamReader.Close()
        LoadResFileIntoArray = 0
        Exit Function
errHandler1:
        'On Error on creating the reader, reading the file or creating the colorMap
        On Error Resume Next
        DebugMessage("failed!", True)
        If IsNothing(ResStreamReader) = False Then
            ResStreamReader.Close()
        End If
        LoadResFileIntoArray = -1
    End Function

    Public Sub ColorizeScale(ByRef ColorMap As class_SegmentedColorMap, Optional ByVal DrawScalingLine As Boolean = True, Optional ByVal DrawHistogram As Boolean = True)
        On Error GoTo ErrorHandler
        DebugMessageDetail("Colorizing scale ... ")
        ' Draws with the module's shared scale system. Errors are only logged.
        ColorMap.ColorizeScale(ColorScaleSystem, DrawScalingLine, DrawHistogram)
        frmAnalyzeResults.picBoxHistogram.Image = ColorMap.ColorScaleSystem.BMP
        frmAnalyzeResults.lblUpperColor.BackColor = ColorMap.ColorLast
        frmAnalyzeResults.lblLowerColor.BackColor = ColorMap.Colors(0)
        DebugMessageDetail("OK", True)
        Exit Sub
ErrorHandler:
        DebugMessageDetail("failed!", True)
    End Sub
    ''' <summary>
    ''' Gives a temp slot zero values and a color map with range 0..0, so it can be displayed or
    ''' used as an operand before any calculation fills it.
    ''' </summary>
    Public Sub PrepareAdditionalEmptyArray(ByVal typeIndex As Integer, ByVal eIndex As Integer)
        ' Sets the values of a temp array to 0

        Dim Counter As Integer = 0

        Do While Counter < ResMaxIndex
            ResultArray(typeIndex, eIndex, Counter) = 0.0R
            Counter += 1
        Loop
        ResultArrayMax(typeIndex, eIndex) = 0.0R
        ResultArrayMin(typeIndex, eIndex) = 0.0R

        If ColorScaleSystem Is Nothing Then
            ColorScaleSystem = New CoordSystemPicBox(frmAnalyzeResults.picBoxHistogram.Width, frmAnalyzeResults.picBoxHistogram.Height)
        End If
        Dim ColorMap As New class_SegmentedColorMap(ColorScaleSystem)
        ColorMap.InitDefaultColorScale("default", 0, 0) 'Init default colorMap
        ResultColorMaps(typeIndex, eIndex) = ColorMap
    End Sub
    ''' <summary>
    ''' Example with multiple energies: base "out", energy "100", type "int" gives "outE100.int.sum"
    ''' for the sum, and "outE100.int.z14.m28.086.mat0.elem1" for an element with Z 14 and mass
    ''' 28.0855. Ion files become "outE100.ions.total". The E part is omitted when multiple energies
    ''' are off.
    ''' </summary>
    Public Function CreateFileName(ByVal BaseName As String, ByVal Energy As String, ByVal TypeString As String, ByVal Mat As Integer, ByVal Elem As Integer, ByVal IsIon As Boolean, ByVal IsSum As Boolean) As String
        Dim OutfileString As String

        OutfileString = BaseName
        If frmIonBeam.chkMultipleEnergies.Checked Then OutfileString = OutfileString & "E" & Energy
        If IsIon = False Then
            OutfileString = OutfileString & "." & TypeString & "."
            If IsSum Then
                OutfileString = OutfileString & "sum"
            Else
                OutfileString = OutfileString & "z" & MaterialsInTarget(Mat).Elements(Elem).Z.ToString
                ' Mass is written with three decimals and '.', as the simulator names its files.
                OutfileString = OutfileString & ".m" & MaterialsInTarget(Mat).Elements(Elem).Mass.ToString("f3", Globalization.CultureInfo.InvariantCulture)
                OutfileString = OutfileString & ".mat" & CStr(Mat)
                OutfileString = OutfileString & ".elem" & CStr(Elem)
            End If
        Else
            OutfileString = OutfileString & ".ions." & TypeString
        End If
        CreateFileName = OutfileString
    End Function
    Public Function LoadResults()
        'Loads the Result-Files in ResultArray & assigns a ColorMap to each result-type
        Dim ErrType As String = "Not enough memory to load results!"

        SetStatus("Loading results...")
        DebugMessage("Starting to load results.", True)
        Application.DoEvents()

        'assign memory for each array
        ResMaxIndex = TargetStructure.CellCountX * TargetStructure.CellCountY * TargetStructure.CellCountZ
        ' ReDim without Preserve discards earlier results. ResArrayCount must already be set by
        ' PrepareForm. Upper bounds are inclusive, so there is one extra type slot (the log
        ' scratch at ResArrayCount) and one extra energy slot (at EnergiesCount, filled by
        ' CreateEnergySumArray).
        ReDim ResultArray(ResArrayCount, Project.EnergiesCount, ResMaxIndex)
        ReDim ResultColorMaps(ResArrayCount, Project.EnergiesCount)
        ReDim ResultArrayMax(ResArrayCount, Project.EnergiesCount)
        ReDim ResultArrayMin(ResArrayCount, Project.EnergiesCount)


        Dim BasisName As String = GetConfigSetting("OutputFileBaseName", Project.ConfigFile)

        Dim typeIndex As Integer
        Dim eIndex As Integer, matIndex As Integer, elemIndex As Integer
        Dim OutFileName As String
        Dim EmptyCounter As Integer
        Dim strFactors As String

        For eIndex = 0 To Project.EnergiesCount - 1

            ' The type index restarts for every energy, so all energies share the same slot
            ' layout.
            typeIndex = 0
            ErrType = "Cannot load result file(s)!"

            ' TOTAL and REPLACEMENT
            OutFileName = CreateFileName(BasisName, CStr(Project.Energies(eIndex)), "total", 0, 0, True, False)
            ' The return value is not used. A file that cannot be opened or parsed leaves this
            ' slot zero or partly filled, with its color map left as it was.
            LoadResFileIntoArray(OutFileName, RA_IONS_TOTAL, eIndex)

            OutFileName = CreateFileName(BasisName, CStr(Project.Energies(eIndex)), "replacements", 0, 0, True, False)
            LoadResFileIntoArray(OutFileName, RA_IONS_REPL, eIndex)

            'Adding the types int, vac and displ is handled
            'different because no file exist for the sum over all materials
            typeIndex = 2

            OutFileName = CreateFileName(BasisName, CStr(Project.Energies(eIndex)), "int", 0, 0, False, True)
            LoadResFileIntoArray(OutFileName, typeIndex + RA_INTS, eIndex)
            OutFileName = CreateFileName(BasisName, CStr(Project.Energies(eIndex)), "vac", 0, 0, False, True)
            LoadResFileIntoArray(OutFileName, typeIndex + RA_VACS, eIndex)
            OutFileName = CreateFileName(BasisName, CStr(Project.Energies(eIndex)), "repl", 0, 0, False, True)
            LoadResFileIntoArray(OutFileName, typeIndex + RA_REPL, eIndex)
            OutFileName = CreateFileName(BasisName, CStr(Project.Energies(eIndex)), "disp", 0, 0, False, True)
            LoadResFileIntoArray(OutFileName, typeIndex + RA_DISP, eIndex)

            ' Each element gets TYPE_COUNTER consecutive slots at offsets RA_INTS, RA_REPL,
            ' RA_VACS and RA_DISP, so those offsets must stay below TYPE_COUNTER.
            typeIndex += TYPE_COUNTER ' = 4
            'Adding the types int, vac and displ for material elements
            For matIndex = 0 To MatInTargetCounter - 1
                MaterialsInTarget(matIndex).SumFirstIndex = typeIndex
                If MaterialsInTarget(matIndex).IsVacuum = False Then
                    For elemIndex = 0 To MaterialsInTarget(matIndex).ElementCount - 1

                        OutFileName = CreateFileName(BasisName, CStr(Project.Energies(eIndex)), "int", matIndex, elemIndex, False, False)
                        LoadResFileIntoArray(OutFileName, typeIndex + RA_INTS, eIndex)

                        OutFileName = CreateFileName(BasisName, CStr(Project.Energies(eIndex)), "vac", matIndex, elemIndex, False, False)
                        LoadResFileIntoArray(OutFileName, typeIndex + RA_VACS, eIndex)

                        OutFileName = CreateFileName(BasisName, CStr(Project.Energies(eIndex)), "disp", matIndex, elemIndex, False, False)
                        LoadResFileIntoArray(OutFileName, typeIndex + RA_DISP, eIndex)

                        OutFileName = CreateFileName(BasisName, CStr(Project.Energies(eIndex)), "repl", matIndex, elemIndex, False, False)
                        LoadResFileIntoArray(OutFileName, typeIndex + RA_REPL, eIndex)


                        typeIndex += TYPE_COUNTER

                    Next
                End If
            Next

            'preparing additional temp arrays for operations
            For EmptyCounter = 0 To AdditionalTempArrayCount - 1
                PrepareAdditionalEmptyArray(typeIndex, eIndex)
                typeIndex += 1
            Next
        Next
        strFactors = GetConfigSetting("GUI_MultipleEnergyFactors", Project.ConfigFile)


        ' Must run after PrepareForm has created the energy rows, since it writes into them.
        LoadEnergyFactorsFromString(strFactors)

        frmAnalyzeResults.ResultsAreLoaded = True

        SetStatus("Results loaded.")
        DebugMessage("Results loaded", True)

        LoadResults = 0
        Exit Function
    End Function
    Public Function PrepareForm()

        'Get size of one type array, so we will know how many resulttypes we will have
        'and array leangth for the datagrid
        DebugMessage("Preparing results window...", True)
        Dim typeIndex As Integer
        Dim eIndex As Integer , matIndex As Integer , elemIndex As Integer
        Dim DGEnergy As DataGridView = frmAnalyzeResults.dGridEnergy
        DGEnergy.Rows.Clear()
        ' One row per energy. Each weight starts at "1.00".
        DGEnergy.Rows.Add(Project.EnergiesCount)
        'add rows to dGrid and fill it -------------------------------------------------------
        For eIndex = 0 To (Project.EnergiesCount - 1)
            DGEnergy.Rows(eIndex).Cells(0).Value = CStr(Project.Energies(eIndex)) & " keV"
            DGEnergy.Rows(eIndex).Cells(1).Value = "1.00"
        Next
        DGEnergy = Nothing

        Dim DGResDisplay As DataGridView = frmAnalyzeResults.dGridFields
        typeIndex = 0


        DGResDisplay.SelectionMode = Windows.Forms.DataGridViewSelectionMode.FullRowSelect

        DGResDisplay.Rows.Clear()
        'Ion rows
        DGResDisplay.Rows.Add(2)
        DGResDisplay.Rows(0).Cells(0).Value = "Ions"
        DGResDisplay.Rows(0).Cells(2).Value = "all implanted"
        DGResDisplay.Rows(0).Height = RowHeight
        DGResDisplay.Rows(1).Cells(0).Value = "Ions"
        DGResDisplay.Rows(1).Cells(2).Value = "Replacing atoms"
        DGResDisplay.Rows(1).Height = RowHeight
        typeIndex = 2
        'ion sums:
        DGResDisplay.Rows.Add(TYPE_COUNTER)
        DGResDisplay.Rows.Item(typeIndex + RA_INTS).Cells(0).Value = "Sum"
        DGResDisplay.Rows.Item(typeIndex + RA_INTS).Cells(1).Value = "all"
        DGResDisplay.Rows.Item(typeIndex + RA_INTS).Cells(2).Value = "Interstitials"
        DGResDisplay.Rows.Item(typeIndex + RA_INTS).Height = RowHeight
        DGResDisplay.Rows.Item(typeIndex + RA_REPL).Cells(0).Value = "Sum"
        DGResDisplay.Rows.Item(typeIndex + RA_REPL).Cells(1).Value = "all"
        DGResDisplay.Rows.Item(typeIndex + RA_REPL).Cells(2).Value = "Replacements"
        DGResDisplay.Rows.Item(typeIndex + RA_REPL).Height = RowHeight
        DGResDisplay.Rows.Item(typeIndex + RA_VACS).Cells(0).Value = "Sum"
        DGResDisplay.Rows.Item(typeIndex + RA_VACS).Cells(1).Value = "all"
        DGResDisplay.Rows.Item(typeIndex + RA_VACS).Cells(2).Value = "Vacancies"
        DGResDisplay.Rows.Item(typeIndex + RA_VACS).Height = RowHeight
        DGResDisplay.Rows.Item(typeIndex + RA_DISP).Cells(0).Value = "Sum"
        DGResDisplay.Rows.Item(typeIndex + RA_DISP).Cells(1).Value = "all"
        DGResDisplay.Rows.Item(typeIndex + RA_DISP).Cells(2).Value = "Displacements"
        DGResDisplay.Rows.Item(typeIndex + RA_DISP).Height = RowHeight

        typeIndex += TYPE_COUNTER
        'Add rows for each element
        For matIndex = 0 To MatInTargetCounter - 1
            MaterialsInTarget(matIndex).SumFirstIndex = typeIndex

            If MaterialsInTarget(matIndex).IsVacuum = False Then
                For elemIndex = 0 To MaterialsInTarget(matIndex).ElementCount - 1

                    DGResDisplay.Rows.Add(TYPE_COUNTER)

                    DGResDisplay.Rows.Item(typeIndex + RA_INTS).Cells(0).Value = MaterialsInTarget(matIndex).Name
                    DGResDisplay.Rows.Item(typeIndex + RA_INTS).Cells(1).Value = PSE_ZtoSymbol(MaterialsInTarget(matIndex).Elements(elemIndex).Z)
                    DGResDisplay.Rows.Item(typeIndex + RA_INTS).Cells(2).Value = "Interstitials"
                    DGResDisplay.Rows.Item(typeIndex + RA_INTS).Height = RowHeight
                    DGResDisplay.Rows.Item(typeIndex + RA_REPL).Cells(0).Value = MaterialsInTarget(matIndex).Name
                    DGResDisplay.Rows.Item(typeIndex + RA_REPL).Cells(1).Value = PSE_ZtoSymbol(MaterialsInTarget(matIndex).Elements(elemIndex).Z)
                    DGResDisplay.Rows.Item(typeIndex + RA_REPL).Cells(2).Value = "Replacements"
                    DGResDisplay.Rows.Item(typeIndex + RA_REPL).Height = RowHeight
                    DGResDisplay.Rows.Item(typeIndex + RA_VACS).Cells(0).Value = MaterialsInTarget(matIndex).Name
                    DGResDisplay.Rows.Item(typeIndex + RA_VACS).Cells(1).Value = PSE_ZtoSymbol(MaterialsInTarget(matIndex).Elements(elemIndex).Z)
                    DGResDisplay.Rows.Item(typeIndex + RA_VACS).Cells(2).Value = "Vacancies"
                    DGResDisplay.Rows.Item(typeIndex + RA_VACS).Height = RowHeight
                    DGResDisplay.Rows.Item(typeIndex + RA_DISP).Cells(0).Value = MaterialsInTarget(matIndex).Name
                    DGResDisplay.Rows.Item(typeIndex + RA_DISP).Cells(1).Value = PSE_ZtoSymbol(MaterialsInTarget(matIndex).Elements(elemIndex).Z)
                    DGResDisplay.Rows.Item(typeIndex + RA_DISP).Cells(2).Value = "Displacements"
                    DGResDisplay.Rows.Item(typeIndex + RA_DISP).Height = RowHeight
                    typeIndex += TYPE_COUNTER

                Next
            End If
        Next

        '#### Create rows for helper arrays
        DGResDisplay.Rows.Add(AdditionalTempArrayCount)
        For eIndex = 0 To AdditionalTempArrayCount - 1
            DGResDisplay.Rows.Item(typeIndex + eIndex).Cells(0).Value = "Temp " & CStr(eIndex)
        Next
        DGResDisplay = Nothing


        'memorize the length of the array (=type) aswell as total
        ResArrayCount = typeIndex + 1
        ' The scratch slot for log views sits at index ResArrayCount, the ReDim upper bound, one
        ' past the last temp slot. Example: one material with two elements ends with typeIndex = 2
        ' + 4 + 8 = 14, so temp slots are 14..17 and ResArrayCount = 15 + 5 = 20.
        ResArrayCount += AdditionalTempArrayCount + 1

        DebugMessage("Results window created with " & ResArrayCount.ToString & " data fields")

        Return 0
    End Function
    Public Function ResultDisplayPlane(ByVal FieldIndex As Integer, ByVal EnergyIndex As Integer, ByRef TargetCoordSystem As class_CoordinateSystem, Optional ByVal UseLogScale As Boolean = False)
        '*************************************************************'
        '* Sub displays a selected plane of the active result array '
        '*************************************************************'
        'declare variables
        Dim xPoint As PointF, xSize As PointF
        Dim i As Integer, j As Integer
        Dim rData As Double
        Dim color_REC As New Pen(Color.Black)
        Dim ResultMin As Double, ResultMax As Double

        DebugMessage("Attempting to display field no. " & FieldIndex.ToString & " energy " & EnergyIndex.ToString, True)

        On Error GoTo errHandler

        '####### Assign ColorMap shortcut #######
        'Initialize value scaling & set color for rectangle to be drawn

        If UseLogScale Then
            ' The log transform runs on a copy in the scratch slot, so the displayed array keeps
            ' its linear values. Drawing then switches to that slot, with a color map over the
            ' log range.
            CopyResultArray(FieldIndex, EnergyIndex, ResArrayCount, EnergyIndex)
            LogifyResultArray(ResArrayCount, EnergyIndex)
            FieldIndex = ResArrayCount
            ResultColorMaps(FieldIndex, EnergyIndex) = New class_SegmentedColorMap(ColorScaleSystem)
            ResultColorMaps(FieldIndex, EnergyIndex).InitDefaultColorScale("default", ResultArrayMin(FieldIndex, EnergyIndex), ResultArrayMax(FieldIndex, EnergyIndex))
        End If

        ResultMin = ResultArrayMin(FieldIndex, EnergyIndex)
        ResultMax = ResultArrayMax(FieldIndex, EnergyIndex)

        Dim ColorMap As class_SegmentedColorMap = ResultColorMaps(FieldIndex, EnergyIndex)
        ColorMap.ClearHistogram() 'delete histogram

        ' A flat range (for example a fresh temp array with min = max = 0) has no color span. It
        ' returns -1 after the histogram is cleared and before anything is drawn.
        If ResultMax = ResultMin Then color_REC.Dispose() : Return -1


        '####### Draw the current page according to _selectedPlane & _selectedThirdIndex #######
        Select Case ResultSelectedPlane
            ' Plane 0 puts Y horizontally and Z vertically, at slice X = ResultSelectedThirdIndex.
            Case 0 '####### Depth->Vertically & LatX->Horizontally; X=ThirdIndex #######
                'if index exceeds the maximum size of array of this data set then exit
                If ResultSelectedThirdIndex >= TargetStructure.CellCountX Then color_REC.Dispose() : Return -1
                xSize.X = CSng(TargetStructure.CellSizeY) 'determine rectangle size which is to be drawn
                xSize.Y = CSng(TargetStructure.CellSizeZ)

                'tell Coordinate System the dimensions of target material so it autmat. 
                'can scale it to fit the PictureBox's size in pixel and allow converting 
                'from one to another
                'project the value according to the current color Scale onto the chooser
                'koordinate zero is top left, 180 deg transform from orig.
                TargetCoordSystem.MaxPoint.X = CSng(TargetStructure.CellSizeY * TargetStructure.CellCountY)
                TargetCoordSystem.MaxPoint.Y = CSng(TargetStructure.CellSizeZ * TargetStructure.CellCountZ)
                TargetCoordSystem.CreateCoordScaling()

                For i = 0 To TargetStructure.CellCountZ - 1
                    xPoint.Y = CSng(TargetStructure.CellSizeZ * i)
                    For j = 0 To TargetStructure.CellCountY - 1
                        xPoint.X = CSng(TargetStructure.CellSizeY * j)
                        rData = ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(ResultSelectedThirdIndex, j, i))
                        ' One pen is reused, and only its color changes per cell.
                        color_REC.Color = ColorMap.DataValueToColor(rData)

                        TargetCoordSystem.DrawRect(xPoint, xSize, color_REC)
                    Next
                Next
            Case 1 '## Depth->Vert.; LatY->Hor.; Y=ThirdIndex ##########################
                If ResultSelectedThirdIndex >= TargetStructure.CellCountY Then color_REC.Dispose() : Return -1
                xSize.X = CSng(TargetStructure.CellSizeX)
                xSize.Y = CSng(TargetStructure.CellSizeZ)

                'tell Coordinate System the dimensions of target material so it autmat. scales it to fit the PictureBox's size in pixel & also allows converting replaced from one to another
                TargetCoordSystem.MaxPoint.X = CSng(TargetStructure.CellSizeX * TargetStructure.CellCountX)
                TargetCoordSystem.MaxPoint.Y = CSng(TargetStructure.CellSizeZ * TargetStructure.CellCountZ)
                TargetCoordSystem.CreateCoordScaling()

                For i = 0 To TargetStructure.CellCountZ - 1
                    xPoint.Y = CSng(TargetStructure.CellSizeZ * i)
                    For j = 0 To TargetStructure.CellCountX - 1
                        xPoint.X = CSng(TargetStructure.CellSizeX * j)
                        rData = ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(j, ResultSelectedThirdIndex, i))
                        color_REC.Color = ColorMap.DataValueToColor(rData)
                        TargetCoordSystem.DrawRect(xPoint, xSize, color_REC)
                    Next
                Next
            Case 2 '## BeamDirection->Vert. ; LatY->Hor. ; Z=ThirdIndex ##########################
                If ResultSelectedThirdIndex >= TargetStructure.CellCountZ Then color_REC.Dispose() : Return -1

                xSize.X = CSng(TargetStructure.CellSizeX)
                xSize.Y = CSng(TargetStructure.CellSizeY)

                'tell Coordinate System the dimensions of target material so it autmat. scales it to fit the PictureBox's size in pixel & also allows converting replaced from one to another
                TargetCoordSystem.MaxPoint.X = CSng(TargetStructure.CellSizeX * TargetStructure.CellCountX)
                TargetCoordSystem.MaxPoint.Y = CSng(TargetStructure.CellSizeY * TargetStructure.CellCountY)
                TargetCoordSystem.CreateCoordScaling()

                For i = 0 To TargetStructure.CellCountY - 1
                    xPoint.Y = CSng(TargetStructure.CellSizeY * i)
                    For j = 0 To TargetStructure.CellCountX - 1
                        xPoint.X = CSng(TargetStructure.CellSizeX * j)
                        rData = ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(j, i, ResultSelectedThirdIndex))
                        color_REC.Color = ColorMap.DataValueToColor(rData)
                        TargetCoordSystem.DrawRect(xPoint, xSize, color_REC)
                    Next
                Next

        End Select

        ' Set only after a complete draw. All early returns above leave it unchanged.
        ResultPlaneHasBeenDisplayed = True
        InitColorScaleValues(ResultMin, ResultMax)
        Application.DoEvents()
        DebugMessage("Field plotted.", True)
        color_REC.Dispose()
        Return 0

errHandler:
        On Error Resume Next
        DebugMessage("Plotting field failed!", True)
        color_REC.Dispose()
        Return -1
    End Function


    Public Sub ResultSelectPlane(ByVal Plane As Integer)
        'Selects the plane which get displayed in the result view & 
        'changes then the maximum of the ThirdIndex trackbar
        ResultSelectedPlane = Plane
        With frmAnalyzeResults
            Select Case Plane
                Case 0
                    .trackPlaneSelect.Minimum = 0
                    .trackPlaneSelect.Maximum = TargetStructure.CellCountX - 1
                    ' When switching planes, the slice index is clamped to the new axis size so it
                    ' stays within the trackbar range.
                    If ResultSelectedThirdIndex > TargetStructure.CellCountX - 1 Then _
                        ResultSelectedThirdIndex = TargetStructure.CellCountX - 1
                Case 1
                    .trackPlaneSelect.Minimum = 0
                    .trackPlaneSelect.Maximum = TargetStructure.CellCountY - 1
                    If ResultSelectedThirdIndex > TargetStructure.CellCountY - 1 Then _
                        ResultSelectedThirdIndex = TargetStructure.CellCountY - 1
                Case 2
                    .trackPlaneSelect.Minimum = 0
                    .trackPlaneSelect.Maximum = TargetStructure.CellCountZ - 1
                    If ResultSelectedThirdIndex > TargetStructure.CellCountZ - 1 Then _
                        ResultSelectedThirdIndex = TargetStructure.CellCountZ - 1
            End Select
            Application.DoEvents()
            .lblThird.Text = ResultSelectedThirdIndex
        End With
    End Sub

    Public Sub InitColorScaleValues(ByVal Min As Double, ByVal Max As Double)
        With frmAnalyzeResults
            .lblMin.Text = Min.ToString("g4")
            .lblMax.Text = Max.ToString("g4")
            ' This shows the midpoint of the range, not the average of the data. Example: 0..10
            ' gives 5.
            .lblMean.Text = ((Max + Min) / 2).ToString("g4")
        End With
    End Sub
    Public Sub CopyResultArray(ByVal Source1 As Integer, ByVal Source2 As Integer, ByVal Dest1 As Integer, ByVal Dest2 As Integer)
        'copies the Source Array from to the Destination Array

        Dim Counter As Integer

        For Counter = 0 To ResMaxIndex - 1
            ResultArray(Dest1, Dest2, Counter) = ResultArray(Source1, Source2, Counter) ' assign result values
        Next

        ResultArrayMax(Dest1, Dest2) = ResultArrayMax(Source1, Source2)
        ResultArrayMin(Dest1, Dest2) = ResultArrayMin(Source1, Source2)

    End Sub
    Public Sub AddToResultArrayMultiple(ByVal Source1 As Integer, ByVal Source2 As Integer, ByVal Dest1 As Integer, ByVal Dest2 As Integer, ByVal Multi As Double)
        'adds each element of Source Array SourceIndex plus the Dest Array DestIndex and saves
        'the result in destinatin array.  Result = Result + SourceResult*Multi
        Dim Counter As Integer
        ' Starting with the extreme opposite values means the first cell always replaces them. Min
        ' and max are recomputed over the whole destination, not over the added values.
        Dim ResultMin As Double = Double.MaxValue 'init with max val so if compared with anything results more
        Dim ResultMax As Double = Double.MinValue

        For Counter = 0 To ResMaxIndex - 1
            ResultArray(Dest1, Dest2, Counter) += ResultArray(Source1, Source2, Counter) * Multi
            'update max values
            If ResultMax < ResultArray(Dest1, Dest2, Counter) Then ResultMax = ResultArray(Dest1, Dest2, Counter)
            If ResultMin > ResultArray(Dest1, Dest2, Counter) Then ResultMin = ResultArray(Dest1, Dest2, Counter)
        Next

        ResultArrayMax(Dest1, Dest2) = ResultMax
        ResultArrayMin(Dest1, Dest2) = ResultMin

    End Sub
    Public Sub MultiplyToResultArray(ByVal Source1 As Integer, ByVal Source2 As Integer, ByVal Dest1 As Integer, ByVal Dest2 As Integer, ByVal Divide As Boolean)
        'Multiplies or Divides each element of Source Array SourceIndex
        'with the Dest Array DestIndex and saves
        'the result in destinatin array.  Result = Result * SourceResult or  'Result = Result / SourceResult
        Dim Counter As Integer
        Dim ResultMin As Double = Double.MaxValue 'init with max val so if compared with anything results more
        Dim ResultMax As Double = Double.MinValue

        ' The `/` operator on Doubles gives Infinity or NaN for a zero divisor instead of raising.
        ' NaN cells fail both comparisons below, so they never become min or max.
        On Error Resume Next 'no division by zero

        If Divide = False Then
            For Counter = 0 To ResMaxIndex - 1
                ResultArray(Dest1, Dest2, Counter) = ResultArray(Dest1, Dest2, Counter) * ResultArray(Source1, Source2, Counter)
                ' DoEvents runs once per cell to keep the window responsive during long loops, at
                ' a large cost in speed.
                Application.DoEvents()
                If ResultMax < ResultArray(Dest1, Dest2, Counter) Then ResultMax = ResultArray(Dest1, Dest2, Counter)
                If ResultMin > ResultArray(Dest1, Dest2, Counter) Then ResultMin = ResultArray(Dest1, Dest2, Counter)
            Next
        Else
            For Counter = 0 To ResMaxIndex - 1
                ResultArray(Dest1, Dest2, Counter) = ResultArray(Dest1, Dest2, Counter) / ResultArray(Source1, Source2, Counter)
                Application.DoEvents()
                If ResultMax < ResultArray(Dest1, Dest2, Counter) Then ResultMax = ResultArray(Dest1, Dest2, Counter)
                If ResultMin > ResultArray(Dest1, Dest2, Counter) Then ResultMin = ResultArray(Dest1, Dest2, Counter)
            Next
        End If

        'simply assign max... not really necessary but used by copyResultArrays using Array E
        ResultArrayMax(Dest1, Dest2) = ResultMax
        ResultArrayMin(Dest1, Dest2) = ResultMin
    End Sub
    Public Sub ZeroizeResultArrays(ByVal Source1 As Integer, ByVal Source2 As Integer)
        ' Sets the values of a resultArray to 0, usefull for calculations
        Dim Counter As Integer

        For Counter = 0 To ResMaxIndex - 1
            ResultArray(Source1, Source2, Counter) = 0
        Next
        ' Leaves the color map of the slot as it was.
        ResultArrayMax(Source1, Source2) = 0
        ResultArrayMin(Source1, Source2) = 0


    End Sub
    Public Sub AddConstantToArray(ByVal Source1 As Integer, ByVal Source2 As Integer, ByVal AddTo As Double)
        ' Adds the value of Addto to every value of the Array Source.
        Dim Counter As Integer

        For Counter = 0 To ResMaxIndex - 1
            ResultArray(Source1, Source2, Counter) += AddTo
        Next
        ' Adding a constant shifts min and max by the same amount, so no rescan is needed.
        ResultArrayMax(Source1, Source2) += AddTo
        ResultArrayMin(Source1, Source2) += AddTo


    End Sub
    Public Sub LogifyResultArray(ByVal i1 As Integer, ByVal i2 As Integer)
        'Overrides the Array choosen by the indexes i1 and i2 with the logarithm of its value
        'plus 1. if value is negatoive or 0 (-min+1). 
        'calculates the min & max values
        Dim OFFSET As Double
        Dim Counter As Integer
        Dim tmp As Double

        ' The offset lifts the minimum to 1 before taking log10. Example: min -5 gives offset 6,
        ' so -5 maps to log10(1) = 0. For min 2 the offset is 0 and the new min is log10(2).
        If (ResultArrayMin(i1, i2) <= 0.0R) Then
            OFFSET = -ResultArrayMin(i1, i2) + 1
            ResultArrayMin(i1, i2) = 0.0R ' log10(min + OFFSET) = log10(1)
        Else
            OFFSET = 0.0R
            ResultArrayMin(i1, i2) = Log10(ResultArrayMin(i1, i2))
        End If

        For Counter = 0 To ResMaxIndex - 1
            tmp = ResultArray(i1, i2, Counter) + OFFSET
            ' Cells that are still not positive, for example when the stored min is lower than the
            ' actual data, are clamped to 1e-10, which gives -10.
            If tmp <= 0 Then tmp = 10 ^ -10
            ResultArray(i1, i2, Counter) = Log10(tmp)
        Next

        ResultArrayMax(i1, i2) = Log10(ResultArrayMax(i1, i2) + OFFSET)
    End Sub

    ''' <summary>
    ''' Weighted sum over energies into the extra energy slot. Result = sum of weight_e * array_e,
    ''' with weights read from column 1 of the energy grid.
    ''' </summary>
    Public Sub CreateEnergySumArray(ByVal Index1 As Integer)
        DebugMessage("Creating energy sum array... ", True)
        Dim EArrayIndex As Integer = Project.EnergiesCount
        Dim EnergyIndex As Integer
        Dim eValue As Double

        ZeroizeResultArrays(Index1, EArrayIndex)
        For EnergyIndex = 0 To Project.EnergiesCount - 1

            ' Val stops at the first non-numeric character. An empty cell gives weight 0. The grid
            ' needs EnergiesCount rows.
            eValue = Val(frmAnalyzeResults.dGridEnergy.Rows(EnergyIndex).Cells(1).Value)
            AddToResultArrayMultiple(Index1, EnergyIndex, Index1, EArrayIndex, eValue)
        Next
        ' The sum slot gets a color map over its range, as array math results do.
        ResultColorMaps(Index1, EArrayIndex) = New class_SegmentedColorMap(ColorScaleSystem)
        ResultColorMaps(Index1, EArrayIndex).InitDefaultColorScale("default", ResultArrayMin(Index1, EArrayIndex), ResultArrayMax(Index1, EArrayIndex))
        DebugMessage("OK", True)
    End Sub
    Public Function CreateEnergyFactorString(ByVal dGridEnergy As DataGridView)
        Dim EArrayIndex As Integer = Project.EnergiesCount
        Dim EnergyIndex As Integer
        Dim eValue As Double
        Dim tStr As String

        tStr = ""

        ' Builds "w0|w1|...|" with a trailing bar. Example: weights 1 and 0.5 give "1|0.5|".
        For EnergyIndex = 0 To Project.EnergiesCount - 1
            If EnergyIndex < dGridEnergy.Rows.Count Then
                eValue = Val(dGridEnergy.Rows(EnergyIndex).Cells(1).Value)
                tStr = tStr & eValue.ToString(Globalization.CultureInfo.InvariantCulture) & "|"
            End If
        Next
        CreateEnergyFactorString = tStr
    End Function
    Public Sub LoadEnergyFactorsFromString(ByRef FactorString As String)
        Dim StringArray(Project.EnergiesCount - 1) As String
        Dim EnergyIndex As Integer
        Dim eValue As Double

        ' An empty setting keeps the grid's existing weights ("1.00" from PrepareForm).
        If Len(FactorString) <= 0 Then Exit Sub
        On Error GoTo errHandler

        ' The split limit folds any trailing text into the last entry. Example: "1|0.5|" with two
        ' energies gives "1" and "0.5|", and Val("0.5|") = 0.5. Missing entries default to weight
        ' 1.
        StringArray = Split(FactorString, "|", Project.EnergiesCount)

        For EnergyIndex = 0 To Project.EnergiesCount - 1

            If EnergyIndex < StringArray.Count Then
                eValue = Val(StringArray(EnergyIndex))
            Else
                eValue = 1
            End If
            If EnergyIndex < frmAnalyzeResults.dGridEnergy.Rows.Count Then _
                frmAnalyzeResults.dGridEnergy.Rows(EnergyIndex).Cells(1).Value = eValue.ToString(Globalization.CultureInfo.InvariantCulture)
        Next
errHandler:
    End Sub
    Public Function SelectArrayMathArrays(ByVal Operand As Integer) As String
        'selects the Array which is active (corresponding row) and stores the index  
        'in an Operandmatrix index1 corresponding to the parameter Operand of the sub 
        'and index2 to choose 0= Index1, 1=Index2(SelectedTARGET).
        'returns a string of the result array array selected
        Dim FieldIndex As Integer
        Dim EnergyIndex As Integer

        With frmAnalyzeResults
            FieldIndex = .dGridFields.SelectedCells(0).RowIndex
            EnergyIndex = .dGridEnergy.SelectedCells(0).RowIndex
            ' RowIndex is -1 for a selection outside the rows. The operand is then left unchanged.
            If FieldIndex < 0 Or EnergyIndex < 0 Then Return ""

            ' Row 0 holds A, row 1 B and row 3 D. Row 2 is not used by the calculations.
            ArrayMathABD(Operand, 0) = FieldIndex
            ArrayMathABD(Operand, 1) = EnergyIndex

            Dim tmpStr As String
            tmpStr = "Energy: " & .dGridEnergy.Rows(EnergyIndex).Cells(0).Value
            tmpStr = tmpStr & ", " & .dGridFields.Rows(FieldIndex).Cells(0).Value
            tmpStr = tmpStr & ", " & .dGridFields.Rows(FieldIndex).Cells(1).Value
            tmpStr = tmpStr & ", " & .dGridFields.Rows(FieldIndex).Cells(2).Value
            Return tmpStr
        End With
    End Function
    Public Sub ArrayMathCalculate(ByVal OpIndex As Integer)
        'The Mathematical Functions are executed on the 3 DDAnalysis-Arrays according to the matrix ArrayMathXXX
        'operand indexes in ArrayMathABD: 0 = A, 1 = B, 3 = D
        ' Val reads only a leading number with '.' as the decimal point. Empty or non-numeric text
        ' gives C = 0.
        Dim dValue As Double = Val(frmAnalyzeResults.txtNumber.Text)
        DebugMessage("Calculating new array with Op type: " & CStr(OpIndex) & "...", True)
        'calculates the functino according to Opindex selected in list box
        Select Case OpIndex
            Case 0 'D = A + B
                ' D is zeroed before A and B are read. If A or B is the same slot as D, that
                ' operand reads as zeros.
                ZeroizeResultArrays(ArrayMathABD(3, 0), ArrayMathABD(3, 1))
                AddToResultArrayMultiple(ArrayMathABD(0, 0), ArrayMathABD(0, 1), ArrayMathABD(3, 0), ArrayMathABD(3, 1), 1)
                AddToResultArrayMultiple(ArrayMathABD(1, 0), ArrayMathABD(1, 1), ArrayMathABD(3, 0), ArrayMathABD(3, 1), 1)
            Case 1 'D = A - B
                ZeroizeResultArrays(ArrayMathABD(3, 0), ArrayMathABD(3, 1))
                AddToResultArrayMultiple(ArrayMathABD(0, 0), ArrayMathABD(0, 1), ArrayMathABD(3, 0), ArrayMathABD(3, 1), 1)
                AddToResultArrayMultiple(ArrayMathABD(1, 0), ArrayMathABD(1, 1), ArrayMathABD(3, 0), ArrayMathABD(3, 1), -1)
            Case 2 'D = A * B
                ' Multiplication and division start from a copy of A in D, so D = A op B is
                ' computed in place in D.
                CopyResultArray(ArrayMathABD(0, 0), ArrayMathABD(0, 1), ArrayMathABD(3, 0), ArrayMathABD(3, 1))
                MultiplyToResultArray(ArrayMathABD(1, 0), ArrayMathABD(1, 1), ArrayMathABD(3, 0), ArrayMathABD(3, 1), False)
            Case 3 'D = A / B
                CopyResultArray(ArrayMathABD(0, 0), ArrayMathABD(0, 1), ArrayMathABD(3, 0), ArrayMathABD(3, 1))
                MultiplyToResultArray(ArrayMathABD(1, 0), ArrayMathABD(1, 1), ArrayMathABD(3, 0), ArrayMathABD(3, 1), True)
            Case 4 'D = A * C
                ZeroizeResultArrays(ArrayMathABD(3, 0), ArrayMathABD(3, 1))
                AddToResultArrayMultiple(ArrayMathABD(0, 0), ArrayMathABD(0, 1), ArrayMathABD(3, 0), ArrayMathABD(3, 1), dValue)
            Case 5 'D = A + C
                CopyResultArray(ArrayMathABD(0, 0), ArrayMathABD(0, 1), ArrayMathABD(3, 0), ArrayMathABD(3, 1))
                AddConstantToArray(ArrayMathABD(3, 0), ArrayMathABD(3, 1), dValue)
            Case 6 'D = log10(A)
                CopyResultArray(ArrayMathABD(0, 0), ArrayMathABD(0, 1), ArrayMathABD(3, 0), ArrayMathABD(3, 1))
                LogifyResultArray(ArrayMathABD(3, 0), ArrayMathABD(3, 1))
        End Select
        'init Scale color map with this array aswell
        Dim i1 As Integer = ArrayMathABD(3, 0)
        Dim i2 As Integer = ArrayMathABD(3, 1)
        ' The color map of D is rebuilt from its new min and max, otherwise colors would keep the
        ' old range. The map must already exist, which loaded and temp slots provide.
        ResultColorMaps(i1, i2).InitDefaultColorScale("default", ResultArrayMin(i1, i2), ResultArrayMax(i1, i2)) 'Init default colorMap

    End Sub

    Public Function PlotLineProfile(ByVal FieldIndex As Integer, ByVal EnergyIndex As Integer, ByVal LinePos As Double, Optional ByVal UseLogScale As Boolean = False, Optional ByVal DrawZeroLine As Boolean = False)
        'draw a line profile not to the result view but into the result bmp.
        'should be called after the plane has been plotted & before it is displayed 
        'so that it shows everytime from the beginning on when plane is updated!
        DebugMessage("Plotting line profile... ", True)
        Dim Yfactor As Double
        Dim i As Integer, j As Integer
        Dim MinY As Double, MaxY As Double
        Dim LineColorRed As New Pen(Color.Red)
        Dim LineColorGreen As New Pen(Color.Green)
        Dim Xfactor As Double, Xoffset As Double, Yoffset As Double

        On Error GoTo errHandler

        LineColorRed.Width = 2
        LineColorGreen.Width = 2

        '###### Assign plotArray to be Relative Value( depth vs Energy ) Array ##########################
        'plot array is either Result Array or Additonal result Array 


        If UseLogScale Then
            CopyResultArray(FieldIndex, EnergyIndex, ResArrayCount, EnergyIndex)
            LogifyResultArray(ResArrayCount, EnergyIndex)
            FieldIndex = ResArrayCount
        End If

        'get data range in generic array
        MinY = ResultArrayMin(FieldIndex, EnergyIndex)
        MaxY = ResultArrayMax(FieldIndex, EnergyIndex)

        ' MinY is raised to 0 for positive data so the baseline is always at the bottom. Then
        ' Yfactor = height / (MaxY - MinY). Example: height 200, range 0..50 gives 4 px per unit,
        ' so a value of 25 is drawn at y = 200 - 100 = 100.
        If MinY > 0 Then MinY = 0 'allow factor scale so that 0 is always visible in gdi

        'calc scaling vector
        Yfactor = ResultImage.BMP.Height / (MaxY - MinY)

        ' If MaxY equals MinY, Yfactor is infinite and the CInt conversions below overflow, which
        ' ends in errHandler.
        If DrawZeroLine Then
            ' Zero line at height + MinY*Yfactor. Example: range -10..40, height 200, factor 4,
            ' gives y = 160.
            If MinY < 0 And MaxY > 0 Then
                'zero line is visible
                ResultImage.bGraphics.DrawLine(LineColorGreen, 0, CInt(ResultImage.BMP.Height + MinY * Yfactor), ResultImage.BMP.Width, CInt(ResultImage.BMP.Height + MinY * Yfactor))
            End If
        End If

        'draw line along selected index & given LineIndex 
        'LineIndex is a double value which represents the 'coordinates of the cut' (double in coordinates of the target) 
        'LineIndex is converted to an integer Value which represents the index orientation
        'LineIndex is stored as an integer value to be used as an index to plot the line characteristic
        'Multiplication Xfactor naturally converts line index to plot coordinates (& cancels with conv. Index 2 coor.)

        Select Case ResultSelectedPlane
            Case 0
                If ResultSelectedThirdIndex >= TargetStructure.CellCountX Then LineColorRed.Dispose() : LineColorGreen.Dispose() : Return -1
                Xfactor = ResultImage.BMP.Width / TargetStructure.CellCountY
                ' Converts the clicked position into a row index along the plane's vertical axis.
                ' Subtracting 0.5 and then CInt's round-half-to-even picks the cell containing the
                ' position. Example: cell size 2 and LinePos 4.9 give CInt(1.95) = 2, the cell
                ' covering 4..6.
                i = CInt(LinePos / TargetStructure.CellSizeZ - 0.5)
                ' ExportLineProfile takes this stored index as its LineIndex, so export follows
                ' the last plotted line.
                ResultSelectedLine = i ' store the line index for next use!
                ' Points sit at cell centres, (0.5 + j)*Xfactor. Example: width 300 and 10 cells
                ' give 30 px steps starting at 15. N cells give N - 1 segments, hence the loop
                ' ends at count - 2.
                For j = 0 To TargetStructure.CellCountY - 2
                    ResultImage.bGraphics.DrawLine(LineColorRed, CInt((0.5 + j) * Xfactor), _
                            CInt(ResultImage.BMP.Height - (Yfactor * (-MinY + ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(ResultSelectedThirdIndex, j, i))))), CInt((1.5 + j) * Xfactor), _
                            CInt(ResultImage.BMP.Height - (Yfactor * (-MinY + ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(ResultSelectedThirdIndex, j + 1, i))))))
                Next
            Case 1
                If ResultSelectedThirdIndex >= TargetStructure.CellCountY Then LineColorRed.Dispose() : LineColorGreen.Dispose() : Return -1
                Xfactor = ResultImage.BMP.Width / TargetStructure.CellCountX
                i = CInt(LinePos / TargetStructure.CellSizeZ - 0.5)
                ResultSelectedLine = i ' store the line index for next use!
                For j = 0 To TargetStructure.CellCountX - 2
                    ResultImage.bGraphics.DrawLine(LineColorRed, CInt((0.5 + j) * Xfactor), _
                            CInt(ResultImage.BMP.Height - (Yfactor * (-MinY + ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(j, ResultSelectedThirdIndex, i))))), CInt((1.5 + j) * Xfactor), _
                            CInt(ResultImage.BMP.Height - (Yfactor * (-MinY + ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(j + 1, ResultSelectedThirdIndex, i))))))
                Next
            Case 2
                If ResultSelectedThirdIndex >= TargetStructure.CellCountZ Then LineColorRed.Dispose() : LineColorGreen.Dispose() : Return -1
                Xfactor = ResultImage.BMP.Width / TargetStructure.CellCountX
                i = CInt(LinePos / TargetStructure.CellSizeY - 0.5)
                ResultSelectedLine = i ' store the line index for next use!
                For j = 0 To TargetStructure.CellCountX - 2
                    ResultImage.bGraphics.DrawLine(LineColorRed, CInt((0.5 + j) * Xfactor), _
                        CInt(ResultImage.BMP.Height - (Yfactor * (-MinY + ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(j, i, ResultSelectedThirdIndex))))), CInt((1.5 + j) * Xfactor), _
                        CInt(ResultImage.BMP.Height - (Yfactor * (-MinY + ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(j + 1, i, ResultSelectedThirdIndex))))))
                Next
        End Select

        Application.DoEvents()
        ' The profile is drawn into the result bitmap itself. Replotting the plane is what removes
        ' it.
        UpdateResultView()
        DebugMessage("Line plottet", True)
        LineColorRed.Dispose() : LineColorGreen.Dispose()
        Return 0

errHandler:
        DebugMessage("Cannot plot line!", True)
        LineColorRed.Dispose() : LineColorGreen.Dispose()
        Return -1

    End Function

    Public Function ExportPlane(ByVal FieldIndex As Integer, ByVal EnergyIndex As Integer, ByVal fName As String)
        'writes the values of the selected plane tab separated into the file fName

        DebugMessage("Exporting plane... ", True)
        Dim CellValue As Double
        Dim PlaneCoor As String = ""
        On Error GoTo errHandler
        Dim i As Integer, j As Integer
        Select Case ResultSelectedPlane
            Case 0
                If ResultSelectedThirdIndex >= TargetStructure.CellCountX Then Return -1
                ' Each line is "column<TAB>row<TAB>value". Columns and rows are cell indices, not
                ' nm. Rows are written outer and columns inner.
                For i = 0 To TargetStructure.CellCountZ - 1
                    For j = 0 To TargetStructure.CellCountY - 1
                        CellValue = ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(ResultSelectedThirdIndex, j, i))
                        PlaneCoor = PlaneCoor & j & vbTab & i & vbTab & CStr(CellValue) & vbCrLf
                    Next
                Next
            Case 1
                If ResultSelectedThirdIndex >= TargetStructure.CellCountY Then Return -1
                For i = 0 To TargetStructure.CellCountZ - 1
                    For j = 0 To TargetStructure.CellCountX - 1
                        CellValue = ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(j, ResultSelectedThirdIndex, i))
                        PlaneCoor = PlaneCoor & j & vbTab & i & vbTab & CStr(CellValue) & vbCrLf
                    Next
                Next
            Case 2
                If ResultSelectedThirdIndex >= TargetStructure.CellCountZ Then Return -1
                For i = 0 To TargetStructure.CellCountY - 1
                    For j = 0 To TargetStructure.CellCountX - 1
                        CellValue = ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(j, i, ResultSelectedThirdIndex))
                        PlaneCoor = PlaneCoor & j & vbTab & i & vbTab & CStr(CellValue) & vbCrLf
                    Next
                Next
        End Select

        Application.DoEvents()

        'Create & write in file
        ' WriteAllText replaces any existing file.
        System.IO.File.WriteAllText(fName, PlaneCoor)
        DebugMessage(" export successful", True)
        ExportPlane = 0
        Exit Function
errHandler:
        On Error Resume Next
        DebugMessage(" export failed!", True)
        ExportPlane = -1
    End Function
    Public Function ExportLineProfile(ByVal FieldIndex As Integer, ByVal EnergyIndex As Integer, ByVal LineIndex As Integer, ByVal fName As String)
        'get the points for each row and write them to file

        'sets row to selected row of coord chooser, for each...
        DebugMessage("Exporting line profile... ", True)
        On Error GoTo errHandler
        Dim i As Integer
        Dim Line As Integer
        Dim Results As String = ""
        'select case on which plane is selected on result view!
        Select Case ResultSelectedPlane
            Case 0
                If ResultSelectedThirdIndex >= TargetStructure.CellCountX Then Return -1
                Line = LineIndex
                For i = 0 To TargetStructure.CellCountY - 1
                    ' Only values are written, one per cell, along the plane's horizontal axis.
                    ' LineIndex selects the vertical position.
                    Results = Results & CStr(ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(ResultSelectedThirdIndex, i, Line))) & vbCrLf
                Next
            Case 1
                If ResultSelectedThirdIndex >= TargetStructure.CellCountY Then Return -1
                Line = LineIndex
                For i = 0 To TargetStructure.CellCountX - 1
                    Results = Results & CStr(ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(i, ResultSelectedThirdIndex, Line))) & vbCrLf
                Next
            Case 2
                If ResultSelectedThirdIndex >= TargetStructure.CellCountZ Then Return -1
                Line = LineIndex
                For i = 0 To TargetStructure.CellCountX - 1
                    Results = Results & CStr(ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(i, Line, ResultSelectedThirdIndex))) & vbCrLf
                Next
        End Select
        'create and write in file
        System.IO.File.WriteAllText(fName, Results)
        ExportLineProfile = 0
        Exit Function
errHandler:
        On Error Resume Next
        DebugMessage(" line export failed!", True)

        ExportLineProfile = -1
    End Function
    Public Function Export3DArray(ByVal FieldIndex As Integer, ByVal EnergyIndex As Integer, ByVal fName As String)
        DebugMessage("Exporting array... ", True)
        'writes the values of all planes tab separated with their x, y, z indexes into the file fName
        On Error GoTo errHandler

        Dim i As Integer, j As Integer, k As Integer

        Dim CellValue As Double
        Dim Results3D As String = ""

        ' Lines are "x<TAB>y<TAB>z<TAB>value", with Z varying fastest, the same as the storage
        ' order.
        For i = 0 To TargetStructure.CellCountX - 1
            For j = 0 To TargetStructure.CellCountY - 1
                For k = 0 To TargetStructure.CellCountZ - 1
                    CellValue = ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(i, j, k))

                    Results3D = Results3D & CStr(i) & vbTab & CStr(j) & vbTab & CStr(k) & vbTab & CStr(CellValue) & vbCrLf
                Next
            Next
        Next

        System.IO.File.WriteAllText(fName, Results3D)

        Export3DArray = 0
        Exit Function
errHandler:
        On Error Resume Next
        DebugMessage(" array export failed!", True)

        Export3DArray = -1
    End Function
    Public Sub ShowPointInfo(ByRef InfoPoint As PointF, ByRef strTarget As String, ByVal FieldIndex As Integer, ByVal EnergyIndex As Integer)

        'reports the exact coordinates of 2 outstanding points (lower left & upper left corners) of the
        'rectangle clicked & its value.
        On Error GoTo no_info

        Dim screen_x As Integer, screen_y As Integer

        Dim coor_str As String
        Dim DataValue As Double

        coor_str = ""
        'lower Corner (x,y)
        Select Case ResultSelectedPlane
            Case 0
                'convert coordinate (x,z) on screen into real (y,z) as well as the index (x,y,z)
                ' & its value. function of corrds system will truncate to the lower screen pixel.
                If ResultSelectedThirdIndex >= TargetStructure.CellCountX Then Return
                ' InfoPoint is in target nm. The same -0.5 rounding as the line profile picks the
                ' cell under the point.
                screen_x = CInt(InfoPoint.X / TargetStructure.CellSizeY - 0.5) 'so the values best fall into midway in cellsize
                screen_y = CInt(InfoPoint.Y / TargetStructure.CellSizeZ - 0.5)

                'info string settings which ends out in an infobox to display all the informations
                coor_str = "X: " & (ResultSelectedThirdIndex * TargetStructure.CellSizeX).ToString("g3") & " nm"
                coor_str = coor_str & vbCrLf & "Y: " & InfoPoint.X.ToString("g3") & " nm"
                coor_str = coor_str & vbCrLf & "Z: " & InfoPoint.Y.ToString("g3") & " nm"


                ' The third coordinate shown above is the slice's lower edge, index times cell
                ' size.
                DataValue = ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(ResultSelectedThirdIndex, screen_x, screen_y))
            Case 1

                If ResultSelectedThirdIndex >= TargetStructure.CellCountY Then Return
                screen_x = CInt(InfoPoint.X / TargetStructure.CellSizeX - 0.5)
                screen_y = CInt(InfoPoint.Y / TargetStructure.CellSizeZ - 0.5)

                'info string settings which ends out in an infobox to display all the informations
                coor_str = "X: " & InfoPoint.X.ToString("g3") & " nm"
                coor_str = coor_str & vbCrLf & "Y: " & (ResultSelectedThirdIndex * TargetStructure.CellSizeY).ToString("g3") & " nm"
                coor_str = coor_str & vbCrLf & "Z: " & InfoPoint.Y.ToString("g3") & " nm"


                DataValue = ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(screen_x, ResultSelectedThirdIndex, screen_y))
            Case 2
                If ResultSelectedThirdIndex >= TargetStructure.CellCountZ Then Return
                screen_x = CInt(InfoPoint.X / TargetStructure.CellSizeX - 0.5)
                screen_y = CInt(InfoPoint.Y / TargetStructure.CellSizeY - 0.5)

                'info string settings which ends out in an infobox to display all the informations
                coor_str = "X: " & InfoPoint.X.ToString("g3") & " nm"
                coor_str = coor_str & vbCrLf & "Y: " & InfoPoint.Y.ToString("g3") & " nm"
                coor_str = coor_str & vbCrLf & "Z: " & (ResultSelectedThirdIndex * TargetStructure.CellSizeZ).ToString("g3") & " nm"

                DataValue = ResultArray(FieldIndex, EnergyIndex, XYZ_to_Index(screen_x, screen_y, ResultSelectedThirdIndex))
        End Select

        ' Values are per cm³ per implanted ion/cm².
        coor_str = coor_str & vbCrLf & "Value (1/cm³)/(ions/cm²):" & vbCrLf & DataValue.ToString("g4")

        ' strTarget is only set on success. An out-of-range slice or an error leaves it unchanged.
        strTarget = coor_str
no_info:

    End Sub

    Public Sub UpdateResultView()
        ' Shows the bitmap after drawing, including any line profiles drawn on it.
        frmAnalyzeResults.picBoxResults.Image = ResultImage.BMP
    End Sub

End Module
