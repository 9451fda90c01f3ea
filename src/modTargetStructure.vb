''' <summary>
''' Keeps the shared state of a rectangular target grid and the routines that load, save, edit and
''' draw it. The state is the cell counts and sizes, the periodic-boundary flags, and
''' TargetComposition, a 3D array holding a material row index for each cell. LoadStructureFile
''' parses a key=value file into TargetStructure, clamps the dimensions, resizes and clears the
''' array, refreshes the form fields and then fills the cells from the composition file;
''' WriteStructureFile and WriteCompositionFile produce the same two formats. Plane editing works on
''' one 2D slice chosen by SelectedPlane and SelectedThirdIndex, mapping grid columns and rows onto
''' the two remaining array axes. The 3D views first place a camera on a sphere around the volume
''' centre, then project cell corners and paint the faces from the far side to the near side.
''' </summary>
Module modTargetStructure

    ''' <summary>
    ''' Layout stored in the structure file; XSize, YSize and ZSize are not written to the file and
    ''' are recomputed by CorrectCellDimensions as count times cell size.
    ''' </summary>
    Public Structure TargetStructureSettings

        Public CellCountX As Integer    'Number cells in x-Direction
        Public CellCountY As Integer    'Number cells in y-Direction
        Public CellCountZ As Integer    'Number cells in z-Direction
        Public CellSizeX As Double      'Size in in x-Direction, in nm
        Public CellSizeY As Double      'Size in in y-Direction, in nm
        Public CellSizeZ As Double      'Size in in z-Direction, in nm
        Public XSize As Double          'Size of the simulation volume in x-Direction, in nm
        Public YSize As Double          'Size of the simulation volume in y-Direction, in nm
        Public ZSize As Double          'Size of the simulation volume in z-Direction, in nm

        ''' <summary>
        ''' Stored as integers: WriteStructureFile writes their absolute value, so -1 is saved as 1,
        ''' and DisplayCellDimensionsInTable turns any nonzero value into a checked box.
        ''' </summary>
        Public PBC_X As Integer         'Shall periodic boundaries be used in x-Direction
        Public PBC_Y As Integer         'Shall periodic boundaries be used in y-Direction
        Public PBC_Z As Integer         'Shall periodic boundaries be used in z-Direction

        Public CompositionFileName As String        'Name of the composition file
        Public CompositionFileType As Integer       'Type of the composition file
        Public UseDensityMultiplicator As Integer   'Shall a density multiplicator-file be used
        Public DensityMultiplicatorFileName As String   'Name of the Density Multiplicator File
        Public TargetStructureFileDirectory As String   'Directory of the Target Structure File

        ''' <summary>
        ''' Read through Val, so any nonzero number loads as True; it is saved as its negation,
        ''' which writes 1 for True and 0 for False.
        ''' </summary>
        Public SpecialGeometry As Boolean
    End Structure

    ''' <summary>
    ''' Created on first use by DefineIonBeamObject and redrawn by DrawTargetGridStructure when the
    ''' ion beam box is checked.
    ''' </summary>
    Public IonBeamObject As TargetObjectArrow

    Public TargetStructure As TargetStructureSettings   'The current structure information that defines the layout of the target

    Public StructureHasBeenCreated As Boolean = False   'Is it defined at all

    ''' <summary>
    ''' Indexed (x, y, z), with each entry a row index into the material grid and into
    ''' MaterialsInTarget. It starts as a single cell so that index (0,0,0) is valid before any
    ''' structure is loaded.
    ''' </summary>
    Public TargetComposition(,,) As Integer = New Integer(0, 0, 0) {}
    ''' <summary>
    ''' Slice clipboard indexed (grid column, grid row); CopyPlaneToTemp fills it and
    ''' CopyTempToPlane writes it into whatever slice is current at that time.
    ''' </summary>
    Public TempTargetPlane(,) As Integer = New Integer(0, 0) {}

    Public Block3DBlackEdges As Boolean = True  'Shall black edges be drawn? 

    ''' <summary>
    ''' DisplayPlane maps 0 to the y-z slice at fixed x, 1 to the x-z slice at fixed y, and 2 to the
    ''' x-y slice at fixed z.
    ''' </summary>
    Public SelectedPlane As Integer         'Shows which of the coordinate planes is selected in the TargetStructure-form, values 0,1,2
    ''' <summary>
    ''' Index along the fixed axis; if it is not below that axis's cell count, DisplayPlane clears
    ''' the grid and leaves it empty.
    ''' </summary>
    Public SelectedThirdIndex As Integer    'Shows which plane-value is displayed in the TargetStructure-form

    ''' <summary>
    ''' Canvas that DisplayTargetGridStructure positions the camera for and draws into before
    ''' showing its bitmap.
    ''' </summary>
    Public TargetGridLayout As My3DCanvasDrawing
    ''' <summary>
    ''' Shared by DrawXPlane, DrawYPlane and DrawZPlane for the face outlines, so one pen serves
    ''' every face drawn.
    ''' </summary>
    Private BlackPen = New Pen(Color.Black)     'The black pen that is often needed, e.g. when drawing the edges of a 3D-cell
    ''' <summary>
    ''' Stores the plane and bounds the slice track bar to 0 through count-1 of the axis held fixed
    ''' by that plane; any other Plane value leaves the range unchanged.
    ''' </summary>
    Sub SelectPlane(ByVal Plane As Integer)
        SelectedPlane = Plane               'Set the SelectedPlane variable
        With frmObjectBasedTarget
            Select Case Plane
                Case 0
                    .trackPlaneSelect.Minimum = 0
                    .trackPlaneSelect.Maximum = TargetStructure.CellCountX - 1
                Case 1
                    .trackPlaneSelect.Minimum = 0
                    .trackPlaneSelect.Maximum = TargetStructure.CellCountY - 1
                Case 2
                    .trackPlaneSelect.Minimum = 0
                    .trackPlaneSelect.Maximum = TargetStructure.CellCountZ - 1
            End Select

            ' After a switch from a long axis to a shorter one, for example from 20 x-cells to 5
            ' y-cells with the bar at 12, the bar goes back to 0 rather than to the new maximum of
            ' 4.
            If .trackPlaneSelect.Value > .trackPlaneSelect.Maximum Then .trackPlaneSelect.Value = 0
        End With
    End Sub

    ''' <summary>
    ''' Must run before RedimTargetComposition, because a count below 1 would give a negative upper
    ''' bound. Counts below 1 become 1, and cell sizes at or below 0.0001 nm become 1 nm. For
    ''' example, a count of 0 with a size of 2.5 gives XSize 2.5, and a size of 0 with 4 cells gives
    ''' XSize 4.
    ''' </summary>
    Sub CorrectCellDimensions()
        If TargetStructure.CellCountX < 1 Then TargetStructure.CellCountX = 1
        If TargetStructure.CellCountY < 1 Then TargetStructure.CellCountY = 1
        If TargetStructure.CellCountZ < 1 Then TargetStructure.CellCountZ = 1

        If TargetStructure.CellSizeX <= 0.0001 Then TargetStructure.CellSizeX = 1
        If TargetStructure.CellSizeY <= 0.0001 Then TargetStructure.CellSizeY = 1
        If TargetStructure.CellSizeZ <= 0.0001 Then TargetStructure.CellSizeZ = 1

        ' Totals are recomputed on every call, so they always follow the clamped counts and sizes.
        TargetStructure.XSize = TargetStructure.CellCountX * TargetStructure.CellSizeX
        TargetStructure.YSize = TargetStructure.CellCountY * TargetStructure.CellSizeY
        TargetStructure.ZSize = TargetStructure.CellCountZ * TargetStructure.CellSizeZ
    End Sub

    Sub RedimTargetComposition()
        ' ReDim without Preserve discards the old content and sets every cell to 0, the first
        ' material row. Counts of 10, 5 and 3 give indices 0..9, 0..4 and 0..2.
        ReDim TargetComposition(TargetStructure.CellCountX - 1, TargetStructure.CellCountY - 1, TargetStructure.CellCountZ - 1)
    End Sub


    ''' <summary>
    ''' Rebuilds the structure grid for the current slice and colours each cell with the column-0
    ''' back colour of the material row whose index the cell holds. Loops stop at index
    ''' AllAwayIndex, so at most 201 columns and rows are coloured. CellLimit stops the colouring
    ''' after the first full row that takes the running count past it, and any rows still uncoloured
    ''' at that point keep their default style.
    ''' </summary>
    Sub DisplayPlane(Optional ByVal CellLimit As Integer = 10000)
        Dim i, j, k As Integer
        Dim CellsDisplayed As Integer
        Dim AllAwayIndex As Integer = 200

        ' With Resume Next, a failing step, such as a cell index that has no matching material
        ' row, is skipped and the loops go on.
        On Error Resume Next

        ' Without material rows there are no colours to look up, so the method returns before
        ' clearing, and the grid keeps its previous content.
        If frmObjectBasedTarget.dgridMaterials.RowCount < 1 Then Exit Sub

        CellsDisplayed = 0

        With frmObjectBasedTarget.dGridStructure
            .Rows.Clear()
            .Columns.Clear()

            Select Case SelectedPlane
                Case 0
                    With frmObjectBasedTarget
                        .lblAbszisse.Text = "y -->"
                        .lblOrdinate.Text = "z"
                    End With
                    ' If the index is out of range, the grid stays cleared and only the axis
                    ' labels change.
                    If SelectedThirdIndex < TargetStructure.CellCountX Then

                        For i = 0 To Math.Min(AllAwayIndex, TargetStructure.CellCountY - 1)
                            .Columns.Add(i, "")
                        Next

                        ' Rows.Add with a count adds that many rows in one call.
                        .Rows.Add(TargetStructure.CellCountZ)

                        For j = 0 To Math.Min(AllAwayIndex, TargetStructure.CellCountZ - 1)
                            ' Shares the grid height minus 3 pixels among the rows, less half a
                            ' pixel each; with a height of 303 and 7 z-cells this gives 42.36,
                            ' which is stored as the integer 42.
                            .Rows(j).Height = (.Height - 3) / TargetStructure.CellCountZ - 0.5
                            For i = 0 To Math.Min(AllAwayIndex, TargetStructure.CellCountY - 1)
                                ' Column i is the y index and row j is the z index, and x is fixed
                                ' at SelectedThirdIndex.
                                .Rows(j).Cells(i).Style.BackColor = frmObjectBasedTarget.dgridMaterials.Rows(TargetComposition(SelectedThirdIndex, i, j)).Cells(0).Style.BackColor
                                CellsDisplayed = CellsDisplayed + 1
                            Next
                            ' The limit is checked only after a whole row. With the default 10000
                            ' and 150 columns, colouring stops after 67 rows, that is 10050 cells.
                            If CellsDisplayed > CellLimit Then Exit Sub
                        Next

                    End If

                Case 1
                    With frmObjectBasedTarget
                        .lblAbszisse.Text = "x -->"
                        .lblOrdinate.Text = "z"
                    End With
                    If SelectedThirdIndex < TargetStructure.CellCountY Then

                        For i = 0 To Math.Min(AllAwayIndex, TargetStructure.CellCountX - 1)
                            .Columns.Add(i, "")
                        Next

                        .Rows.Add(TargetStructure.CellCountZ)

                        For j = 0 To Math.Min(AllAwayIndex, TargetStructure.CellCountZ - 1)
                            .Rows(j).Height = (.Height - 3) / TargetStructure.CellCountZ - 0.5
                            For i = 0 To Math.Min(AllAwayIndex, TargetStructure.CellCountX - 1)
                                ' Column i is the x index and row j is the z index, and y is fixed
                                ' at SelectedThirdIndex.
                                .Rows(j).Cells(i).Style.BackColor = frmObjectBasedTarget.dgridMaterials.Rows(TargetComposition(i, SelectedThirdIndex, j)).Cells(0).Style.BackColor
                                CellsDisplayed = CellsDisplayed + 1
                            Next

                            If CellsDisplayed > CellLimit Then Exit Sub
                        Next

                    End If

                Case 2
                    With frmObjectBasedTarget
                        .lblAbszisse.Text = "x -->"
                        .lblOrdinate.Text = "y"
                    End With
                    If SelectedThirdIndex < TargetStructure.CellCountZ Then

                        For i = 0 To Math.Min(AllAwayIndex, TargetStructure.CellCountX - 1)
                            .Columns.Add(i, "")
                        Next

                        .Rows.Add(TargetStructure.CellCountY)

                        For j = 0 To Math.Min(AllAwayIndex, TargetStructure.CellCountY - 1)
                            ' In the x-y slice the rows are y cells, so the row height is shared
                            ' among CellCountY rows.
                            .Rows(j).Height = (.Height - 3) / TargetStructure.CellCountY - 0.5
                            For i = 0 To Math.Min(AllAwayIndex, TargetStructure.CellCountX - 1)
                                ' Column i is the x index and row j is the y index, and z is fixed
                                ' at SelectedThirdIndex.
                                .Rows(j).Cells(i).Style.BackColor = frmObjectBasedTarget.dgridMaterials.Rows(TargetComposition(i, j, SelectedThirdIndex)).Cells(0).Style.BackColor
                                CellsDisplayed = CellsDisplayed + 1
                            Next

                            If CellsDisplayed > CellLimit Then Exit Sub

                        Next

                    End If

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Writes the material picked in the material grid into the single selected structure cell and
    ''' recolours only that cell, with no full redraw. It relies on the grid still showing the slice
    ''' given by SelectedPlane and SelectedThirdIndex, because the column and row are mapped onto
    ''' the array axes in the same way as in DisplayPlane.
    ''' </summary>
    Sub SetSingleCellMaterial()
        Dim x, y, NewValue As Integer

        ' Exactly one material cell must be selected; its row index is the material index that is
        ' stored.
        If frmObjectBasedTarget.dgridMaterials.SelectedCells.Count <> 1 Then Exit Sub
        NewValue = frmObjectBasedTarget.dgridMaterials.SelectedCells(0).RowIndex() 'The ListIndex of the selected Item
        With frmObjectBasedTarget.dGridStructure
            If .SelectedCells.Count <> 1 Then Exit Sub
            x = .SelectedCells(0).ColumnIndex
            y = .SelectedCells(0).RowIndex

            Select Case SelectedPlane
                Case 0
                    TargetComposition(SelectedThirdIndex, x, y) = NewValue
                Case 1
                    TargetComposition(x, SelectedThirdIndex, y) = NewValue
                Case 2
                    TargetComposition(x, y, SelectedThirdIndex) = NewValue
            End Select
            .Rows(y).Cells(x).Style.BackColor = frmObjectBasedTarget.dgridMaterials.Rows(NewValue).Cells(0).Style.BackColor

        End With
    End Sub

    ''' <summary>
    ''' Same mapping as SetSingleCellMaterial, but it assigns the one chosen material to every
    ''' selected structure cell, however many there are.
    ''' </summary>
    Sub SetMultiCellMaterial()
        Dim x, y, NewValue, i As Integer

        If frmObjectBasedTarget.dgridMaterials.SelectedCells.Count <> 1 Then Exit Sub
        NewValue = frmObjectBasedTarget.dgridMaterials.SelectedCells(0).RowIndex() 'The ListIndex of the selected Item
        With frmObjectBasedTarget.dGridStructure
            ' With nothing selected in the structure grid, nothing is written.
            If .SelectedCells.Count < 1 Then Exit Sub
            For i = 0 To .SelectedCells.Count - 1
                x = .SelectedCells(i).ColumnIndex
                y = .SelectedCells(i).RowIndex

                Select Case SelectedPlane
                    Case 0
                        TargetComposition(SelectedThirdIndex, x, y) = NewValue
                    Case 1
                        TargetComposition(x, SelectedThirdIndex, y) = NewValue
                    Case 2
                        TargetComposition(x, y, SelectedThirdIndex) = NewValue
                End Select

                .Rows(y).Cells(x).Style.BackColor = frmObjectBasedTarget.dgridMaterials.Rows(NewValue).Cells(0).Style.BackColor
            Next
        End With
    End Sub

    ''' <summary>
    ''' When exactly one structure cell is selected, its selection colour is set to its own back
    ''' colour, so the cell shows its material colour instead of the highlight.
    ''' </summary>
    Sub HideStructureSelection()
        With frmObjectBasedTarget.dGridStructure
            If .SelectedCells.Count <> 1 Then Exit Sub
            .SelectedCells(0).Style.SelectionBackColor = .SelectedCells(0).Style.BackColor
        End With
    End Sub

    ''' <summary>
    ''' Restores black as the selection colour on every cell, undoing HideStructureSelection and any
    ''' earlier calls to it.
    ''' </summary>
    Sub ResetSelectionColor()
        Dim i, j As Integer
        With frmObjectBasedTarget.dGridStructure
            If .RowCount < 1 Then Exit Sub

            For i = 0 To .ColumnCount - 1
                For j = 0 To .RowCount - 1
                    .Rows(j).Cells(i).Style.SelectionBackColor = Color.Black
                Next
            Next
        End With

    End Sub

    ''' <summary>
    ''' Does not reset TargetStructure first, so keys missing from the file keep their earlier
    ''' values. The file's folder is recorded before parsing so that CheckAndCorrectDirectory can
    ''' later resolve the composition file name against it. Keys other than the fixed ones are
    ''' passed to the special geometry only after a [SpecGeomSettings] line, and before that line
    ''' they are ignored. There is no error handler, so a file that cannot be opened raises to the
    ''' caller. Returns 0 once the load completes.
    ''' </summary>
    Public Function LoadStructureFile(ByVal strFileName As String)
        Dim myStreamReader As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(strFileName)
        Dim MyLine, MyParameter, MyValue, MyType As String
        Dim SpecGeomReading As Boolean = False
        TargetStructure.TargetStructureFileDirectory = My.Computer.FileSystem.GetParentPath(strFileName)

        Do While Not (myStreamReader.EndOfStream)
            MyLine = myStreamReader.ReadLine()
            ' Lines of three characters or fewer are skipped, so even "a=1" is ignored.
            If Len(MyLine) > 3 Then
                ' The header must match exactly, and once it has been seen it stays in effect for
                ' the rest of the file.
                If MyLine = "[SpecGeomSettings]" Then SpecGeomReading = True
                If Mid(MyLine, 1, 1) <> "#" Then
                    ' An "=" in the first position does not count, so a line such as "=5" is
                    ' skipped.
                    If InStr(MyLine, "=") > 1 Then
                        ' The split is at the first "=", and the value is everything after it;
                        ' "CompositionFileName=a=b.txt" gives the value "a=b.txt". Keys are not
                        ' trimmed, so "cell_count_x =4" matches nothing.
                        MyParameter = Mid(MyLine, 1, InStr(MyLine, "=") - 1)
                        MyValue = Mid(MyLine, Len(MyParameter) + 2)
                        MyType = MyParameter

                        If MyType = "cell_count_x" Then
                            ' Val reads the leading number with a dot decimal and stops at the
                            ' first character it cannot use, so "12abc" gives 12; integer fields
                            ' get the result rounded.
                            TargetStructure.CellCountX = Val(MyValue)
                        ElseIf MyType = "cell_count_y" Then
                            TargetStructure.CellCountY = Val(MyValue)
                        ElseIf MyType = "cell_count_z" Then
                            TargetStructure.CellCountZ = Val(MyValue)

                        ElseIf MyType = "cell_size_x" Then
                            TargetStructure.CellSizeX = Val(MyValue)
                        ElseIf MyType = "cell_size_y" Then
                            TargetStructure.CellSizeY = Val(MyValue)
                        ElseIf MyType = "cell_size_z" Then
                            TargetStructure.CellSizeZ = Val(MyValue)

                        ElseIf MyType = "periodic_boundary_x" Then
                            TargetStructure.PBC_X = Val(MyValue)
                        ElseIf MyType = "periodic_boundary_y" Then
                            TargetStructure.PBC_Y = Val(MyValue)
                        ElseIf MyType = "periodic_boundary_z" Then
                            TargetStructure.PBC_Z = Val(MyValue)

                        ElseIf MyType = "CompositionFileName" Then
                            TargetStructure.CompositionFileName = MyValue
                        ElseIf MyType = "CompositionFileType" Then
                            TargetStructure.CompositionFileType = Val(MyValue)
                        ElseIf MyType = "UseDensityMultiplicator" Then
                            TargetStructure.UseDensityMultiplicator = Val(MyValue)
                        ElseIf MyType = "DensityMultiplicatorFileName" Then
                            TargetStructure.DensityMultiplicatorFileName = MyValue
                        ElseIf MyType = "special_geometry" Then
                            ' Any nonzero number becomes True when converted to Boolean.
                            TargetStructure.SpecialGeometry = Val(MyValue)

                        ElseIf SpecGeomReading Then
                            ' overgive the settings parameters to the load routines of the 
                            ' special geometry classes
                            TheSpecialGeometry.Read_Structure_Parameter(MyParameter, MyValue)

                        End If
                    End If
                End If
            End If
        Loop

        myStreamReader.Close()

        ' These warnings only inform the user; loading continues with the values as read.
        If TargetStructure.CompositionFileType <> 0 Then MsgBox("CompositionFileTypes other than 0 are not supported at the moment.", MsgBoxStyle.Critical)
        If TargetStructure.UseDensityMultiplicator <> 0 Then MsgBox("Density multiplicators are not supported at the moment.", MsgBoxStyle.Critical)

        ' Activate special geometry
        If TargetStructure.SpecialGeometry Then
            ' The extension name comes from the project config file only when special geometry is
            ' enabled; otherwise an empty name is passed.
            ActivateSpecialGeometry(GetConfigSetting("GUI_SpecGeomExtension", Project.ConfigFile))
        Else
            ActivateSpecialGeometry("")
        End If

        ' Order matters here: the dimensions are clamped before the ReDim so that the bounds are
        ' valid, and the ReDim clears the cells before the composition file fills them.
        CorrectCellDimensions()
        RedimTargetComposition()
        DisplayCellDimensionsInTable()
        UpdateFrmTxtFields()

        StructureHasBeenCreated = True
        CheckAndCorrectDirectory(TargetStructure.CompositionFileName, TargetStructure.TargetStructureFileDirectory)

        If Project.CombinedProjectFileInUse Then DefineAndSetTemporaryFileNames()
        ' When the composition file does not exist, every cell stays 0 from the ReDim and no
        ' message is shown.
        If My.Computer.FileSystem.FileExists(TargetStructure.CompositionFileName) Then
            LoadCompositionFile(TargetStructure.CompositionFileName)
        End If
        ' The plane grid is rebuilt only for plain grid targets.
        If TargetStructure.SpecialGeometry = False Then
            DisplayPlane()
        End If
        Return 0

    End Function

    ''' <summary>
    ''' Builds the whole text in memory and writes it in one call, replacing any existing file. The
    ''' keys match those that LoadStructureFile parses, so a saved file loads back. The derived
    ''' total sizes are not written. There is no error handler, so a failed write raises to the
    ''' caller. Returns 0 on success.
    ''' </summary>
    Public Function WriteStructureFile(ByVal strFileName As String)

        Dim myStringBuilder As New System.Text.StringBuilder(2048)

        ' Export the special geometry settings
        AdaptStructureSettings()

        ' Header lines begin with "#", so the loader skips them.
        myStringBuilder.Append("##############################################################")
        myStringBuilder.AppendLine()
        myStringBuilder.Append("# This file was auto-generated by the iradina user interface #")
        myStringBuilder.AppendLine()
        myStringBuilder.Append("##############################################################")
        myStringBuilder.AppendLine()
        ' The loader has no case for this key, and it comes before any [SpecGeomSettings] line, so
        ' reading the file back ignores it.
        myStringBuilder.Append("GUI_version=" & GUI_Version)
        myStringBuilder.AppendLine()
        myStringBuilder.Append("cell_count_x=" & TargetStructure.CellCountX)
        myStringBuilder.AppendLine()
        myStringBuilder.Append("cell_count_y=" & TargetStructure.CellCountY)
        myStringBuilder.AppendLine()
        myStringBuilder.Append("cell_count_z=" & TargetStructure.CellCountZ)
        myStringBuilder.AppendLine()
        ' Invariant culture writes a dot decimal, which matches how Val reads it back, whatever
        ' the system locale.
        myStringBuilder.Append("cell_size_x=" & TargetStructure.CellSizeX.ToString(Globalization.CultureInfo.InvariantCulture))
        myStringBuilder.AppendLine()
        myStringBuilder.Append("cell_size_y=" & TargetStructure.CellSizeY.ToString(Globalization.CultureInfo.InvariantCulture))
        myStringBuilder.AppendLine()
        myStringBuilder.Append("cell_size_z=" & TargetStructure.CellSizeZ.ToString(Globalization.CultureInfo.InvariantCulture))
        myStringBuilder.AppendLine()
        ' Math.Abs writes a flag stored as -1 as 1.
        myStringBuilder.Append("periodic_boundary_x=" & Math.Abs(TargetStructure.PBC_X))
        myStringBuilder.AppendLine()
        myStringBuilder.Append("periodic_boundary_y=" & Math.Abs(TargetStructure.PBC_Y))
        myStringBuilder.AppendLine()
        myStringBuilder.Append("periodic_boundary_z=" & Math.Abs(TargetStructure.PBC_Z))
        myStringBuilder.AppendLine()
        myStringBuilder.Append("CompositionFileName=" & TargetStructure.CompositionFileName)
        myStringBuilder.AppendLine()
        myStringBuilder.Append("CompositionFileType=" & TargetStructure.CompositionFileType)
        myStringBuilder.AppendLine()
        myStringBuilder.Append("UseDensityMultiplicator=" & TargetStructure.UseDensityMultiplicator)
        myStringBuilder.AppendLine()
        myStringBuilder.Append("DensityMultiplicatorFileName=" & TargetStructure.DensityMultiplicatorFileName)
        myStringBuilder.AppendLine()
        ' Negating the Boolean writes 1 for True and 0 for False, which Val and the Boolean
        ' conversion read back as the same value.
        myStringBuilder.Append("special_geometry=" & (-TargetStructure.SpecialGeometry))
        myStringBuilder.AppendLine()
        ' The special-geometry text comes last. Its keys load back only if it contains a
        ' [SpecGeomSettings] line, because the loader forwards unknown keys only after that line.
        myStringBuilder.Append(vbCrLf & "# Options for special structures: " & vbCrLf & _
                               TheSpecialGeometry.StructureFileExtender())

        System.IO.File.WriteAllText(strFileName, myStringBuilder.ToString)

        Return 0
    End Function

    ''' <summary>
    ''' For example, 10 x 10 x 10 cells of 2 x 2 x 2 nm show 1000 cells, a cell volume of 8 nm^3 and
    ''' a total volume of 8000 nm^3.
    ''' </summary>
    Sub UpdateFrmTxtFields()
        With frmTargetStructure
            .txtNoCells.Text = TargetStructure.CellCountX * TargetStructure.CellCountY * TargetStructure.CellCountZ
            .txtCellVolume.Text = TargetStructure.CellSizeX * TargetStructure.CellSizeY * TargetStructure.CellSizeZ
            .txtTotalVolume.Text = TargetStructure.CellCountX * TargetStructure.CellCountY * TargetStructure.CellCountZ * TargetStructure.CellSizeX * TargetStructure.CellSizeY * TargetStructure.CellSizeZ
        End With
    End Sub

    ''' <summary>
    ''' Rows 0, 1 and 2 are x, y and z; column 1 holds the count, column 2 the cell size and column
    ''' 3 the periodic flag as a checkbox value. The grid must already have at least three rows.
    ''' </summary>
    Sub DisplayCellDimensionsInTable()
        With frmTargetStructure.dgridCells
            .Rows(0).Cells(1).Value = TargetStructure.CellCountX
            .Rows(1).Cells(1).Value = TargetStructure.CellCountY
            .Rows(2).Cells(1).Value = TargetStructure.CellCountZ

            .Rows(0).Cells(2).Value = TargetStructure.CellSizeX
            .Rows(1).Cells(2).Value = TargetStructure.CellSizeY
            .Rows(2).Cells(2).Value = TargetStructure.CellSizeZ

            .Rows(0).Cells(3).Value = CBool(TargetStructure.PBC_X)
            .Rows(1).Cells(3).Value = CBool(TargetStructure.PBC_Y)
            .Rows(2).Cells(3).Value = CBool(TargetStructure.PBC_Z)
        End With
    End Sub

    ''' <summary>
    ''' Each line holds "x y z material". Cells not listed keep their current value, so this must
    ''' run right after RedimTargetComposition to start from all zeros. Returns 0, or -1 when the
    ''' file cannot be read or a line splits into fewer than four fields.
    ''' </summary>
    Public Function LoadCompositionFile(ByVal compFileName As String)
        ' The first failing line, for example an index error, ends the whole load; cells written
        ' before it keep their new values.
        On Error GoTo read_err
        ' Open the original txt-displayed file
        Dim intTempComp, x, y, z As Integer
        Dim myStreamReaderCoord As System.IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(compFileName)
        Dim MyLine As String
        Dim MyDataLineAsStrings(3) As String
        Do While Not myStreamReaderCoord.EndOfStream
            MyLine = myStreamReaderCoord.ReadLine()

            ' Splitting is on a single separator character. If a line has both spaces and tabs,
            ' the tab split wins because it runs second.
            If InStr(MyLine, " ") <> 0 Then MyDataLineAsStrings = MyLine.Split(" ")
            If InStr(MyLine, vbTab) <> 0 Then MyDataLineAsStrings = MyLine.Split(vbTab)

            ' For example, the line "3<tab>4<tab>0<tab>2" sets cell (3,4,0) to material 2.
            x = Val(MyDataLineAsStrings(0))
            y = Val(MyDataLineAsStrings(1))
            z = Val(MyDataLineAsStrings(2))
            intTempComp = Val(MyDataLineAsStrings(3))

            ' Coordinates outside the grid, and material indices that are negative or not below
            ' MatInTargetCounter, are skipped quietly; with 10 x-cells, a line with x = 10 changes
            ' nothing.
            If x >= 0 And x < TargetStructure.CellCountX Then
                If y >= 0 And y < TargetStructure.CellCountY Then
                    If z >= 0 And z < TargetStructure.CellCountZ Then
                        If intTempComp >= 0 And intTempComp < MatInTargetCounter Then
                            TargetComposition(x, y, z) = intTempComp
                        End If
                    End If
                End If
            End If

        Loop

        myStreamReaderCoord.Close()


        Return 0

