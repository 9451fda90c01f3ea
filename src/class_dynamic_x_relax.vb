''' <summary>
''' Holds the fixed x cell index and the sputter-counter switch of the x-relax dynamic algorithm.
''' The two values take the last two grid rows after the base class rows, x position first. They are
''' saved and loaded under their own config keys once the base class has handled its settings.
''' </summary>
Public Class class_dynamic_x_relax
    Inherits class_dynamic

#Region "variable declaration"
    Dim Dynamic_sputtered_only As Double
    ''' <summary>
    ''' Public, unlike the other fields, so other code can read or set it directly. The constructor
    ''' sets it to cell index 0.
    ''' </summary>
    Public Dynamic_fixed_x_pos As Integer
#End Region


    Public Sub New()
        MyBase.New()
        AlgorithmType = Dynamic_Algorithms.DYNAL_x_relax
        Dynamic_fixed_x_pos = 0
    End Sub

    Public Overrides Sub FillDataGridWithMyParameters(ByRef dGrid As DataGridView)
        MyBase.FillDataGridWithMyParameters(dGrid)

        BlockAccess = True
        With dGrid
            .Rows.Add(2)

            Dim NewIndex As Integer
            NewIndex = .Rows.Count
            .Rows(NewIndex - 2).Cells(0).Value = "Fixed x-position (cell-index)"
            .Rows(NewIndex - 2).Cells(0).ReadOnly = True
            .Rows(NewIndex - 2).Cells(1).Value = Dynamic_fixed_x_pos
            .Rows(NewIndex - 1).Cells(0).Value = "Use sputter counters instead of int/vac"
            .Rows(NewIndex - 1).Cells(0).ReadOnly = True
            .Rows(NewIndex - 1).Cells(1).Value = Dynamic_sputtered_only
        End With
        BlockAccess = False
    End Sub

    Public Overrides Sub AcceptDataGridParameters(ByRef dGrid As DataGridView)
        MyBase.AcceptDataGridParameters(dGrid)

        If Not BlockAccess Then
            With dGrid
                ' Rows are taken from the end of the grid in the same order that
                ' FillDataGridWithMyParameters wrote them. A cell value of "3.5" becomes 4 in the
                ' Integer field.
                Dynamic_fixed_x_pos = .Rows(.Rows.Count - 2).Cells(1).Value
                Dynamic_sputtered_only = .Rows(.Rows.Count - 1).Cells(1).Value
            End With
        End If
    End Sub

    Public Overrides Sub StoreDynamicConfigSettings()
        MyBase.StoreDynamicConfigSettings()

        Call SetConfigSetting("dynamic_fixed_x_pos", Dynamic_fixed_x_pos, Project.ConfigFile)
        Call SetConfigSetting("dynamic_sputtered_only", Dynamic_sputtered_only, Project.ConfigFile)
    End Sub
    Public Overrides Sub ReadAdditionalConfigFileSettings()
        MyBase.ReadAdditionalConfigFileSettings()

        Dim strValue As String

        strValue = GetConfigSetting("dynamic_fixed_x_pos", Project.ConfigFile)
        ' This value has no empty check. A missing key gives 0, which matches the constructor
        ' default, and a stored "2.7" is rounded to 3.
        Dynamic_fixed_x_pos = Val(strValue)
        strValue = GetConfigSetting("dynamic_sputtered_only", Project.ConfigFile)
        Dynamic_sputtered_only = CInt(Val(strValue))
    End Sub

End Class
