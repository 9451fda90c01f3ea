''' <summary>
''' Supplies the nanowire geometry page: a two-column grid of wire parameters that is filled at
''' construction, edited by the user, saved to and restored from the structure file as four
''' key=value lines, and turned into cell counts and sizes on TargetStructure. Grid rows are
''' addressed by fixed index, so the row order set in FillMyControls is shared with every other
''' method here. The beam-angle row is kept in step with the ion beam window both ways: editing it
''' writes the direction cosines there, and UpdateSettings reads the z-cosine back into it, along
''' with the first two target material names.
''' </summary>
Public Class class_spec_geom_NANOWIRE
    Inherits class_special_geometries
    ''' <summary>
    ''' MyBase.New builds the controls and already calls this class's FillMyControls override, so
    ''' the grid rows exist before the label, tab and note text below are set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Extension = "nw"
        MyGeomIndex = SpecialGeometries.Nanowire
        HeadLabel.Text = "Nanowire properties:"
        ControlTabPage.Text = "Nanowire"
        NoteField.Text = "Notes: " & vbNewLine & _
            "The nanowire axis is always assumed to be the z-direction." & vbNewLine & _
            "In the ion beam window, it is therefore recommended to set the y-cosine to zero or select an azimutal angle of 90°."
    End Sub

    Public Overrides Sub FillMyControls()
        MyBase.FillMyControls()
        Dim rowIndex As Integer

        With dGrid
            ' The row indices 0-6 fixed here are used directly by the handlers, the save/load
            ' methods and Create_Structure_Settings, so reordering rows means changing all of
            ' them.
            .Rows.Clear()
            .Rows.Add(7)

            .Rows.Item(0).Cells(0).Value = "NW diameter [nm]"
            .Rows.Item(0).Cells(1).Value = "100"

            .Rows.Item(1).Cells(0).Value = "Number of cells (2-50)"
            .Rows.Item(1).Cells(1).Value = "20"

            .Rows.Item(2).Cells(0).Value = "NW disc thickness [nm]"
            .Rows.Item(2).Cells(1).Value = "10"

            .Rows.Item(3).Cells(0).Value = "NW Material"
            ' Rows 3 and 4 are read-only; UpdateSettings fills them with the names of the first
            ' and second target materials.
            .Rows.Item(3).Cells(1).Value = ""
            .Rows.Item(3).Cells(1).ReadOnly = True

            .Rows.Item(4).Cells(0).Value = "Surrounding material"
            .Rows.Item(4).Cells(1).ReadOnly = True
            .Rows.Item(4).Cells(1).Value = ""

            .Rows.Item(5).Cells(0).Value = "Angle between ion beam and nanowire axis [°]"
            .Rows.Item(5).Cells(1).Value = "90"
            .Rows.Item(5).Cells(1).ReadOnly = False

            .Rows.Item(6).Cells(0).Value = "Cells in axial direction"
            .Rows.Item(6).Cells(1).Value = "1"

            ' Shrinks every row to 80% of its current height, e.g. a 20 px row becomes 16 px.
            For rowIndex = 0 To .Rows.Count - 1
                .Rows.Item(rowIndex).Height = 0.8 * .Rows.Item(rowIndex).Height
            Next rowIndex

        End With

    End Sub

    Public Overrides Sub dGridCellClickHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Clicking either material cell only explains where the value comes from, since those
        ' cells cannot be edited.
        If e.RowIndex = 3 And e.ColumnIndex = 1 Then
            MsgBox("The material of the nanowire is fixed to be the first material in the list of materials. " &
                       "If you want to change it, change the order of materials in the target!", MsgBoxStyle.Information)
        End If
        If e.RowIndex = 4 And e.ColumnIndex = 1 Then
            MsgBox("The surrounding material is fixed to be the second material in the list of materials. " &
                       "If you want to change it, change the order of materials in the target!", MsgBoxStyle.Information)
        End If
    End Sub
    Public Overrides Sub dGridCellEndEditHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Converts the entered angle to radians and writes the beam direction as x-cosine = sin,
        ' y-cosine = 0, z-cosine = cos, so the beam stays in the x-z plane. For 30° this gives
        ' 0.50000000, 0.0 and 0.86602540; text that Val cannot read counts as 0°, a beam along z.
        ' InvariantCulture keeps a dot as the decimal separator in any locale.
        If e.RowIndex = 5 And e.ColumnIndex = 1 Then
            Dim myangle As Double = Val(dGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) * Math.PI / 180.0
            frmIonBeam.dgridCosines.Rows(0).Cells(1).Value = Math.Sin(myangle).ToString("f8", Globalization.CultureInfo.InvariantCulture)
            frmIonBeam.dgridCosines.Rows(1).Cells(1).Value = "0.0"
            frmIonBeam.dgridCosines.Rows(2).Cells(1).Value = Math.Cos(myangle).ToString("f8", Globalization.CultureInfo.InvariantCulture)
        End If
    End Sub
    Public Overrides Function StructureFileExtender() As String
        Dim tmp As Object
        ' Builds the section appended to the structure file; with the defaults it holds
        ' GUI_SG_NW_diameter=100, GUI_SG_NW_radialcells=20, GUI_SG_NW_discthickness=10 and
        ' GUI_SG_NW_axialcells=1. The material and angle rows are not written.
        tmp = "[SpecGeomSettings]" & vbNewLine
        With dGrid
            tmp = tmp & "GUI_SG_NW_diameter=" & CStr(.Rows(0).Cells(1).Value) & vbNewLine
            tmp = tmp & "GUI_SG_NW_radialcells=" & CStr(.Rows(1).Cells(1).Value) & vbNewLine
            tmp = tmp & "GUI_SG_NW_discthickness=" & CStr(.Rows(2).Cells(1).Value) & vbNewLine
            tmp = tmp & "GUI_SG_NW_axialcells=" & CStr(.Rows(6).Cells(1).Value) & vbNewLine
        End With

        Return tmp
    End Function
    ''' <summary>
    ''' Counterpart of StructureFileExtender: each known key goes back into the row it was written
    ''' from, any other key is ignored, and 0 is returned in every case.
    ''' </summary>
    Public Overrides Function Read_Structure_Parameter(ByVal par As Object, ByVal value As Object)
        With dGrid
            Select Case par
                Case "GUI_SG_NW_diameter"
                    .Rows(0).Cells(1).Value = value
                Case "GUI_SG_NW_radialcells"
                    .Rows(1).Cells(1).Value = value
                Case "GUI_SG_NW_discthickness"
                    .Rows(2).Cells(1).Value = value
                Case "GUI_SG_NW_axialcells"
                    .Rows(6).Cells(1).Value = value

            End Select
        End With
        Return 0
    End Function
    Public Overrides Function Create_Structure_Settings()
        Dim MyDiameter As Double
        With dGrid

            ' Val turns the grid text into numbers. Diameter and radial cells give a square x-y
            ' grid: 100 nm over 20 cells makes 5 nm cells in x and y, while a 10 nm disc with 1
            ' axial cell makes a single 10 nm cell in z.
            MyDiameter = Val(.Rows(0).Cells(1).Value)
            TargetStructure.CellCountX = Val(.Rows(1).Cells(1).Value)
            TargetStructure.CellCountY = TargetStructure.CellCountX
            TargetStructure.CellCountZ = Val(.Rows(6).Cells(1).Value)

            TargetStructure.CellSizeX = MyDiameter / TargetStructure.CellCountX
            TargetStructure.CellSizeY = TargetStructure.CellSizeX
            TargetStructure.CellSizeZ = Val(.Rows(2).Cells(1).Value) / TargetStructure.CellCountZ

            ' Only z, the wire axis, gets PBC flag 1; x and y get 0.
            TargetStructure.PBC_X = 0
            TargetStructure.PBC_Y = 0
            TargetStructure.PBC_Z = 1
            TargetStructure.SpecialGeometry = True

        End With

        Return 0
    End Function
    Public Overrides Sub CreateSpecialGeometryFile()
        Dim strFile As String

        ' The file is <working directory>\nw_structure.in, named from Extension, and holds a
        ' header line plus only the diameter; WriteAllText replaces any earlier content.
        strFile = "# NW special structure file autogenerated by iradina GUI" & vbNewLine
        strFile = strFile & "NW_diameter=" & dGrid.Rows(0).Cells(1).Value & vbNewLine

        System.IO.File.WriteAllText(Settings.iradinaWorkingDirectory & "\" & Extension & "_structure.in", strFile)
    End Sub

    Public Overrides Function UpdateSettings() As Integer
        With dGrid

            ' The counters guard the material lookups: with no target materials both cells keep
            ' their previous text, and with one material only the wire material cell is set.
            If MatInTargetCounter > 0 Then
                .Rows(3).Cells(1).Value = MaterialsInTarget(0).Name
            End If
            If MatInTargetCounter > 1 Then
                .Rows(4).Cells(1).Value = MaterialsInTarget(1).Name
            End If

            ' Runs only when the cosine grid has rows, and reads row 2, the z-cosine that
            ' dGridCellEndEditHandler writes.
            If frmIonBeam.dgridCosines.Rows.Count > 0 Then
                ' 57.29577951308232 is 180/π. The angle to the wire axis z comes from the z-cosine, so
                ' angles above 90° keep their value: a z-cosine of -0.5 shows as 120.0000000.
                .Rows(5).Cells(1).Value = (57.29577951308232 * Math.Acos(Val(frmIonBeam.dgridCosines.Rows(2).Cells(1).Value))).ToString("f7", Globalization.CultureInfo.InvariantCulture)
            End If

        End With

        ' Always reports 0.
        Return 0

    End Function


End Class