read_err:
        ' Resume Next keeps a Close on a reader that never opened from raising a second error
        ' inside the handler.
        On Error Resume Next
        myStreamReaderCoord.Close()
        MsgBox("Error! Cannot read the composition file: " & compFileName, MsgBoxStyle.Critical)
        Return -1
    End Function

    ''' <summary>
    ''' Writes every cell on its own line as x, y, z and the material, separated by tabs, in the
    ''' format LoadCompositionFile reads. The loops run with x outermost and z innermost, so a 2x1x2
    ''' grid gives (0,0,0), (0,0,1), (1,0,0), (1,0,1). FileMode.Create empties any existing file,
    ''' and FileShare.Read lets other readers open it during the write.
    ''' </summary>
    Public Function WriteCompositionFile(ByVal strFilename As String)
        On Error GoTo write_err

        Dim fsWrite As New System.IO.FileStream(strFilename, _
                      System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.Read)
        Dim swWriter As New System.IO.StreamWriter(fsWrite)

        ' The file has already been created and emptied at this point, so it stays empty when -1
        ' is returned.
        If TargetStructure.CellCountX < 1 Then
            swWriter.Close()
            fsWrite.Close()
            Return -1
        End If

        Dim x, y, z As Integer

        For x = 0 To TargetStructure.CellCountX - 1
            For y = 0 To TargetStructure.CellCountY - 1
                For z = 0 To TargetStructure.CellCountZ - 1
                    swWriter.WriteLine(x & vbTab & y & vbTab & z & vbTab & TargetComposition(x, y, z))
                Next
            Next
        Next

        swWriter.Close()
        fsWrite.Close()
        Return 0


