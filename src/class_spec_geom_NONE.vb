''' <summary>
''' Represents the plain, non-special geometry: it points the shared selection state at itself, but
''' drops its own tab page and listens on the form's standard geometry tab instead, and its
''' structure-file and settings methods write nothing.
''' </summary>
Public Class class_spec_geom_NONE
    Inherits class_special_geometries
    Public Sub New()
        MyBase.New()
        Extension = ""
        MyGeomIndex = SpecialGeometries.Standard
        HeadLabel.Text = "--"
        ControlTabPage.Text = "--"
        ' The base constructor already placed a tab page on tabGeometries; removing it leaves the
        ' form's standard tab as this geometry's page.
        frmTargetStructure.tabGeometries.TabPages.Remove(ControlTabPage)
    End Sub

    ''' <summary>
    ''' Overridden because the removed page cannot be selected; only the two shared fields are set.
    ''' </summary>
    Public Overrides Sub SelectAndActivateMe()
        SelectedGeometry = MyGeomIndex
        TheSpecialGeometry = Me
    End Sub
    Public Overrides Sub FillMyControls()
        ' Skips the base column setup and hooks the standard tab's Enter, so entering that tab
        ' makes this the current geometry and sets TargetStructure.SpecialGeometry to False.
        AddHandler frmTargetStructure.tabGeometryStandard.Enter, AddressOf Me.TabPageEnterHandler
    End Sub
    Public Overrides Function StructureFileExtender() As String
        Return ""
    End Function
    Public Overrides Function Read_Structure_Parameter(ByVal par As Object, ByVal value As Object)
        Return 0
    End Function
    Public Overrides Function Create_Structure_Settings()
        Return 0
    End Function
    Public Overrides Sub CreateSpecialGeometryFile()

    End Sub
    ''' <summary>
    ''' With no body, this returns the Integer default 0.
    ''' </summary>
    Public Overrides Function UpdateSettings() As Integer

    End Function
End Class
