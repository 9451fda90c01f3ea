''' <summary>
''' Holds and persists the extra parameters of the iso-relax dynamic algorithm on top of what
''' class_dynamic manages. Each override calls the base version first, so the base rows and settings
''' come first and this class's six rows are appended at the end of the shared grid.
''' FillDataGridWithMyParameters writes the current field values into those rows.
''' AcceptDataGridParameters reads them back by counting from the last row, and the two config
''' methods save and load the same six values under fixed keys. Because rows are found from the end,
''' no rows may be added to the grid after this class fills it, or values would be read from the
''' wrong rows.
''' </summary>
Public Class class_dynamic_iso_relax
    Inherits class_dynamic

#Region "variable declaration"
    ''' <summary>
    ''' Declared as a Double, but ReadAdditionalConfigFileSettings loads it through CInt, so a
    ''' stored "0.6" comes back as 1 and "0.5" as 0.
    ''' </summary>
    Dim Dynamic_sputtered_only As Double
    Dim Dynamic_fixed_cell_coord As String = "0,0,0"    'Either FeamProgress.SourceX/Y, or some other fixed coord (when debugging, such as 0, 0, 0)
    Dim Dynamic_multirelax As Integer = 1                'HACK: >1 is experimental pseudo Relax-Zoning for iso-relax
    Dim Dynamic_cutoff As Double = 10                   'Constant value in configuration_file, can be set during dynamic simulation
    Dim Dynamic_store_intermediate_fields As Integer = 0  'False: Do not store intermediate fields created during iso-multi-relax iterations
    Dim Dynamic_iso_cell_density_min_stress As Double = -0.95
