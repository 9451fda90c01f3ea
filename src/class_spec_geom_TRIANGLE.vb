''' <summary>
''' Provides the settings page for a triangular filter special geometry: a substrate, a triangle
''' layer and a target, each with an x range and a material, plus a surrounding material.
''' FillMyControls builds a ten-row grid, and every other method reads or writes cells by those
''' fixed row numbers. Rows 0, 1, 3, 4, 6 and 7 hold coordinate text, while rows 2, 5, 8 and 9 only
''' display names for the indices kept in Materials. StructureFileExtender and
''' Read_Structure_Parameter save and restore the same values under GUI_SG_TR_ keys.
''' CreateSpecialGeometryFile writes them under plain keys as the structure input file.
''' </summary>
Public Class class_spec_geom_TRIANGLE
    Inherits class_special_geometries

    ''' <summary>
    ''' Material indices into MaterialsInTarget for substrate, triangles, target and surroundings,
    ''' in that order, matching grid rows 2, 5, 8 and 9; until chosen or loaded, each holds 0.
    ''' </summary>
    Private Materials(3) As Integer

    Public Sub New()
        Extension = "tr"
        MyGeomIndex = SpecialGeometries.TriangleFilter ' important to know our index
        HeadLabel.Text = "Triangular filter:"
        ControlTabPage.Text = "Triangle Filter"
        NoteField.Text = "Notes:" & vbCrLf & _
        "The target volume should be sufficiently large. " & _
        "Periodic boundary conditions should be applied in y- and z-direction."
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch with default values, so any earlier edits or loaded values
    ''' are discarded.
    ''' </summary>
    Public Overrides Sub FillMyControls()
        MyBase.FillMyControls()
        With dGrid
            .Rows.Clear()
            .Rows.Add(10)
            .Rows(0).Cells(0).Value = "Filter substrate start x [nm]"
            .Rows(0).Cells(1).Value = "5"
            .Rows(1).Cells(0).Value = "Filter substrate end x [nm]"
            .Rows(1).Cells(1).Value = "500"
            .Rows(2).Cells(0).Value = "Material of filter substrate:"
            ' Material cells are read-only so that they can only change through the picker opened
            ' by the click handler, which keeps the shown name and the stored index consistent.
            .Rows(2).Cells(1).ReadOnly = True
            .Rows(2).Cells(1).Value = "-- not selected"
            .Rows(3).Cells(0).Value = "Filter triangle start x [nm]"
            .Rows(3).Cells(1).Value = "500"
            .Rows(4).Cells(0).Value = "Filter triangle end x [nm]"
            .Rows(4).Cells(1).Value = "1000"
            .Rows(5).Cells(0).Value = "Material of filter triangles:"
            .Rows(5).Cells(1).ReadOnly = True
            .Rows(5).Cells(1).Value = "-- not selected"
            .Rows(6).Cells(0).Value = "Target start x [nm]"
            .Rows(6).Cells(1).Value = "1500"
            .Rows(7).Cells(0).Value = "Target end x [nm]"
            .Rows(7).Cells(1).Value = "2000"
            .Rows(8).Cells(0).Value = "Material of target:"
            .Rows(8).Cells(1).ReadOnly = True
            .Rows(8).Cells(1).Value = "-- not selected"
            .Rows(9).Cells(0).Value = "Surrounding material:"
            .Rows(9).Cells(1).ReadOnly = True
            .Rows(9).Cells(1).Value = "-- not selected"
            ' make fields smaller
            ' The rows are new after Clear, so the 0.8 scaling is applied once per fill and does
            ' not add up.
            For i As Integer = 0 To .Rows.Count - 1
                .Rows(i).Height = 0.8 * .Rows(i).Height
            Next
        End With
    End Sub

    ''' <summary>
    ''' Only clicks in the value column on one of the four material rows do anything; other cells
    ''' stay editable as ordinary text.
    ''' </summary>
    Public Overrides Sub dGridCellClickHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If e.ColumnIndex = 1 Then
            Select Case e.RowIndex
                Case 2 ' Material of the filter substrate
                    ' The current index is passed to the picker and the returned index is stored
                    ' before its name is shown, so Materials and the cell stay in step.
                    Materials(0) = GetMaterialFromUser(Materials(0))
                    dGrid.Rows(e.RowIndex).Cells(1).Value = MaterialsInTarget(Materials(0)).Name
                Case 5 ' Material of the filter triangle
                    Materials(1) = GetMaterialFromUser(Materials(1))
                    dGrid.Rows(e.RowIndex).Cells(1).Value = MaterialsInTarget(Materials(1)).Name
                Case 8 ' Material of the target
                    Materials(2) = GetMaterialFromUser(Materials(2))
                    dGrid.Rows(e.RowIndex).Cells(1).Value = MaterialsInTarget(Materials(2)).Name
                Case 9 ' Surrounding material of the target
                    Materials(3) = GetMaterialFromUser(Materials(3))
                    dGrid.Rows(e.RowIndex).Cells(1).Value = MaterialsInTarget(Materials(3)).Name
            End Select
        End If
    End Sub
    Public Overrides Sub dGridKeyUpHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Description:  keypress event
        ' Parameters:   Ist object  - sender
        '               2nd object  - event arguments
        Dim ColumnIndex As Integer
        Dim RowIndex As Integer

        ' Lets the keyboard open the material picker, since the material cells are read-only.
        If e.KeyCode = Keys.Enter Then
            If dGrid.SelectedCells.Count < 1 Then Exit Sub
            ColumnIndex = dGrid.SelectedCells(0).ColumnIndex
            ' By the time KeyUp fires, the grid has normally already moved the selection down one
            ' row on Enter, so subtracting 1 recovers the row where Enter was pressed; for
            ' example, Enter on row 5 selects row 6, and 6 - 1 gives 5.
            RowIndex = dGrid.SelectedCells(0).RowIndex - 1
            ' check if we are in the right column
            If RowIndex = 2 Or RowIndex = 5 Or RowIndex = 8 Or RowIndex = 9 Then
                dGrid.Rows(RowIndex).Cells(ColumnIndex).Selected = True
                Me.dGridCellClickHandler(sender, _
                    New DataGridViewCellEventArgs(ColumnIndex, RowIndex))
                ' Stops further handling of this key after the picker has been used.
                e.SuppressKeyPress = True
                ' Moves the selection to the row below, as a normal Enter would, but only when
                ' such a row exists.
                If dGrid.Rows.Count > RowIndex + 1 Then dGrid.Rows(RowIndex + 1).Cells(ColumnIndex).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Serialises the page into a [SpecGeomSettings] block: coordinates are written as the raw cell
    ''' text and materials as their numeric indices, which Read_Structure_Parameter expects when
    ''' reading them back.
    ''' </summary>
    Public Overrides Function StructureFileExtender() As String
        With dGrid
            Dim file_str As New System.Text.StringBuilder(4096)
            file_str.Append("[SpecGeomSettings]")
            file_str.AppendLine()
            file_str.Append("GUI_SG_TR_FSSX=" & .Rows(0).Cells(1).Value & vbCrLf)
            file_str.Append("GUI_SG_TR_FSEX=" & .Rows(1).Cells(1).Value & vbCrLf)
            file_str.Append("GUI_SG_TR_FSMAT=" & Materials(0) & vbCrLf)
            file_str.Append("GUI_SG_TR_FTSX=" & .Rows(3).Cells(1).Value & vbCrLf)
            file_str.Append("GUI_SG_TR_FTEX=" & .Rows(4).Cells(1).Value & vbCrLf)
            file_str.Append("GUI_SG_TR_FTMAT=" & Materials(1) & vbCrLf)
            file_str.Append("GUI_SG_TR_TARGET_SX=" & .Rows(6).Cells(1).Value & vbCrLf)
            file_str.Append("GUI_SG_TR_TARGET_EX=" & .Rows(7).Cells(1).Value & vbCrLf)
            file_str.Append("GUI_SG_TR_TARGET_MAT=" & Materials(2) & vbCrLf)
            file_str.Append("GUI_SG_TR_SUR_MAT=" & Materials(3) & vbCrLf)

            Return file_str.ToString()
        End With
    End Function

    ''' <summary>
    ''' Handles one key/value pair per call, and keys it does not know are ignored; Val turns
    ''' material values into numbers, giving 0 when the text does not start with a number.
    ''' </summary>
    Public Overrides Function Read_Structure_Parameter(ByVal par As Object, ByVal value As Object) As Object
        With dGrid
            Select Case par
                Case "GUI_SG_TR_FSSX"
                    .Rows(0).Cells(1).Value = value
                Case "GUI_SG_TR_FSEX" : .Rows(1).Cells(1).Value = value
                Case "GUI_SG_TR_FSMAT" : Materials(0) = Val(value)
                Case "GUI_SG_TR_FTSX" : .Rows(3).Cells(1).Value = value
                Case "GUI_SG_TR_FTEX" : .Rows(4).Cells(1).Value = value
                Case "GUI_SG_TR_FTMAT" : Materials(1) = Val(value)
                Case "GUI_SG_TR_TARGET_SX" : .Rows(6).Cells(1).Value = value
                Case "GUI_SG_TR_TARGET_EX" : .Rows(7).Cells(1).Value = value
                Case "GUI_SG_TR_TARGET_MAT" : Materials(2) = Val(value)
                Case "GUI_SG_TR_SUR_MAT" : Materials(3) = Val(value)
                Case Else
            End Select
        End With
        ' Runs after every single pair, so each material cell shows the name for its index as soon
        ' as that index is loaded, provided the index is in range.
        Me.UpdateSettings()
        Return 0
    End Function


    Public Overrides Function Create_Structure_Settings() As Object
        With frmTargetStructure.dGridNanowire
            ' The only effect is marking the target structure as a special geometry; the grid
            ' values are used elsewhere.
            TargetStructure.SpecialGeometry = True
        End With
        Return 0
    End Function

    ''' <summary>
    ''' Writes the structure input file into the working directory, named from Extension, for
    ''' example tr_structure.in.
    ''' </summary>
    Public Overrides Sub CreateSpecialGeometryFile()
        ' Any failure, such as a missing directory, jumps to errorhandler, which only reports a
        ' debug message, so callers get no exception.
        On Error GoTo errorhandler
        Dim strbuild As New System.Text.StringBuilder(2048)
        strbuild.Append("# TR special structure file autogenerated by iradina GUI" & vbCrLf)

        With dGrid
            strbuild.Append("substrate_start_x=" & .Rows(0).Cells(1).Value & vbCrLf)
            strbuild.Append("substrate_end_x=" & .Rows(1).Cells(1).Value & vbCrLf)
            strbuild.Append("substrate_material=" & Materials(0) & vbCrLf)
            strbuild.Append("triangle_start_x=" & .Rows(3).Cells(1).Value & vbCrLf)
            strbuild.Append("triangle_end_x=" & .Rows(4).Cells(1).Value & vbCrLf)
            strbuild.Append("triangle_material=" & Materials(1) & vbCrLf)
            strbuild.Append("target_start_x=" & .Rows(6).Cells(1).Value & vbCrLf)
            strbuild.Append("target_end_x=" & .Rows(7).Cells(1).Value & vbCrLf)
            strbuild.Append("target_material=" & Materials(2) & vbCrLf)
            strbuild.Append("back_material=" & Materials(3) & vbCrLf)
        End With

        System.IO.File.WriteAllText(Settings.iradinaWorkingDirectory & _
            "\" & Extension & "_structure.in", strbuild.ToString())
        Exit Sub

errorhandler:
        DebugMessage("Error! Cannot write TR structure file", True, False)
    End Sub

    ''' <summary>
    ''' Refreshes the material names from the stored indices, but only for indices below
    ''' MatInTargetCounter; for example, with counter 3 and index 3, the old cell text is left as it
    ''' is instead of reading past the defined materials.
    ''' </summary>
    Public Overrides Function UpdateSettings() As Integer
        With dGrid
            If MatInTargetCounter > Materials(0) Then .Rows(2).Cells(1).Value = MaterialsInTarget(Materials(0)).Name
            If MatInTargetCounter > Materials(1) Then .Rows(5).Cells(1).Value = MaterialsInTarget(Materials(1)).Name
            If MatInTargetCounter > Materials(2) Then .Rows(8).Cells(1).Value = MaterialsInTarget(Materials(2)).Name
            If MatInTargetCounter > Materials(3) Then .Rows(9).Cells(1).Value = MaterialsInTarget(Materials(3)).Name
        End With
        Return 0
    End Function
End Class