write_err:
        ' Resume Next lets the handler close the writer and stream even when one of them was never
        ' created.
        On Error Resume Next
        swWriter.Close()
        fsWrite.Close()
        MsgBox("Error! Cannot write to file: " & strFilename, MsgBoxStyle.Critical)
        Return -1

    End Function

    ''' <summary>
    ''' Copies the slice currently shown into TempTargetPlane, sized to the grid's column and row
    ''' counts rather than to the axis lengths, using the same axis mapping as DisplayPlane. An
    ''' empty grid leaves the previous copy untouched.
    ''' </summary>
    Sub CopyPlaneToTemp()
        Dim i, j As Integer
        With frmObjectBasedTarget.dGridStructure
            If .ColumnCount < 1 Then Exit Sub
            If .RowCount < 1 Then Exit Sub
            ReDim TempTargetPlane(.ColumnCount - 1, .RowCount - 1)

            For i = 0 To .ColumnCount - 1
                For j = 0 To .RowCount - 1
                    Select Case SelectedPlane
                        Case 0
                            TempTargetPlane(i, j) = TargetComposition(SelectedThirdIndex, i, j)
                        Case 1
                            TempTargetPlane(i, j) = TargetComposition(i, SelectedThirdIndex, j)
                        Case 2
                            TempTargetPlane(i, j) = TargetComposition(i, j, SelectedThirdIndex)
                    End Select
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Writes the copied slice into the current slice and then redraws it. The area is clipped to
    ''' the smaller of the grid and the copy, so pasting a 10x4 copy into a 6x8 grid writes 6x4
    ''' cells. Resume Next skips any write that falls outside TargetComposition.
    ''' </summary>
    Sub CopyTempToPlane()
        Dim i, j As Integer
        Dim imax, jmax As Integer
        On Error Resume Next

        With frmObjectBasedTarget.dGridStructure
            imax = .ColumnCount - 1
            jmax = .RowCount - 1

            If imax < 0 Then Exit Sub
            If jmax < 0 Then Exit Sub
            ' Dimension 1 of TempTargetPlane is the grid column and dimension 2 is the grid row.
            If imax > UBound(TempTargetPlane, 1) Then imax = UBound(TempTargetPlane, 1)
            If jmax > UBound(TempTargetPlane, 2) Then jmax = UBound(TempTargetPlane, 2)

            For i = 0 To imax
                For j = 0 To jmax
                    Select Case SelectedPlane
                        Case 0
                            TargetComposition(SelectedThirdIndex, i, j) = TempTargetPlane(i, j)
                        Case 1
                            TargetComposition(i, SelectedThirdIndex, j) = TempTargetPlane(i, j)
                        Case 2
                            TargetComposition(i, j, SelectedThirdIndex) = TempTargetPlane(i, j)
                    End Select
                Next
            Next

        End With
        DisplayPlane()
    End Sub


    ''' <summary>
    ''' Turns slider-style inputs into a camera on a sphere around the volume centre. HeightAngle
    ''' 100 maps to pi, AziAngle 100 maps to 2 pi, and Distance is squared and divided by 1000. The
    ''' sphere radius is K times (Distance + 1), where K is the mean edge length. With the inputs
    ''' 35, 17 and 45 and a 100 nm cube, this gives 0.35 pi, 0.34 pi, 2.025 and a radius of 302.5
    ''' nm.
    ''' </summary>
    Sub CalculateCameraPositionAndDirection(ByVal HeightAngle As Double, ByVal AziAngle As Double, ByVal Distance As Double, ByVal Scaling As Double, ByRef Canv As My3DCanvasDrawing)
        Dim K2, K As Double
        Dim MX, MYsize, MZ As Double

        MX = TargetStructure.CellSizeX * TargetStructure.CellCountX
        MYsize = TargetStructure.CellSizeY * TargetStructure.CellCountY
        MZ = TargetStructure.CellSizeZ * TargetStructure.CellCountZ

        K2 = (MYsize + MZ) / 2
        K = (MYsize + MZ + MX) / 3
        HeightAngle = Math.PI * HeightAngle / 100
        AziAngle = Math.PI * 2 * AziAngle / 100
        Distance = Distance * Distance / 1000

        Canv.Camera.PlaneDist = K * (Distance + 1)
        Canv.Camera.Position(1) = Canv.Camera.PlaneDist * Math.Sin(HeightAngle) * Math.Cos(AziAngle)
        Canv.Camera.Position(2) = Canv.Camera.PlaneDist * Math.Sin(HeightAngle) * Math.Sin(AziAngle)
        ' The x axis serves as the polar axis: a HeightAngle of 0 puts the camera on the negative
        ' x side of the centre, looking along +x.
        Canv.Camera.Position(0) = -Canv.Camera.PlaneDist * Math.Cos(HeightAngle)

        ' The direction is taken before the position is shifted, so it points from the camera
        ' toward the volume centre.
        Canv.Camera.Direc(0) = -Canv.Camera.Position(0)
        Canv.Camera.Direc(1) = -Canv.Camera.Position(1)
        Canv.Camera.Direc(2) = -Canv.Camera.Position(2)
        VectorNormalize(Canv.Camera.Direc)

        ' Shifts the sphere from the origin to the centre of the volume.
        Canv.Camera.Position(0) += MX / 2
        Canv.Camera.Position(1) += MYsize / 2
        Canv.Camera.Position(2) += MZ / 2

        ' For example, Scaling 0 with K = 100 gives 0.5, and Scaling 15 doubles that to 1.0;
        ' larger volumes shrink with the square root of their mean edge length.
        Canv.Camera.ScaleCamPlane = (1 + Scaling / 15) / Math.Sqrt(K) * 5
        ' These labels receive the normalised view direction components.
        frmObjectBasedTarget.lblCamPosX.Text = Canv.Camera.Direc(0)
        frmObjectBasedTarget.lblCamPosY.Text = Canv.Camera.Direc(1)
        frmObjectBasedTarget.lblCamPosZ.Text = Canv.Camera.Direc(2)

        ' Both calls come after Direc, Position and ScaleCamPlane have their final values.
        ConstructCameraPlaneVectors(Canv.Camera)

        CameraScalePlane(Canv.Camera)
    End Sub

    ''' <summary>
    ''' Uses XSize, YSize and ZSize, so CorrectCellDimensions must already have run. When
    ''' DrawCoordLines is set, light-grey lines mark every cell boundary on the z = 0, y = 0 and x =
    ''' XSize faces. The black axis arrows reach 1.1 times each box size, with their labels at 1.15
    ''' times and the "0" label at -0.1 XSize.
    ''' </summary>
    Sub DrawSimulationBox(ByRef Canv As My3DCanvasDrawing, Optional ByVal DrawCoordLines As Boolean = False, Optional ByVal DisplayMoreInfo As Boolean = False)
        Dim BoxPen As New Pen(Color.Black)
        Dim BoxPen2 As New Pen(Color.LightGray)
        Dim i As Integer
        Dim k As Double

        If DisplayMoreInfo Then

        End If

        If DrawCoordLines Then
            ' Starting at 1 leaves out the lines on the origin faces; 4 cells of 2.5 nm give lines
            ' at 2.5, 5, 7.5 and 10.
            For i = 1 To TargetStructure.CellCountX
                k = i * TargetStructure.CellSizeX
                DrawLineOnCamera(k, 0, 0, k, TargetStructure.YSize, 0, Canv, BoxPen2.Color, 1)
                DrawLineOnCamera(k, 0, 0, k, 0, TargetStructure.ZSize, Canv, BoxPen2.Color, 1)
            Next

            For i = 1 To TargetStructure.CellCountY
                k = i * TargetStructure.CellSizeY
                DrawLineOnCamera(0, k, 0, TargetStructure.XSize, k, 0, Canv, BoxPen2.Color, 1)
                DrawLineOnCamera(TargetStructure.XSize, k, 0, TargetStructure.XSize, k, TargetStructure.ZSize, Canv, BoxPen2.Color, 1)
            Next

            For i = 1 To TargetStructure.CellCountZ
                k = i * TargetStructure.CellSizeZ
                DrawLineOnCamera(0, 0, k, TargetStructure.XSize, 0, k, Canv, BoxPen2.Color, 1)
                DrawLineOnCamera(TargetStructure.XSize, 0, k, TargetStructure.XSize, TargetStructure.YSize, k, Canv, BoxPen2.Color, 1)
            Next
        End If

        DrawArrowOnCamera(1.1 * TargetStructure.XSize, 0, 0, 0, 0, 0, Canv, BoxPen.Color, 2, 10)
        WriteTextOnCamera("x", Canv, 1.15 * TargetStructure.XSize, 0, 0, True)

        DrawArrowOnCamera(0, 1.1 * TargetStructure.YSize, 0, 0, 0, 0, Canv, BoxPen.Color, 2, 10)
        WriteTextOnCamera("y", Canv, 0, 1.15 * TargetStructure.YSize, 0, True)

        DrawArrowOnCamera(0, 0, 1.1 * TargetStructure.ZSize, 0, 0, 0, Canv, BoxPen.Color, 2, 10)
        WriteTextOnCamera("z", Canv, 0, 0, 1.15 * TargetStructure.ZSize, True)

        Canv.FontBrush = Brushes.Black
        WriteTextOnCamera("0", Canv, CreateVectorFromCoords(-0.1 * TargetStructure.XSize, 0, 0), True)
    End Sub

    ''' <summary>
    ''' Renders every non-vacuum cell as three coloured faces using a painter's order, so that
    ''' nearer faces overdraw farther ones. Each grid corner is projected once into PointMatrix and
    ''' shared by all the faces that touch it. Optional marker planes are drawn as lines through the
    ''' centres of one cell layer: two edges before the blocks, so that blocks can hide them, and
    ''' two after, so that they lie on top.
    ''' </summary>
    Sub Draw3DBlocks(ByRef Canv As My3DCanvasDrawing, Optional ByVal DrawSimBox As Boolean = True, _
                     Optional ByVal DrawGrid As Boolean = False, _
                     Optional ByVal Plane_at_X As Integer = -1, _
                     Optional ByVal Plane_at_Y As Integer = -1, _
                     Optional ByVal Plane_at_Z As Integer = -1)
        Dim MyMaterial As Material
        Dim MyPen As Pen
        Dim x, y, z As Integer
        Dim x1, y1, z1 As Double

        If DrawSimBox Then DrawSimulationBox(Canv, DrawGrid, False)

        Dim LightPen = New Pen(Color.Gray, 2)
        Dim BlackColor As Color = Color.Black
        Dim LineWidth As Integer = 2
        ' Corners 0 through Count exist on each axis; the array has one spare slot per axis, and
        ' only 0 through Count are filled.
        Dim PointMatrix(0 To TargetStructure.CellCountX + 1, 0 To TargetStructure.CellCountY + 1, 0 To TargetStructure.CellCountZ + 1) As PointF 'stores the projected points
        Dim tmpVector(2) As Double 'This is the vector that takes care of the pixel position of one point of space in camera plane

        ' First fill all slots of PointMatrix, and convert them to pixel coordinates
        For x = 0 To TargetStructure.CellCountX
            tmpVector(0) = x * TargetStructure.CellSizeX
            For y = 0 To TargetStructure.CellCountY
                tmpVector(1) = y * TargetStructure.CellSizeY
                For z = 0 To TargetStructure.CellCountZ
                    tmpVector(2) = z * TargetStructure.CellSizeZ
                    ProjectSpacePointToCameraPlane(tmpVector, PointMatrix(x, y, z).X, _
                                                   PointMatrix(x, y, z).Y, Canv.Camera)
                Next
            Next
        Next

        Dim istart(2), iend(2), istep(2), SortArray1(2), SortArray2(2), SortArrayDelt(2) As Integer

        'This is an array that looks like (1; -1; 0)
        ' and tells which plane to check first (as you are always looking at only
        ' half of the simulation volume from each direction

        ' Find out in which directions you look, and then set up the check-directions
        ' The order of x--> sort-array 1, etc depends on the order the desired planes should be displayed.
        ' sortarray 1 first argument, so the color of a cube will be defines by the first plane in the row
        For x = 0 To 2
            ' Looking toward +axis, cells run from Count-1 down to 0 and the low-side face of each
            ' cell is drawn; otherwise they run up from 0 and the face at index + 1 is drawn. Only
            ' one of SortArray1 and SortArray2 is set for each axis, and the other stays 0, so
            ' SortArray1 holds the far boundary and SortArray2 the near one. A direction component
            ' of exactly 0 takes the second branch.
            If Canv.Camera.Direc(x) > 0 Then

                SortArrayDelt(x) = 0

                Select Case x
                    Case 0
                        istart(x) = TargetStructure.CellCountX
                    Case 1
                        istart(x) = TargetStructure.CellCountY
                    Case 2
                        istart(x) = TargetStructure.CellCountZ
                End Select

                SortArray1(x) = istart(x)
                istart(x) -= 1
                iend(x) = 0
                istep(x) = -1
            Else

                SortArrayDelt(x) = 1

                Select Case x
                    Case 0
                        iend(x) = TargetStructure.CellCountX
                    Case 1
                        iend(x) = TargetStructure.CellCountY
                    Case 2
                        iend(x) = TargetStructure.CellCountZ
                End Select

                SortArray2(x) = iend(x)
                iend(x) -= 1
                istart(x) = 0
                istep(x) = 1
            End If

        Next

        ' Draw the Z-Plane
        If Plane_at_Z >= 0 Then
            ' The line sits at the centre of layer Plane_at_Z; index 2 with 1.5 nm cells gives
            ' 3.75 nm. These two edges run along the far boundaries.
            z1 = (Plane_at_Z + 0.5) * TargetStructure.CellSizeZ
            DrawLineOnCamera(SortArray1(0) * TargetStructure.CellSizeX, SortArray1(1) * TargetStructure.CellSizeY, z1, SortArray2(0) * TargetStructure.CellSizeX, SortArray1(1) * TargetStructure.CellSizeY, z1, Canv, BlackColor, LineWidth)
            DrawLineOnCamera(SortArray1(0) * TargetStructure.CellSizeX, SortArray1(1) * TargetStructure.CellSizeY, z1, SortArray1(0) * TargetStructure.CellSizeX, SortArray2(1) * TargetStructure.CellSizeY, z1, Canv, BlackColor, LineWidth)
        End If

        ' draw the Y-Plane
        If Plane_at_Y >= 0 Then
            ' The line sits at the centre of layer Plane_at_Y; these two edges run along the far x
            ' and z boundaries, behind the blocks.
            y1 = (Plane_at_Y + 0.5) * TargetStructure.CellSizeY
            DrawLineOnCamera(SortArray1(0) * TargetStructure.CellSizeX, y1, SortArray1(2) * TargetStructure.CellSizeZ, SortArray2(0) * TargetStructure.CellSizeX, y1, SortArray1(2) * TargetStructure.CellSizeZ, Canv, BlackColor, LineWidth)
            DrawLineOnCamera(SortArray1(0) * TargetStructure.CellSizeX, y1, SortArray1(2) * TargetStructure.CellSizeZ, SortArray1(0) * TargetStructure.CellSizeX, y1, SortArray2(2) * TargetStructure.CellSizeZ, Canv, BlackColor, LineWidth)
        End If

        ' Draw the X-Plane
        If Plane_at_X >= 0 Then
            ' The line sits at the centre of layer Plane_at_X; these two edges run along the far y
            ' and z boundaries, behind the blocks.
            x1 = (Plane_at_X + 0.5) * TargetStructure.CellSizeX
            DrawLineOnCamera(x1, SortArray1(1) * TargetStructure.CellSizeY, SortArray1(2) * TargetStructure.CellSizeZ, x1, SortArray2(1) * TargetStructure.CellSizeY, SortArray1(2) * TargetStructure.CellSizeZ, Canv, BlackColor, LineWidth)
            DrawLineOnCamera(x1, SortArray1(1) * TargetStructure.CellSizeY, SortArray1(2) * TargetStructure.CellSizeZ, x1, SortArray1(1) * TargetStructure.CellSizeY, SortArray2(2) * TargetStructure.CellSizeZ, Canv, BlackColor, LineWidth)
        End If

        For x = istart(0) To iend(0) Step istep(0)
            For y = istart(1) To iend(1) Step istep(1)
                For z = istart(2) To iend(2) Step istep(2)
                    ' The cell's material index picks its entry in MaterialsInTarget; vacuum cells
                    ' draw nothing, so the cells behind them stay visible.
                    MyMaterial = MaterialsInTarget(TargetComposition(x, y, z))
                    If Not MyMaterial.IsVacuum Then

                        ' Pens 0, 1 and 2 give the material a separate shade for the faces normal
                        ' to x, y and z.
                        MyPen = MyMaterial.Pens(0)
                        DrawXPlane(x + SortArrayDelt(0), y, z, PointMatrix, Canv, MyPen)

                        MyPen = MyMaterial.Pens(1)
                        DrawYPlane(x, y + SortArrayDelt(1), z, PointMatrix, Canv, MyPen)

                        MyPen = MyMaterial.Pens(2)
                        DrawZPlane(x, y, z + SortArrayDelt(2), PointMatrix, Canv, MyPen)
                    End If
                Next
            Next
        Next

        ' Draw the Z-Plane
        If Plane_at_Z >= 0 Then
            ' The remaining edges run along the near boundaries and are drawn after the blocks, so
            ' they stay visible.
            DrawLineOnCamera(SortArray2(0) * TargetStructure.CellSizeX, SortArray2(1) * TargetStructure.CellSizeY, z1, SortArray2(0) * TargetStructure.CellSizeX, SortArray1(1) * TargetStructure.CellSizeY, z1, Canv, BlackColor, LineWidth)
            DrawLineOnCamera(SortArray2(0) * TargetStructure.CellSizeX, SortArray2(1) * TargetStructure.CellSizeY, z1, SortArray1(0) * TargetStructure.CellSizeX, SortArray2(1) * TargetStructure.CellSizeY, z1, Canv, BlackColor, LineWidth)
        End If

        ' draw the Y-Plane
        If Plane_at_Y >= 0 Then
            DrawLineOnCamera(SortArray2(0) * TargetStructure.CellSizeX, y1, SortArray2(2) * TargetStructure.CellSizeZ, SortArray2(0) * TargetStructure.CellSizeX, y1, SortArray1(2) * TargetStructure.CellSizeZ, Canv, BlackColor, LineWidth)
            DrawLineOnCamera(SortArray2(0) * TargetStructure.CellSizeX, y1, SortArray2(2) * TargetStructure.CellSizeZ, SortArray1(0) * TargetStructure.CellSizeX, y1, SortArray2(2) * TargetStructure.CellSizeZ, Canv, BlackColor, LineWidth)
        End If

        ' Draw the X-Plane
        If Plane_at_X >= 0 Then
            DrawLineOnCamera(x1, SortArray2(1) * TargetStructure.CellSizeY, SortArray2(2) * TargetStructure.CellSizeZ, x1, SortArray2(1) * TargetStructure.CellSizeY, SortArray1(2) * TargetStructure.CellSizeZ, Canv, BlackColor, LineWidth)
            DrawLineOnCamera(x1, SortArray2(1) * TargetStructure.CellSizeY, SortArray2(2) * TargetStructure.CellSizeZ, x1, SortArray1(1) * TargetStructure.CellSizeY, SortArray2(2) * TargetStructure.CellSizeZ, Canv, BlackColor, LineWidth)
        End If
    End Sub

    ''' <summary>
    ''' Fills the face normal to x at corner index X, spanning corners Y..Y+1 and Z..Z+1, and
    ''' outlines it in black when Block3DBlackEdges is set. PointMatrix must hold projected corners
    ''' up to Y+1 and Z+1.
    ''' </summary>
    Sub DrawXPlane(ByVal X As Integer, ByVal Y As Integer, ByVal Z As Integer, ByRef PointMatrix(,,) As PointF, ByRef Canv As My3DCanvasDrawing, ByRef pPen As Pen)
        ' The plane for x given, y, z on the N-th x-level counting from zero up
        ' covers X-from Z-N*Dx, Y
        Dim pVecs(3) As PointF

        ' The corners are taken in order around the face, so the polygon does not cross itself.
        pVecs(0) = PointMatrix(X, Y, Z)
        pVecs(1) = PointMatrix(X, Y + 1, Z)
        pVecs(2) = PointMatrix(X, Y + 1, Z + 1)
        pVecs(3) = PointMatrix(X, Y, Z + 1)

        DrawPolygonOnCameraCAMPos(Canv, pVecs, pPen)

        If Block3DBlackEdges Then
            DrawLineOnCameraCAMPos(Canv, pVecs(0), pVecs(1), BlackPen)
            DrawLineOnCameraCAMPos(Canv, pVecs(1), pVecs(2), BlackPen)
            DrawLineOnCameraCAMPos(Canv, pVecs(2), pVecs(3), BlackPen)
            DrawLineOnCameraCAMPos(Canv, pVecs(3), pVecs(0), BlackPen)
        End If
    End Sub

    ''' <summary>
    ''' Fills the face normal to y at corner index Y, spanning X..X+1 and Z..Z+1, with the corners
    ''' in order around it, and outlines it in black when Block3DBlackEdges is set.
    ''' </summary>
    Sub DrawYPlane(ByVal X As Integer, ByVal Y As Integer, ByVal Z As Integer, ByRef PointMatrix(,,) As PointF, ByRef Canv As My3DCanvasDrawing, ByRef pPen As Pen)
        Dim pVecs(3) As PointF

        pVecs(0) = PointMatrix(X, Y, Z)
        pVecs(1) = PointMatrix(X + 1, Y, Z)
        pVecs(2) = PointMatrix(X + 1, Y, Z + 1)
        pVecs(3) = PointMatrix(X, Y, Z + 1)

        DrawPolygonOnCameraCAMPos(Canv, pVecs, pPen)

        If Block3DBlackEdges Then
            DrawLineOnCameraCAMPos(Canv, pVecs(0), pVecs(1), BlackPen)
            DrawLineOnCameraCAMPos(Canv, pVecs(1), pVecs(2), BlackPen)
            DrawLineOnCameraCAMPos(Canv, pVecs(2), pVecs(3), BlackPen)
            DrawLineOnCameraCAMPos(Canv, pVecs(3), pVecs(0), BlackPen)
        End If
    End Sub

    ''' <summary>
    ''' Fills the face normal to z at corner index Z, spanning X..X+1 and Y..Y+1, with the corners
    ''' in order around it, and outlines it in black when Block3DBlackEdges is set.
    ''' </summary>
    Sub DrawZPlane(ByVal X As Integer, ByVal Y As Integer, ByVal Z As Integer, ByRef PointMatrix(,,) As PointF, ByRef Canv As My3DCanvasDrawing, ByRef pPen As Pen)
        Dim pVecs(3) As PointF

        pVecs(0) = PointMatrix(X, Y, Z)
        pVecs(1) = PointMatrix(X + 1, Y, Z)
        pVecs(2) = PointMatrix(X + 1, Y + 1, Z)
        pVecs(3) = PointMatrix(X, Y + 1, Z)

        DrawPolygonOnCameraCAMPos(Canv, pVecs, pPen)

        If Block3DBlackEdges Then
            DrawLineOnCameraCAMPos(Canv, pVecs(0), pVecs(1), BlackPen)
            DrawLineOnCameraCAMPos(Canv, pVecs(1), pVecs(2), BlackPen)
            DrawLineOnCameraCAMPos(Canv, pVecs(2), pVecs(3), BlackPen)
            DrawLineOnCameraCAMPos(Canv, pVecs(3), pVecs(0), BlackPen)
        End If
    End Sub

    ''' <summary>
    ''' Creates the arrow when the passed variable is Nothing; because it is ByRef, the caller's
    ''' variable gets the new object. The arrow is placed in front of the x = 0 face, and its angles
    ''' come from the ion direction in the config. For a 100 x 40 x 40 nm volume, the height is 40,
    ''' the radius (40+40)/80 = 1, and the centre (-25, 20, 20).
    ''' </summary>
    Sub DefineIonBeamObject(ByRef IonBeam As TargetObjectArrow)
        Dim ion_vx, ion_vy, ion_vz As Double

        If IonBeam Is Nothing Then
            IonBeam = New TargetObjectArrow
        End If

        IonBeam.ObjectMaterial = -1
        IonBeam.Height = TargetStructure.XSize / 2.5  'set the default height
        IonBeam.Radius = (TargetStructure.YSize + TargetStructure.ZSize) / 80
        IonBeam.Center_X = -TargetStructure.XSize / 4
        IonBeam.Center_Y = TargetStructure.YSize / 2
        IonBeam.Center_Z = TargetStructure.ZSize / 2

        ' Val reads the config strings with a dot decimal in any locale. The code below treats them
        ' as components of a unit vector.
        ion_vx = Val(GetConfigSetting("ion_vx", Project.ConfigFile))
        ion_vy = Val(GetConfigSetting("ion_vy", Project.ConfigFile))
        ion_vz = Val(GetConfigSetting("ion_vz", Project.ConfigFile))

        ' If ion_vx is below 1e-8, including any negative value, size and position are already
        ' updated but the three angles keep their previous values.
        If ion_vx < 0.00000001 Then Exit Sub

        IonBeam.Phi = 0
        ' For a unit vector, the length of the x-y part is the sine of the angle from the z axis;
        ' for (0.6, 0, 0.8) this gives asin(0.6) = 0.6435.
        IonBeam.Theta = Math.Asin(Math.Sqrt(ion_vx * ion_vx + ion_vy * ion_vy))

        ' Rounding can push the sum slightly above 1, and Asin of a value above 1 returns NaN, so
        ' near-perpendicular beams are set to exactly pi/2.
        If ion_vx * ion_vx + ion_vy * ion_vy > 0.9999999 Then
            IonBeam.Theta = Math.PI / 2
        End If

        ' A negative z component moves the angle past pi/2; for (0.6, 0, -0.8) it becomes pi -
        ' 0.6435 = 2.498.
        If ion_vz < 0.0 Then IonBeam.Theta = Math.PI - IonBeam.Theta
        ' ion_vx is positive here because of the early exit, so there is no division by zero. A
        ' beam along +x gives pi/2, and vy = vx gives pi/4.
        IonBeam.Psi = Math.PI / 2 - Math.Atan(ion_vy / ion_vx)

    End Sub

    ''' <summary>
    ''' Fills the x-y rectangle at height Z that extends one cell beyond the volume on every side;
    ''' 10 cells of 2 nm along x run from -2 to 22. The corners are projected in order around the
    ''' rectangle.
    ''' </summary>
    Sub DrawBigXYPlane(ByVal Z As Double, ByRef pPen As Pen, ByVal Canv As My3DCanvasDrawing)

        Dim pVecs(3) As PointF
        Dim tmpVector(2) As Double


        tmpVector(0) = -TargetStructure.CellSizeX
        tmpVector(1) = -TargetStructure.CellSizeY
        tmpVector(2) = Z
        ProjectSpacePointToCameraPlane(tmpVector, pVecs(0).X, pVecs(0).Y, Canv.Camera)

        tmpVector(0) = -TargetStructure.CellSizeX
        tmpVector(1) = TargetStructure.YSize + TargetStructure.CellSizeY
        tmpVector(2) = Z
        ProjectSpacePointToCameraPlane(tmpVector, pVecs(1).X, pVecs(1).Y, Canv.Camera)

        tmpVector(0) = TargetStructure.XSize + TargetStructure.CellSizeX
        tmpVector(1) = TargetStructure.YSize + TargetStructure.CellSizeY
        tmpVector(2) = Z
        ProjectSpacePointToCameraPlane(tmpVector, pVecs(2).X, pVecs(2).Y, Canv.Camera)

        tmpVector(0) = TargetStructure.XSize + TargetStructure.CellSizeX
        tmpVector(1) = -TargetStructure.CellSizeY
        tmpVector(2) = Z
        ProjectSpacePointToCameraPlane(tmpVector, pVecs(3).X, pVecs(3).Y, Canv.Camera)

        DrawPolygonOnCameraCAMPos(Canv, pVecs, pPen)

    End Sub

    ''' <summary>
    ''' The face area is computed here from counts times sizes rather than read from YSize and
    ''' ZSize. For example, ion_vx = 1 and a 100 x 100 nm face give 1e14 / 1e4 = 1e10, and a smaller
    ''' ion_vx makes the result larger.
    ''' </summary>
    Function FluencePerIon() As Object
        Dim ion_vx As Double = Val(GetConfigSetting("ion_vx", Project.ConfigFile))
        Dim YSize As Double = TargetStructure.CellSizeY * TargetStructure.CellCountY
        Dim ZSize As Double = TargetStructure.CellSizeZ * TargetStructure.CellCountZ
        Return 1.0 * 10 ^ 14 / (ion_vx * YSize * ZSize)
    End Function

    Sub DisplayTargetGridStructure()
        ' The camera is updated even when the form is hidden, so it matches the current sizes once
        ' the form is shown.
        CalculateCameraPositionAndDirection(35, 17, 45, frmTargetStructure.GridLayoutScalingValue, TargetGridLayout)

        If Not frmTargetStructure.Visible Then Exit Sub

        ' Clears the bitmap to white first, because the drawing routines only add to it.
        ViewFillWhite(TargetGridLayout)
        DrawTargetGridStructure(TargetGridLayout, True, False, frmTargetStructure.chkDrawIonBeam.Checked)
        frmTargetStructure.picGridLayout.Image = TargetGridLayout.BMP
    End Sub

    ''' <summary>
    ''' Draws grey cell-boundary lines on three faces, the black box outline, and x, y and z axes in
    ''' blue, red and green, placed either at the origin or offset outside the box. It then adds two
    ''' captions, a half-transparent yellow quad on the x = 0 face and, optionally, the ion beam.
    ''' ScalingFactor is fixed at 1.0, so all coordinates are used as nanometres.
    ''' </summary>
    Sub DrawTargetGridStructure(ByRef Canv As My3DCanvasDrawing, Optional ByVal DrawCoordLines As Boolean = True, Optional ByVal OffsetCoordSystem As Boolean = False, Optional ByVal ShowIonBeam As Boolean = False)
        Dim BoxPen As New Pen(Color.Black)
        Dim BoxPen2 As New Pen(Color.Gray)
        Dim i As Integer
        Dim k As Double
        Dim myCoordList(3, 2) As Double
        Dim ScalingFactor As Double = 1.0

        If DrawCoordLines Then
            For i = 1 To TargetStructure.CellCountX
                k = i * TargetStructure.CellSizeX * ScalingFactor
                DrawLineOnCamera(k, 0, 0, k, TargetStructure.YSize * ScalingFactor, 0, Canv, BoxPen2.Color, 1)
                DrawLineOnCamera(k, 0, 0, k, 0, TargetStructure.ZSize * ScalingFactor, Canv, BoxPen2.Color, 1)
            Next

            For i = 1 To TargetStructure.CellCountY
                k = i * TargetStructure.CellSizeY * ScalingFactor
                DrawLineOnCamera(0, k, 0, TargetStructure.XSize * ScalingFactor, k, 0, Canv, BoxPen2.Color, 1)
                DrawLineOnCamera(TargetStructure.XSize * ScalingFactor, k, 0, TargetStructure.XSize * ScalingFactor, k, TargetStructure.ZSize * ScalingFactor, Canv, BoxPen2.Color, 1)
            Next

            For i = 1 To TargetStructure.CellCountZ
                k = i * TargetStructure.CellSizeZ * ScalingFactor
                DrawLineOnCamera(0, 0, k, TargetStructure.XSize * ScalingFactor, 0, k, Canv, BoxPen2.Color, 1)
                DrawLineOnCamera(TargetStructure.XSize * ScalingFactor, 0, k, TargetStructure.XSize * ScalingFactor, TargetStructure.YSize * ScalingFactor, k, Canv, BoxPen2.Color, 1)
            Next
        End If

        DrawCubeOnCamera(0, 0, 0, TargetStructure.XSize * ScalingFactor, TargetStructure.YSize * ScalingFactor, TargetStructure.ZSize * ScalingFactor, Canv, Color.Black, 2)

        ' In the offset layout, the x arrow runs along the top edge at 1.1 ZSize, and the y and z
        ' arrows are moved to x = -0.1 XSize, so none of them lies on the box edges.
        If OffsetCoordSystem Then
            DrawArrowOnCamera(TargetStructure.XSize * ScalingFactor, 0, 1.1 * TargetStructure.ZSize * ScalingFactor, 0, 0, 1.1 * TargetStructure.ZSize * ScalingFactor, Canv, Color.Blue, 2, 10)
            Canv.FontBrush = Brushes.Blue
            WriteTextOnCamera("x", Canv, 1.1 * TargetStructure.XSize * ScalingFactor, 0, 1.05 * TargetStructure.ZSize * ScalingFactor, True)

            DrawArrowOnCamera(-0.1 * TargetStructure.XSize * ScalingFactor, 1.0 * TargetStructure.YSize * ScalingFactor, 0, -0.1 * TargetStructure.XSize * ScalingFactor, 0, 0, Canv, Color.Red, 2, 10)
            Canv.FontBrush = Brushes.Red
            WriteTextOnCamera("y", Canv, -0.12 * TargetStructure.XSize * ScalingFactor, 1.15 * ScalingFactor * TargetStructure.YSize, 0, True)

            DrawArrowOnCamera(-0.1 * TargetStructure.XSize * ScalingFactor, 0, 1.0 * ScalingFactor * TargetStructure.ZSize, -0.1 * TargetStructure.XSize * ScalingFactor, 0, 0, Canv, Color.DarkGreen, 2, 10)
            Canv.FontBrush = Brushes.DarkGreen
            WriteTextOnCamera("z", Canv, -0.12 * TargetStructure.XSize * ScalingFactor, 0, 1.15 * ScalingFactor * TargetStructure.ZSize, True)
        Else
            DrawArrowOnCamera(1.15 * TargetStructure.XSize * ScalingFactor, 0, 0, 0, 0, 0, Canv, Color.Blue, 2, 10)
            Canv.FontBrush = Brushes.Blue
            WriteTextOnCamera("x", Canv, 1.2 * TargetStructure.XSize * ScalingFactor, 0.1 * ScalingFactor * TargetStructure.YSize, 0, True)

            DrawArrowOnCamera(0, 1.15 * TargetStructure.YSize * ScalingFactor, 0, 0, 0, 0, Canv, Color.Red, 2, 10)
            Canv.FontBrush = Brushes.Red
            WriteTextOnCamera("y", Canv, -0.15 * TargetStructure.XSize * ScalingFactor, 1.15 * ScalingFactor * TargetStructure.YSize, 0, True)

            DrawArrowOnCamera(0, 0, 1.15 * ScalingFactor * TargetStructure.ZSize, 0, 0, 0, Canv, Color.DarkGreen, 2, 10)
            Canv.FontBrush = Brushes.DarkGreen
            WriteTextOnCamera("z", Canv, -0.12 * TargetStructure.XSize * ScalingFactor, 0, 0.95 * ScalingFactor * TargetStructure.ZSize, True)
        End If


        Canv.FontBrush = Brushes.Black
        WriteTextOnCamera("0", Canv, CreateVectorFromCoords(-0.1 * ScalingFactor * TargetStructure.XSize, 0, 0), True)

        ' Concatenating the Double values formats them in the current culture, so the decimal
        ' separator follows the system locale.
        WriteTextOnCameraCAMPos("Size of simulation volume: " & TargetStructure.XSize & " x " & TargetStructure.YSize & " x " & TargetStructure.ZSize & " nm^3" & vbCrLf & _
                                "Ions enter through yellowly shaded plane.", Canv, 0, 0, False)

        ' Placed one font height above the bottom of the picture box, so the hint sits in the
        ' lower-left corner.
        WriteTextOnCameraCAMPos("Use mouse wheel to zoom.", Canv, 0, frmTargetStructure.picGridLayout.ClientRectangle.Height - Canv.CurrentFont.Height, False)

        ' The four corners of the x = 0 face are listed in order around it: (0,0,0), (0,Y,0),
        ' (0,Y,Z) and (0,0,Z).
        myCoordList(0, 0) = 0
        myCoordList(0, 1) = 0
        myCoordList(0, 2) = 0
        myCoordList(1, 0) = 0
        myCoordList(1, 1) = TargetStructure.YSize * ScalingFactor
        myCoordList(1, 2) = 0
        myCoordList(2, 0) = 0
        myCoordList(2, 1) = TargetStructure.YSize * ScalingFactor
        myCoordList(2, 2) = TargetStructure.ZSize * ScalingFactor
        myCoordList(3, 0) = 0
        myCoordList(3, 1) = 0
        myCoordList(3, 2) = TargetStructure.ZSize * ScalingFactor
        ' An alpha of 128 makes the yellow face half transparent, so the grid lines behind it
        ' still show.
        Canv.Camera.CurrentPen.Color = Color.FromArgb(128, 255, 255, 0) 'alpha- value: 128, RGB: yellow
        Canv.Camera.CurrentPen.Width = 0
        DrawPolygonOnCamera(Canv, myCoordList, 3)

        If ShowIonBeam Then
            ' The beam is rebuilt from the current sizes and config on every redraw, and it is
            ' drawn into TargetGridLayout whichever canvas was passed in.
            DefineIonBeamObject(IonBeamObject)
            IonBeamObject.DrawYourself(TargetGridLayout)
        End If

        ' Only the two local pens are disposed; Canv.FontBrush is left set to black.
        BoxPen.Dispose()
        BoxPen2.Dispose()
    End Sub

End Module