#End Region


    Public Sub New()
        MyBase.New()
        ' Field initializers above run right after MyBase.New, so their defaults are already in
        ' place when the algorithm type is set.
        AlgorithmType = Dynamic_Algorithms.DYNAL_iso_relax
    End Sub


    Public Overrides Sub FillDataGridWithMyParameters(ByRef dGrid As DataGridView)
        MyBase.FillDataGridWithMyParameters(dGrid)

        ' Raised while the rows are being filled so that AcceptDataGridParameters, which checks
        ' this flag, does not copy half-filled rows back into the fields.
        BlockAccess = True
        With dGrid
            .Rows.Add(6)

            Dim NewIndex As Integer
            ' Counted after Rows.Add(6), so the new rows are NewIndex-6 to NewIndex-1. With 10
            ' base rows, Rows.Count is 16 and the first new row has index 10.
            NewIndex = .Rows.Count
            .Rows(NewIndex - 6).Cells(0).Value = "Use sputter counters instead of int/vac"
            .Rows(NewIndex - 6).Cells(0).ReadOnly = True
            .Rows(NewIndex - 6).Cells(1).Value = Dynamic_sputtered_only

            .Rows(NewIndex - 5).Cells(0).Value = "Coords of fixed cell (x,y,z):"
            .Rows(NewIndex - 5).Cells(0).ReadOnly = True
            .Rows(NewIndex - 5).Cells(1).Value = Dynamic_fixed_cell_coord

            .Rows(NewIndex - 4).Cells(0).Value = "Multiple relaxations per step"
            .Rows(NewIndex - 4).Cells(0).ReadOnly = True
            .Rows(NewIndex - 4).Cells(1).Value = Dynamic_multirelax

            .Rows(NewIndex - 3).Cells(0).Value = "Stress exertion cutoff-radius"
            .Rows(NewIndex - 3).Cells(0).ReadOnly = True
            .Rows(NewIndex - 3).Cells(1).Value = Dynamic_cutoff

            .Rows(NewIndex - 2).Cells(0).Value = "Store intermediate concentration fields for multi relax cycles"
            .Rows(NewIndex - 2).Cells(0).ReadOnly = True
            .Rows(NewIndex - 2).Cells(1).Value = Dynamic_store_intermediate_fields

            .Rows(NewIndex - 1).Cells(0).Value = "Minimum relative atomic filling per cell to exert tensile stress on other cells"
            .Rows(NewIndex - 1).Cells(0).ReadOnly = True
            .Rows(NewIndex - 1).Cells(1).Value = Dynamic_iso_cell_density_min_stress

        End With
        BlockAccess = False
    End Sub

    Public Overrides Sub AcceptDataGridParameters(ByRef dGrid As DataGridView)
        MyBase.AcceptDataGridParameters(dGrid)

        ' Skipped while BlockAccess is set. Cell values come back as Object and are converted to
        ' each field's type on assignment, so a cell holding "2.6" sets Dynamic_multirelax to 3.
        If Not BlockAccess Then
            With dGrid
                Dynamic_sputtered_only = .Rows(.Rows.Count - 6).Cells(1).Value
                Dynamic_fixed_cell_coord = .Rows(.Rows.Count - 5).Cells(1).Value
                Dynamic_multirelax = .Rows(.Rows.Count - 4).Cells(1).Value
                Dynamic_cutoff = .Rows(.Rows.Count - 3).Cells(1).Value
                Dynamic_store_intermediate_fields = .Rows(.Rows.Count - 2).Cells(1).Value
                Dynamic_iso_cell_density_min_stress = .Rows(.Rows.Count - 1).Cells(1).Value
            End With
        End If
    End Sub

    Public Overrides Sub StoreDynamicConfigSettings()
        MyBase.StoreDynamicConfigSettings()

        Call SetConfigSetting("dynamic_sputtered_only", Dynamic_sputtered_only, Project.ConfigFile)
        Call SetConfigSetting("dynamic_fixed_cell_coords", Dynamic_fixed_cell_coord, Project.ConfigFile)
        Call SetConfigSetting("dynamic_multirelax", Dynamic_multirelax, Project.ConfigFile)
        ' Formatted with the invariant culture so the decimal separator is always ".", which is
        ' the only separator Val understands when the value is read back.
        Call SetConfigSetting("dynamic_shiftexert_cutoff", Dynamic_cutoff.ToString(Globalization.CultureInfo.InvariantCulture), Project.ConfigFile)
        Call SetConfigSetting("dynamic_store_intermediate_fields", Dynamic_store_intermediate_fields, Project.ConfigFile)
        Call SetConfigSetting("dynamic_iso_cell_density_min_stress", Dynamic_iso_cell_density_min_stress.ToString(Globalization.CultureInfo.InvariantCulture), Project.ConfigFile)
    End Sub
    Public Overrides Sub ReadAdditionalConfigFileSettings()
        MyBase.ReadAdditionalConfigFileSettings()

        Dim strValue As String

        strValue = GetConfigSetting("dynamic_sputtered_only", Project.ConfigFile)
        ' This value has no empty-string guard. A missing key gives Val("") = 0, so the setting
        ' falls to 0 instead of keeping its current value.
        Dynamic_sputtered_only = CInt(Val(strValue))

        strValue = GetConfigSetting("dynamic_fixed_cell_coords", Project.ConfigFile)
        ' Only a non-empty value replaces the field, so a missing key keeps the default "0,0,0".
        ' The same guard protects the four numeric settings below.
        If Len(strValue) > 0 Then Dynamic_fixed_cell_coord = strValue

        strValue = GetConfigSetting("dynamic_multirelax", Project.ConfigFile)
        ' Val returns a Double, which is rounded when assigned to the Integer field, so "2.7"
        ' loads as 3.
        If Len(strValue) > 0 Then Dynamic_multirelax = Val(strValue)

        strValue = GetConfigSetting("dynamic_shiftexert_cutoff", Project.ConfigFile)
        If Len(strValue) > 0 Then Dynamic_cutoff = Val(strValue)

        strValue = GetConfigSetting("dynamic_store_intermediate_fields", Project.ConfigFile)
        If Len(strValue) > 0 Then Dynamic_store_intermediate_fields = Val(strValue)

        strValue = GetConfigSetting("dynamic_iso_cell_density_min_stress", Project.ConfigFile)
        If Len(strValue) > 0 Then Dynamic_iso_cell_density_min_stress = Val(strValue)
    End Sub
End Class
