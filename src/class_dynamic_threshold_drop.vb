''' <summary>
''' Holds the threshold density and the sputter-counter switch of the threshold-drop dynamic
''' algorithm. Two rows are appended after the base class rows, threshold first.
''' AcceptDataGridParameters reads them back by counting from the end of the grid, so the two
''' methods must keep the same order. Both values are saved and loaded under their own config keys
''' after the base class settings.
''' </summary>
Public Class class_dynamic_threshold_drop
    Inherits class_dynamic

#Region "variable declaration"
    Dim Threshold_Density As Double
    Dim Dynamic_sputtered_only As Integer

#End Region


    Public Sub New()
        MyBase.New()
        AlgorithmType = Dynamic_Algorithms.DYNAL_threshold_drop
        ' Holds only until ReadAdditionalConfigFileSettings runs. That method sets 0 when
        ' "dynamic_threshold" is missing, because it does not check the value for emptiness.
        Threshold_Density = 0.5
    End Sub

    Public Overrides Sub FillDataGridWithMyParameters(ByRef dGrid As DataGridView)
        MyBase.FillDataGridWithMyParameters(dGrid)

        BlockAccess = True
        With dGrid
            .Rows.Add(2)

            Dim NewIndex As Integer
            NewIndex = .Rows.Count
            .Rows(NewIndex - 2).Cells(0).Value = "Threshold density (factor)"
            .Rows(NewIndex - 2).Cells(0).ReadOnly = True
            .Rows(NewIndex - 2).Cells(1).Value = Threshold_Density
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
                ' The second-to-last row is the threshold and the last row is the switch, matching
                ' the order written by FillDataGridWithMyParameters.
                Threshold_Density = .Rows(.Rows.Count - 2).Cells(1).Value
                Dynamic_sputtered_only = .Rows(.Rows.Count - 1).Cells(1).Value

            End With
        End If
    End Sub

    Public Overrides Sub StoreDynamicConfigSettings()
        MyBase.StoreDynamicConfigSettings()

        ' The invariant culture keeps "." as the decimal separator so Val reads the value back
        ' unchanged. Written as "0,5", it would load as 0.
        Call SetConfigSetting("dynamic_threshold", Threshold_Density.ToString(Globalization.CultureInfo.InvariantCulture), Project.ConfigFile)
        Call SetConfigSetting("dynamic_sputtered_only", Dynamic_sputtered_only, Project.ConfigFile)
    End Sub

    Public Overrides Sub ReadAdditionalConfigFileSettings()
        MyBase.ReadAdditionalConfigFileSettings()

        Dim strValue As String

        strValue = GetConfigSetting("dynamic_sputtered_only", Project.ConfigFile)
        ' Val's Double is rounded into the Integer field, so "0.6" loads as 1, and a missing key
        ' loads as 0.
        Dynamic_sputtered_only = Val(strValue)

        strValue = GetConfigSetting("dynamic_threshold", Project.ConfigFile)
        Threshold_Density = Val(strValue)
    End Sub


End Class
