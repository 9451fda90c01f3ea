''' <summary>
''' Holds the single extra parameter of the prio-relax dynamic algorithm. Its one row is appended
''' after the base class rows and read back from the last grid row. It is saved and loaded under the
''' "dynamic_sputtered_only" key, and each step runs after the base class has done its part.
''' </summary>
Public Class class_dynamic_prio_relax
    Inherits class_dynamic

#Region "variable declaration"
    Dim Dynamic_sputtered_only As Double
#End Region


    Public Sub New()
        MyBase.New()
        AlgorithmType = Dynamic_Algorithms.DYNAL_prio_relax
    End Sub

    Public Overrides Sub FillDataGridWithMyParameters(ByRef dGrid As DataGridView)
        MyBase.FillDataGridWithMyParameters(dGrid)

        BlockAccess = True
        With dGrid
            .Rows.Add(1)

            Dim NewIndex As Integer
            ' After Rows.Add(1), NewIndex-1 is the row just added, which AcceptDataGridParameters
            ' finds again as the last row.
            NewIndex = .Rows.Count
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
                Dynamic_sputtered_only = .Rows(.Rows.Count - 1).Cells(1).Value
            End With
        End If
    End Sub

    Public Overrides Sub StoreDynamicConfigSettings()
        MyBase.StoreDynamicConfigSettings()

        Call SetConfigSetting("dynamic_sputtered_only", Dynamic_sputtered_only, Project.ConfigFile)
    End Sub
    Public Overrides Sub ReadAdditionalConfigFileSettings()
        MyBase.ReadAdditionalConfigFileSettings()

        ' A missing key gives Val("") = 0, and CInt rounds a stored "1.5" to 2.
        Dynamic_sputtered_only = CInt(Val(GetConfigSetting("dynamic_sputtered_only", Project.ConfigFile)))
    End Sub
End Class
