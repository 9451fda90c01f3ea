''' <summary>
''' Base for the target-geometry variants and the shared registry that chooses among them.
''' InitGeometries fills four slots indexed by the SpecialGeometries enum: Standard always, the
''' others only when the matching iradina_ executable exists in the working directory, with
''' SpecialGeometryExists marking the filled slots. Each instance builds its own tab page, heading,
''' parameter grid and note box in its constructor and routes the grid events to overridable
''' handlers. Entering a tab or calling SelectAndActivateMe makes that instance TheSpecialGeometry,
''' which AdaptStructureSettings then asks to fill TargetStructure.
''' </summary>
Public MustInherit Class class_special_geometries

    Public Enum SpecialGeometries
        Standard = 0
        Nanowire = 1
        Nanoparticle = 2
        TriangleFilter = 3
    End Enum
    ''' <summary>
    ''' Four slots, indices 0-3, one per enum value; a slot is Nothing unless SpecialGeometryExists
    ''' is True for it.
    ''' </summary>
    Public Shared SpecialGeometryObject() As class_special_geometries = New class_special_geometries(3) {}
    Public Shared SpecialGeometryExists(3) As Boolean
    ''' <summary>
    ''' SelectedGeometry holds the enum index of TheSpecialGeometry; InitGeometries,
    ''' TabPageEnterHandler and SelectAndActivateMe set both together.
    ''' </summary>
    Public Shared SelectedGeometry As Integer
    Public Shared TheSpecialGeometry As class_special_geometries
    Public Name As String
    Public Description As String
    Public ControlTabPage As TabPage
    Public LayoutPanel As TableLayoutPanel
    Public dGrid As DataGridView
    Public NoteField As TextBox
    Public HeadLabel As Label
    ''' <summary>
    ''' Extension names the geometry in structure files and file names, e.g. nw; it is empty for the
    ''' standard geometry.
    ''' </summary>
    Public Extension As String
    Public MyGeomIndex As Integer
    Public MustOverride Function StructureFileExtender() As String
    Public MustOverride Function Read_Structure_Parameter(ByVal par As Object, ByVal value As Object)
    Public MustOverride Function Create_Structure_Settings()
    Public MustOverride Sub CreateSpecialGeometryFile()
    ''' <summary>
    ''' Must run before the other shared members, which index SpecialGeometryObject. strfile is a
    ''' prefix: for nanowires the file checked is &lt;working directory&gt;\iradina_nw.exe.
    ''' </summary>
    Public Shared Sub InitGeometries()
        Dim strfile As String = Settings.iradinaWorkingDirectory & "\iradina_"

        SelectedGeometry = SpecialGeometries.Standard
        SpecialGeometryExists(SpecialGeometries.Standard) = True
        ' Creating an instance also creates its tab page on frmTargetStructure, so that form must
        ' already exist.
        SpecialGeometryObject(SpecialGeometries.Standard) = New class_spec_geom_NONE()
        TheSpecialGeometry = SpecialGeometryObject(SpecialGeometries.Standard)

        If My.Computer.FileSystem.FileExists(strfile & "nw.exe") = True Then
            SpecialGeometryObject(SpecialGeometries.Nanowire) = New class_spec_geom_NANOWIRE()
            SpecialGeometryExists(SpecialGeometries.Nanowire) = True
        End If
        If My.Computer.FileSystem.FileExists(strfile & "np.exe") = True Then
            SpecialGeometryObject(SpecialGeometries.Nanoparticle) = New class_spec_geom_NANOPARTICLE()
            SpecialGeometryExists(SpecialGeometries.Nanoparticle) = True
        End If
        If My.Computer.FileSystem.FileExists(strfile & "tr.exe") = True Then
            SpecialGeometryObject(SpecialGeometries.TriangleFilter) = New class_spec_geom_TRIANGLE()
            SpecialGeometryExists(SpecialGeometries.TriangleFilter) = True
        End If

    End Sub
    Public Shared Sub UpdateAllSettings()
        Dim myCount As Integer
        ' Count() is always 4, whichever tools exist, so the flag check skips the empty slots.
        For myCount = 0 To SpecialGeometryObject.Count() - 1
            If SpecialGeometryExists(myCount) = True Then
                SpecialGeometryObject(myCount).UpdateSettings()
            End If
        Next myCount
    End Sub
    Public Shared Sub FillAllTables()

    End Sub
    ''' <summary>
    ''' Maps an extension from a structure file, compared in lower case, to a geometry: empty
    ''' selects Standard, and nw, np or tr select the matching one if its tool was found. Returns 0
    ''' on success and -1 for an unknown extension or an absent tool, leaving the current selection
    ''' unchanged.
    ''' </summary>
    Public Shared Function ActivateSpecialGeometry(ByRef strExtension As String) As Integer

        Dim retvalue As Integer = -1

        Dim strExt As String = LCase(strExtension)

        If strExt = "" Then
            SpecialGeometryObject(SpecialGeometries.Standard).SelectAndActivateMe()
            retvalue = 0
        ElseIf strExt = "nw" Then
            If SpecialGeometryExists(SpecialGeometries.Nanowire) = True Then
                SpecialGeometryObject(SpecialGeometries.Nanowire).SelectAndActivateMe()
                retvalue = 0
            End If
        ElseIf strExt = "np" Then
            If SpecialGeometryExists(SpecialGeometries.Nanoparticle) = True Then
                SpecialGeometryObject(SpecialGeometries.Nanoparticle).SelectAndActivateMe()
                retvalue = 0
            End If
        ElseIf strExt = "tr" Then
            If SpecialGeometryExists(SpecialGeometries.TriangleFilter) = True Then
                SpecialGeometryObject(SpecialGeometries.TriangleFilter).SelectAndActivateMe()
                retvalue = 0
            End If
        End If
        Return retvalue
    End Function
    Public Shared Sub AdaptStructureSettings()
        ' Whichever geometry is current sets the cell layout; for Standard this does nothing.
        TheSpecialGeometry.Create_Structure_Settings()
    End Sub
    ''' <summary>
    ''' Adds only the two columns; subclasses call this first and then add their rows. Column 0 is
    ''' read-only, so only values can be edited.
    ''' </summary>
    Public Overridable Sub FillMyControls()
        With dGrid
            .Columns.Add("PropertyName", "Property")
            .Columns.Item(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item(0).ReadOnly = True
            .Columns.Item(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .Columns.Add("PropertyValue", "Value")
            .Columns.Item(1).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns.Item(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            .RowHeadersVisible = False

        End With
    End Sub
    Public Overridable Sub dGridCellClickHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
    Public Overridable Sub dGridCellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
    Public Overridable Sub dGridCellValueChangedHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
    Public Overridable Sub dGridCellEndEditHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub
    Public Overridable Sub dGridKeyUpHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub
    ''' <summary>
    ''' Wired to the tab page's Enter event, so switching tabs changes the active geometry, and
    ''' TargetStructure.SpecialGeometry follows it.
    ''' </summary>
    Public Overridable Sub TabPageEnterHandler(ByVal sender As Object, ByVal e As System.EventArgs)

        DebugMessageDetail("Selecting special geometry, index: " & MyGeomIndex, True)
        SelectedGeometry = MyGeomIndex
        TheSpecialGeometry = Me
        If MyGeomIndex = SpecialGeometries.Standard Then
            TargetStructure.SpecialGeometry = False
        Else
            TargetStructure.SpecialGeometry = True
        End If
    End Sub
    ''' <summary>
    ''' Subclasses override this to pull values from other windows into their grid; the base version
    ''' returns 0.
    ''' </summary>
    Public Overridable Function UpdateSettings() As Integer

    End Function

    ''' <summary>
    ''' Does what TabPageEnterHandler does when called from code, and also brings this geometry's
    ''' tab to the front.
    ''' </summary>
    Public Overridable Sub SelectAndActivateMe()
        SelectedGeometry = MyGeomIndex
        TheSpecialGeometry = Me
        frmTargetStructure.tabGeometries.SelectTab(ControlTabPage)
        If MyGeomIndex = SpecialGeometries.Standard Then
            TargetStructure.SpecialGeometry = False
        Else
            TargetStructure.SpecialGeometry = True
        End If
    End Sub
    ''' <summary>
    ''' CreateMyControls must run first so dGrid exists when the FillMyControls override runs; both
    ''' run before the subclass constructor body.
    ''' </summary>
    Public Sub New()
        CreateMyControls()
        FillMyControls()
    End Sub


    Public Sub CreateMyControls()

        ControlTabPage = New TabPage
        With ControlTabPage
            .Parent = frmTargetStructure.tabGeometries
            .Dock = DockStyle.Fill
            .Text = "_empty_"
            AddHandler .Enter, AddressOf TabPageEnterHandler
        End With

        ' Three rows: the heading sized to fit, then the grid and the note box sharing the
        ' remaining space 75:25.
        LayoutPanel = New TableLayoutPanel
        With LayoutPanel
            .Parent = ControlTabPage
            .Dock = DockStyle.Fill
            .RowCount = 3
            .ColumnCount = 1
            .RowStyles.Add(New RowStyle(SizeType.AutoSize))
            .RowStyles.Add(New RowStyle(SizeType.Percent, 75))
            .RowStyles.Add(New RowStyle(SizeType.Percent, 25))

        End With

        HeadLabel = New Label
        With HeadLabel
            .Parent = LayoutPanel
            .Text = "_empty_"
            .Dock = DockStyle.Fill
            LayoutPanel.SetColumn(HeadLabel, 0)
            LayoutPanel.SetRow(HeadLabel, 0)
        End With

        dGrid = New DataGridView
        With dGrid
            .Parent = LayoutPanel
            .Text = ""
            .Dock = DockStyle.Fill
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            LayoutPanel.SetColumn(dGrid, 0)
            LayoutPanel.SetRow(dGrid, 1)
            ' These handlers are overridable, so each subclass receives the grid's events just by
            ' overriding them.
            AddHandler .CellClick, AddressOf dGridCellClickHandler
            AddHandler .CellDoubleClick, AddressOf dGridCellDoubleClick
            AddHandler .CellValueChanged, AddressOf dGridCellValueChangedHandler
            AddHandler .CellEndEdit, AddressOf dGridCellEndEditHandler
            AddHandler .KeyUp, AddressOf dGridKeyUpHandler
        End With

        NoteField = New TextBox
        With NoteField
            .ReadOnly = True
            .Text = "--"
            .Parent = LayoutPanel
            .Dock = DockStyle.Fill
            .Multiline = True
            LayoutPanel.SetColumn(NoteField, 0)
            LayoutPanel.SetRow(NoteField, 2)
        End With
    End Sub

End Class
