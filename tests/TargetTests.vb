Imports System.Reflection

''' <summary>Target definition jobs: ion beam, periodic table, materials, cell grid, grid editor, objects, 3D view, special geometries.</summary>
Public Class TargetTests
    ''' <summary>Each test starts with the child windows shown, as after a start or a new project.</summary>
    Public Sub New()
        ' Pending is shared by all tests, so an action left over from an earlier test whose dialog
        ' never opened is dropped here; otherwise the timer would hand it the first matching
        ' dialog of this test.
        Pending.Clear()
        OnUI(Sub() ShowWindows())
    End Sub

    ''' <summary>Runs a form's own (private) event handler, as the control would on a key or mouse event.</summary>
    Private Shared Sub Raise(ByVal target As Object, ByVal handler As String, ByVal sender As Object, ByVal e As EventArgs)
        ' The handler is looked up by name among public and non-public instance methods and called
        ' with the given sender and event arguments. A misspelt name makes GetMethod return
        ' Nothing, so the call fails with a NullReferenceException. An exception thrown inside the
        ' handler arrives wrapped in a TargetInvocationException.
        target.GetType.GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, {sender, e})
    End Sub

    ''' <summary>Acts on the program's next modal dialog of type T once it is shown (a user at that dialog).</summary>
    Private Shared ReadOnly Pending As New List(Of Tuple(Of Type, Action(Of Form)))
    ''' <summary>
    ''' One Windows Forms timer serves all tests: the first WhenShown creates it, it ticks every 50
    ''' ms and it is never stopped.
    ''' </summary>
    Private Shared Clicker As Timer
    ''' <summary>
    ''' Call this before the click that opens the dialog, because ShowDialog blocks until the dialog
    ''' closes. The timer keeps ticking inside the dialog's message loop, and the action runs there.
    ''' Entries are served strictly in the order they were queued: only the head of Pending is
    ''' looked for, so a dialog of another type waits until the head's dialog has been handled.
    ''' </summary>
    Private Shared Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        ' The dialog is let go of its owner, whose disposal at exit would otherwise stumble on it.
        Pending.Add(Tuple.Create(Of Type, Action(Of Form))(GetType(T), Sub(f)
                                                                         ' The cast holds because a tick only passes a form
                                                                         ' whose type is exactly the queued T; a subclass of
                                                                         ' T does not match the Is comparison.
                                                                         act(CType(f, T))
                                                                         f.Owner = Nothing
                                                                     End Sub))
        ' Only the first call builds the timer and its handler; later calls just add to Pending,
        ' and the one handler serves the whole queue.
        If Clicker IsNot Nothing Then Return
        Clicker = New Timer With {.Interval = 50}
        AddHandler Clicker.Tick, Sub()
                                     If Pending.Count = 0 Then Return
                                     ' If the wanted dialog is not open yet, or is not yet both
                                     ' visible and modal, the tick returns and the next tick, 50
                                     ' ms later, tries again.
                                     Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso x.GetType Is Pending(0).Item1)
                                     If f Is Nothing Then Return
                                     Dim a = Pending(0).Item2
                                     ' The head is removed before the action is posted, so a
                                     ' following tick cannot find the same dialog and post the
                                     ' action twice. A WhenShown called inside the action, as the
                                     ' material editor does for the periodic table, then becomes
                                     ' the new head.
                                     Pending.RemoveAt(0)
                                     ' BeginInvoke posts the action to the dialog's thread, so it
                                     ' runs after this Tick handler has returned, from the
                                     ' dialog's message loop.
                                     f.BeginInvoke(a, f)
                                 End Sub
        Clicker.Start()
    End Sub

    ''' <summary>Saves the project as separate files into a new folder and opens it again; returns the folder.</summary>
    Private Shared Function SaveAndOpen(Optional ByVal commaDecimal As Boolean = False) As String
        ' Each call gets a fresh folder named with a GUID in N format (32 hex digits, no hyphens),
        ' so tests and runs never read each other's files.
        Dim d As String = Path.Combine(Path.GetTempPath(), "iraUI-target-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        ' The project file, the config's output, materials and structure file names, and the
        ' composition file all point into the folder. The files asserted on afterwards (p.irad,
        ' p_mat.in, p_struct.in, p_compo.in) are therefore the ones this save wrote.
        Project.FileName = Path.Combine(d, "p.irad")
        Project.FileNameIsSet = True
        Project.HomeDir = d
        SetConfigSetting("OutputFileBaseName", Path.Combine(d, "out"), Project.ConfigFile)
        SetConfigSetting("MaterialsFileName", Path.Combine(d, "p_mat.in"), Project.ConfigFile)
        SetConfigSetting("TargetstructureFileName", Path.Combine(d, "p_struct.in"), Project.ConfigFile)
        TargetStructure.CompositionFileName = Path.Combine(d, "p_compo.in")
        ' The caller's culture is kept. With commaDecimal, both the save and the reload run under
        ' de-DE, where the comma is the decimal separator, so the round trip shows whether numbers
        ' survive that culture.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        If commaDecimal Then Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            ' The save must report success before the project is loaded back into the windows; the
            ' Finally restores the culture even when this assertion fails.
            Assert.True(SaveClick(False))
            LoadProject(Project)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' Callers read the written files from the returned folder.
        Return d
    End Function

    ''' <summary>
    ''' Resets the target to two materials (A at index 0, B at index 1), the standard geometry, and
    ''' an nx by ny by nz grid of cells sized 10 in each direction, so 4 cells along x make a target
    ''' 40 wide. Counts and sizes are set first; CorrectCellDimensions and RedimTargetComposition
    ''' then size the composition array to this grid.
    ''' </summary>
    Private Shared Sub TwoMaterialsAndGrid(ByVal nx As Integer, ByVal ny As Integer, ByVal nz As Integer)
        ClearAllMaterials()
        AddNewTargetMaterial("A")
        AddNewTargetMaterial("B")
        RefreshMaterialList()
        ' Called with no sender, the standard geometry's tab-enter handler clears
        ' TargetStructure.SpecialGeometry, as the last test shows, so a special geometry left
        ' selected by another test does not carry over.
        class_special_geometries.SpecialGeometryObject(SpecialGeometries.Standard).TabPageEnterHandler(Nothing, EventArgs.Empty)
        TargetStructure.CellCountX = nx : TargetStructure.CellCountY = ny : TargetStructure.CellCountZ = nz
        TargetStructure.CellSizeX = 10 : TargetStructure.CellSizeY = 10 : TargetStructure.CellSizeZ = 10
        CorrectCellDimensions()
        RedimTargetComposition()
    End Sub

    <Fact>
    Public Sub IonBeamTypedAndSavedInEvComesBackOnOpen()
        OnUI(Sub()
                 Dim f = Forms.frmIonBeam
                 f.TabControl1.SelectedTab = f.TabPage1
                 f.txtIonZ.Text = "14"
                 ' The Z lookup runs in the key-up handler on Enter: Z 14 fills in the element
                 ' name and the most abundant mass.
                 Raise(f, "txtIonZ_KeyUp", f.txtIonZ, New KeyEventArgs(Keys.Enter))
                 Assert.Equal(PSE_ZtoName(14), f.lblElementName.Text)
                 Assert.Equal(CStr(Elements(14).MassMostAbundant), f.txtIonM.Text)
                 ' Z out of range: name and mass stay.
                 f.txtIonZ.Text = "200"
                 Raise(f, "txtIonZ_KeyUp", f.txtIonZ, New KeyEventArgs(Keys.Enter))
                 Assert.Equal(PSE_ZtoName(14), f.lblElementName.Text)
                 ' Z is set back to 14 without Enter; the saved and reopened form must still show
                 ' 14.
                 f.txtIonZ.Text = "14"
                 f.txtIonEnergy.Text = "250.5"
                 f.cmbIonDistribution.SelectedIndex = 3
                 ' This grid cell and the distribution index must come back unchanged after the
                 ' reopen.
                 f.dgridEntry.Rows(1).Cells(1).Value = "5"
                 f.chkMultipleEnergies.Checked = True
                 ' Three comma-separated energies give Project.EnergiesCount 3 after the reopen.
                 f.txtMultipleEnergies.Text = "100,200,500"
                 ' Opened under a comma-decimal locale, the energy keeps its decimals.
                 Dim d = SaveAndOpen(commaDecimal:=True)
                 ' The energy is stored multiplied by 1000 with no decimal separator (250.5
                 ' becomes 250500), and the text box shows 250.5 again even though the load ran
                 ' under de-DE.
                 Assert.Contains("ionE0=250500", File.ReadAllText(Path.Combine(d, "p.irad")))
                 Assert.Equal("250.5", f.txtIonEnergy.Text)
                 Assert.Equal("14", f.txtIonZ.Text)
                 Assert.Equal(3, f.cmbIonDistribution.SelectedIndex)
                 Assert.Equal("5", CStr(f.dgridEntry.Rows(1).Cells(1).Value))
                 Assert.Equal(3, Project.EnergiesCount)
                 ' The multiple-energies box is unticked again before the test ends.
                 f.chkMultipleEnergies.Checked = False
             End Sub)
    End Sub

    <Fact>
    Public Sub DirectionCosinesAndAnglesConvertBothWaysKeepingTheQuadrant()
        OnUI(Sub()
                 Dim f = Forms.frmIonBeam
                 f.TabControl1.SelectedTab = f.TabPage2
                 f.dgridCosines.Rows(0).Cells(1).Value = "0"
                 f.dgridCosines.Rows(1).Cells(1).Value = "-2"
                 f.dgridCosines.Rows(2).Cells(1).Value = "0"
                 ' Rows 0 to 2 of the cosine grid are the x, y and z components. The input (0, -2,
                 ' 0) is scaled to unit length, which gives -1 for y, shown with six decimals and
                 ' stored in the config as ion_vy.
                 f.cmdDirectionToAngles.PerformClick()
                 Assert.Equal("-1.000000", f.dgridCosines.Rows(1).Cells(1).Value)
                 Assert.Equal("-1", GetConfigSetting("ion_vy", Project.ConfigFile))
                 ' For this vector the form gives a polar angle of 90 and an azimuth of 180, each
                 ' checked to four decimals.
                 Assert.Equal(90, Val(f.txtPolarAngle.Text), 4)
                 Assert.Equal(180, Val(f.txtAzimutalAngle.Text), 4)
                 ' Turning the angles back into cosines gives the same y of -1 and z of 0.
                 f.cmdDirectionToGrid.PerformClick()
                 Assert.Equal(-1, Val(f.dgridCosines.Rows(1).Cells(1).Value), 5)
                 Assert.Equal(0, Val(f.dgridCosines.Rows(2).Cells(1).Value), 5)
                 f.txtPolarAngle.Text = "30" : f.txtAzimutalAngle.Text = "0"
                 ' Polar 30 with azimuth 0 gives cos 30° = 0.866025 in the first row and sin 30° =
                 ' 0.5 in the second.
                 f.cmdDirectionToGrid.PerformClick()
                 Assert.Equal("0.866025", f.dgridCosines.Rows(0).Cells(1).Value)
                 Assert.Equal("0.500000", f.dgridCosines.Rows(1).Cells(1).Value)
             End Sub)
    End Sub

    <Fact>
    Public Sub IonPickedInPeriodicTableByComboAndGridDoubleClick()
        OnUI(Sub()
                 Dim symbolAfterCombo As String = ""
                 Dim zAfterInvalid As Integer
                 ' Queued before the click below, because the periodic table opens modally and the
                 ' click only returns once it has closed. The results are kept in locals and
                 ' asserted after that.
                 WhenShown(Of frmPSE)(Sub(p)
                                          ' Combo index 7 is Z 8, as the assertion on
                                          ' PSE_ZtoSymbol(8) shows. SetProtonNumber(0) is then
                                          ' refused, so SelectedZ stays 8.
                                          p.cmbProtons.SelectedIndex = 7
                                          symbolAfterCombo = p.cmbSymbol.Text
                                          p.SetProtonNumber(0)
                                          zAfterInvalid = p.SelectedZ
                                          ' Each element's Position gives its column (X) and row
                                          ' (Y) in the table grid. Double-clicking the cell of Z
                                          ' 26 closes the dialog and carries 26 into the ion form.
                                          Dim pos = Elements(26).Position
                                          Raise(p, "dGridPSE_CellDoubleClick", p.dGridPSE, New DataGridViewCellEventArgs(pos.X, pos.Y))
                                      End Sub)
                 Forms.frmIonBeam.TabControl1.SelectedTab = Forms.frmIonBeam.TabPage1
                 Forms.frmIonBeam.cmdSelectIon.PerformClick()
                 Assert.Equal(PSE_ZtoSymbol(8), symbolAfterCombo)
                 Assert.Equal(8, zAfterInvalid)
                 Assert.Equal("26", Forms.frmIonBeam.txtIonZ.Text)
                 Assert.Equal(PSE_ZtoName(26), Forms.frmIonBeam.lblElementName.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub MaterialsAddedEditedMovedDeletedStoredAndReopened()
        OnUI(Sub()
                 ' Starting from an empty list makes Silicon index 0 and the database entry index
                 ' 1.
                 ClearAllMaterials()
                 Dim m = Forms.frmMaterials
                 Dim removeError As Exception = Nothing
                 ' New material: Si from the periodic table, density, colour.
                 WhenShown(Of frmMaterialEditor)(Sub(ed)
                                                     ed.txtMaterialName.Text = "Silicon"
                                                     ed.txtDensity.Text = "2.33"
                                                     ed.lblColor.BackColor = Drawing.Color.FromArgb(255, 10, 20, 30)
                                                     ' Queued from inside the editor's action, before
                                                     ' cmdAddElement opens the periodic table on top of
                                                     ' the editor; SetProtonNumber(14) and OK add silicon
                                                     ' to the material.
                                                     WhenShown(Of frmPSE)(Sub(p)
                                                                              p.SetProtonNumber(14)
                                                                              p.cmdOK.PerformClick()
                                                                          End Sub)
                                                     ed.cmdAddElement.PerformClick()
                                                     ' Remove with no cell selected removes nothing.
                                                     ed.dgridElements.ClearSelection()
                                                     ' Record.Exception catches an exception from the
                                                     ' remove inside the dialog instead of letting it
                                                     ' escape there; the result is asserted only after
                                                     ' the editor has closed.
                                                     removeError = Record.Exception(Sub() ed.cmdRemoveElement.PerformClick())
                                                     ed.cmdOK.PerformClick()
                                                 End Sub)
                 m.cmdAddMaterial.PerformClick()
                 Assert.Null(removeError)
                 ' From the database, then edited into a vacuum.
                 Assert.True(m.MatDBContextMenu.Items.Count > 0)
                 ' The first database entry is added after Silicon.
                 m.MatDBContextMenu.Items(0).PerformClick()
                 Assert.Equal({"Silicon", MatDataBase(0).Name}, m.listMaterials.Items.Cast(Of String).ToArray)
                 ' Index 1 is the database entry, which the editor turns into a vacuum named Gap.
                 m.listMaterials.SelectedIndex = 1
                 WhenShown(Of frmMaterialEditor)(Sub(ed)
                                                     ed.txtMaterialName.Text = "Gap"
                                                     ed.chkIsVacuum.Checked = True
                                                     ed.cmdOK.PerformClick()
                                                 End Sub)
                 m.cmdEditMaterial.PerformClick()
                 m.listMaterials.SelectedIndex = 1
                 ' Button4, with the second item selected, leaves the list as Gap then Silicon.
                 ' These indexes, 0 for the vacuum and 1 for Silicon, are the ones asserted after
                 ' the reopen.
                 m.Button4.PerformClick()
                 Assert.Equal({"Gap", "Silicon"}, m.listMaterials.Items.Cast(Of String).ToArray)
                 ' Enter in the material picker takes the highlighted material, not the one below it.
                 WhenShown(Of frmMaterialSelector)(Sub(s)
                                                       Dim k As New KeyEventArgs(Keys.Enter)
                                                       ' OnKeyDown and OnKeyUp are protected on Control, so
                                                       ' they are reached by reflection to deliver Enter to
                                                       ' the grid as a real key press would. If Enter did
                                                       ' not close the picker, OK closes it with the
                                                       ' current row.
                                                       GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(s.dGridMaterials, {k})
                                                       GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(s.dGridMaterials, {k})
                                                       If s.DialogResult = DialogResult.None Then s.cmdOK.PerformClick()
                                                   End Sub)
                 Assert.Equal(0, GetMaterialFromUser(0))
                 ' Store Silicon to a copy of the database: the old entries stay.
                 Dim db As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & "_MatDB.in")
                 Dim oldDb As String = Settings.MaterialDataBaseFileName
                 File.Copy(oldDb, db)
                 Settings.MaterialDataBaseFileName = db
                 m.listMaterials.SelectedIndex = 1
                 ' The Yes is queued in DialogAnswers ahead of the click that stores the selected
                 ' Silicon.
                 DialogAnswers.Enqueue(DialogResult.Yes)
                 m.cmdStoreMaterialToDatabase.PerformClick()
                 Settings.MaterialDataBaseFileName = oldDb
                 Dim stored As String = File.ReadAllText(db)
                 Assert.Contains("[" & MatDataBase(0).Name & "]", stored)
                 Assert.Contains("[Silicon]", stored)
                 ' The stored material shows up as the last item of the database menu.
                 Assert.StartsWith("Silicon", m.MatDBContextMenu.Items(m.MatDBContextMenu.Items.Count - 1).Text)
                 MatDBCounter -= 1
                 ' A third one deleted again.
                 m.MatDBContextMenu.Items(0).PerformClick()
                 m.listMaterials.SelectedIndex = 2
                 m.cmdDeleteMaterial.PerformClick()
                 Dim d = SaveAndOpen()
                 Assert.Equal(2, MatInTargetCounter)
                 Assert.True(MaterialsInTarget(0).IsVacuum)
                 Assert.Equal("Silicon", MaterialsInTarget(1).Name)
                 Assert.Equal(14, MaterialsInTarget(1).Elements(0).Z)
                 ' Colours are compared by ToArgb, because Color equality also compares how a
                 ' colour was created, not only its channel values.
                 Assert.Equal(Drawing.Color.FromArgb(255, 10, 20, 30).ToArgb, MaterialsInTarget(1).MatColor.ToArgb)
                 ' Under a comma-decimal locale element data and materials are read and written with points.
                 Dim atoms = MaterialsInTarget(1).DensityAtpCCM
                 Dim culture = Threading.Thread.CurrentThread.CurrentCulture
                 Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                 Try
                     ' Element data and the materials file are read and written again under de-DE;
                     ' the assertions below check that the mass and the atomic density come out
                     ' unchanged by that culture.
                     ReadElementData("elements.dat")
                     StoreMaterialsToFile(Path.Combine(d, "p_mat.in"), MaterialsInTarget, MatInTargetCounter)
                     LoadMaterialsFromFile(Path.Combine(d, "p_mat.in"), MaterialsInTarget, MatInTargetCounter)
                 Finally
                     Threading.Thread.CurrentThread.CurrentCulture = culture
                 End Try
                 Assert.Equal(28.0855, Elements(14).MassAverage, 4)
                 Assert.Equal(28.0855, MaterialsInTarget(1).Elements(0).Mass, 4)
                 Assert.Equal(1, MaterialsInTarget(1).DensityAtpCCM / atoms, 6)
             End Sub)
    End Sub

    <Fact>
    Public Sub CellGridAcceptedDrawnAndReopened()
        OnUI(Sub()
                 TwoMaterialsAndGrid(8, 8, 8)
                 Dim t = Forms.frmTargetStructure
                 t.tabGeometries.SelectedTab = t.tabGeometryStandard
                 With t.dgridCells
                     ' Rows 0 to 2 are x, y and z; column 1 is the cell count, column 2 the cell
                     ' size, column 3 the periodic-boundary box. Here x gets a count of 4 and a
                     ' size of 2.5, y an empty count, and z a tick.
                     .Rows(0).Cells(1).Value = "4"
                     .Rows(1).Cells(1).Value = ""
                     .Rows(2).Cells(1).Value = "3"
                     .Rows(0).Cells(2).Value = "2.5"
                     .Rows(2).Cells(3).Value = True
                 End With
                 ' A structure is marked as created and a Yes is queued for the update. The layout
                 ' picture is cleared so the NotNull check below can only pass if the update draws
                 ' it again.
                 StructureHasBeenCreated = True
                 DialogAnswers.Enqueue(DialogResult.Yes)
                 t.picGridLayout.Image = Nothing
                 t.cmdUpdate.PerformClick()
                 ' An empty count becomes one cell; the ticked box is stored as 1, as its cell edit stores it.
                 Assert.Equal(1, TargetStructure.CellCountY)
                 ' XSize is count times size: 4 × 2.5 = 10.
                 Assert.Equal(10.0, TargetStructure.XSize)
                 Assert.Equal(1, TargetStructure.PBC_Z)
                 Assert.NotNull(t.picGridLayout.Image)
                 ' Saved and reopened under a comma-decimal locale.
                 Dim d = SaveAndOpen(commaDecimal:=True)
                 Dim s As String = File.ReadAllText(Path.Combine(d, "p_struct.in"))
                 Assert.Contains("cell_count_x=4", s)
                 Assert.Contains("cell_size_x=2.5", s)
                 Assert.Contains("periodic_boundary_z=1", s)
                 Assert.Equal("4", CStr(t.dgridCells.Rows(0).Cells(1).Value))
                 Assert.Equal(2.5, TargetStructure.CellSizeX)
                 ' Math.Abs accepts the flag as 1 or -1, since a Boolean True converts to -1 in
                 ' Visual Basic.
                 Assert.Equal(1, Math.Abs(TargetStructure.PBC_Z))
                 ' The box shows ticked: the check box cell holds a Boolean.
                 Assert.Equal(CObj(True), t.dgridCells.Rows(2).Cells(3).Value)
             End Sub)
    End Sub

    <Fact>
    Public Sub GridEditorAssignsCellsAndRegionsAndPastesAOneCellWidePlane()
        OnUI(Sub()
                 ' The grid is one cell along x, three along y and two along z, so composition
                 ' indexes run over (0, 0..2, 0..1) in x, y, z order.
                 TwoMaterialsAndGrid(1, 3, 2)
                 Dim f = Forms.frmObjectBasedTarget
                 f.Show()
                 f.TabControl1.SelectedTab = f.TabPage3
                 SelectPlane(2)
                 f.trackPlaneSelect.Value = 0
                 ' The shown plane is z = 0; its single grid column is x and its rows are y.
                 f.cmdShowPlane.PerformClick()
                 Assert.Equal(1, f.dGridStructure.ColumnCount)
                 f.radSingleCell.Checked = True
                 f.dgridMaterials.CurrentCell = f.dgridMaterials.Rows(1).Cells(0)
                 f.dGridStructure.CurrentCell = f.dGridStructure.Rows(2).Cells(0)
                 ' With material row 1 current, a click on cell (column 0, row 2) writes material
                 ' 1 into (0, 2, 0).
                 Raise(f, "dGridStructure_CellClick", f.dGridStructure, New DataGridViewCellEventArgs(0, 2))
                 Assert.Equal(1, TargetComposition(0, 2, 0))
                 f.cmdCopyPlane.PerformClick()
                 f.trackPlaneSelect.Value = 1
                 ' Copying at z = 0 and pasting at z = 1 repeats the one marked cell: (0, 2, 1)
                 ' becomes 1, while (0, 1, 1) stays 0.
                 f.cmdPastePlane.PerformClick()
                 Assert.Equal(1, TargetComposition(0, 2, 1))
                 ' Region: two cells of the YZ plane at x = 0.
                 f.radYZ.Checked = True
                 f.trackPlaneSelect.Value = 0
                 f.cmdShowPlane.PerformClick()
                 f.radMultiCell.Checked = True
                 f.dGridStructure.ClearSelection()
                 f.dGridStructure.Rows(0).Cells(0).Selected = True
                 f.dGridStructure.Rows(0).Cells(1).Selected = True
                 f.dgridMaterials.CurrentCell = f.dgridMaterials.Rows(1).Cells(0)
                 ' In multi-cell mode, a click on the material list fills every selected cell. In
                 ' the YZ view at x = 0, cells (row 0, column 0) and (row 0, column 1) are y 0 and
                 ' y 1 at z 0, so (0, 0, 0) and (0, 1, 0) become 1.
                 Raise(f, "dgridMaterials_CellClick", f.dgridMaterials, New DataGridViewCellEventArgs(0, 1))
                 Assert.Equal(1, TargetComposition(0, 0, 0))
                 Assert.Equal(1, TargetComposition(0, 1, 0))
                 Dim d = SaveAndOpen()
                 ' Each line of the composition file holds x, y, z and material separated by tabs;
                 ' 0 2 1 1 is the pasted cell.
                 Assert.Contains("0" & vbTab & "2" & vbTab & "1" & vbTab & "1", File.ReadAllText(Path.Combine(d, "p_compo.in")))
                 Assert.Equal(1, TargetComposition(0, 2, 1))
                 Assert.Equal(1, TargetComposition(0, 1, 0))
                 Assert.Equal(0, TargetComposition(0, 2 - 1, 1))
                 ' Single-cell mode is restored before the test ends.
                 f.radSingleCell.Checked = True
             End Sub)
    End Sub

    <Fact>
    Public Sub ObjectsEditedInTheirGridWrittenIntoCellsAndReopened()
        OnUI(Sub()
                 TwoMaterialsAndGrid(4, 4, 4)
                 Dim f = Forms.frmObjectBasedTarget
                 f.Show()
                 f.TabControl1.SelectedTab = f.TabPage1
                 ' The object list is emptied and the list box refilled, so the five objects added
                 ' next take indexes 0 to 4, with the block last and selected.
                 class_TargetObjects.ClearAllObjects()
                 f.UpdateList()
                 For Each item In {f.CylinderToolStripMenuItem, f.SphereToolStripMenuItem, f.TriangularPrismToolStripMenuItem, f.RegularNprismToolStripMenuItem, f.BlockToolStripMenuItem}
                     item.PerformClick()
                     ' Each new object fills the property grid with more than nine rows.
                     Assert.True(f.gridObjectProperties.RowCount > 9)
                 Next
                 Assert.Equal(5, f.lstObjectList.Items.Count)
                 Dim g = f.gridObjectProperties
                 Assert.Equal("block", CStr(g.Rows(0).Cells(1).Value).ToLower)
                 ' Row 3 of the block's properties is its centre x, as .Center_X of 5 after the
                 ' reopen shows.
                 g.Rows(3).Cells(1).Value = "5" : g.Rows(4).Cells(1).Value = "20" : g.Rows(5).Cells(1).Value = "20"
                 g.Rows(g.RowCount - 3).Cells(1).Value = "10" : g.Rows(g.RowCount - 2).Cells(1).Value = "40" : g.Rows(g.RowCount - 1).Cells(1).Value = "40"
                 ' The name is typed into its cell and ended with Return, as a user does.
                 g.CurrentCell = g.Rows(1).Cells(1)
                 g.BeginEdit(True)
                 g.EditingControl.Text = "wall"
                 ' ProcessDialogKey with Enter ends the edit as the Return key does, and DoEvents
                 ' lets the list refresh run before the item is read. The list item is the name
                 ' with a leading space.
                 GetType(DataGridView).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {Keys.Enter})
                 Application.DoEvents()
                 Assert.Equal(" wall", CStr(f.lstObjectList.Items(4)))
                 ' Material by double-click.
                 WhenShown(Of frmMaterialSelector)(Sub(s)
                                                       ' Selector row 1 is material B, which the
                                                       ' double-click writes into the property grid.
                                                       s.dGridMaterials.CurrentCell = s.dGridMaterials.Rows(1).Cells(1)
                                                       s.cmdOK.PerformClick()
                                                   End Sub)
                 g.CurrentCell = g.Rows(2).Cells(1)
                 Raise(f, "gridObjectProperties_CellMouseDoubleClick", g, New DataGridViewCellMouseEventArgs(1, 2, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)))
                 Assert.Equal("B", CStr(g.Rows(2).Cells(1).Value))
                 ' Keys move it, up/down reorder, duplicate and remove.
                 Raise(f, "lstObjectList_KeyUp", f.lstObjectList, New KeyEventArgs(Keys.X))
                 Assert.Equal("15", CStr(g.Rows(3).Cells(1).Value))
                 Raise(f, "lstObjectList_KeyUp", f.lstObjectList, New KeyEventArgs(Keys.X Or Keys.Shift))
                 ' Up takes the block from index 4 to 3 and Down back to 4. Duplicate then adds
                 ' wall_copy at index 5, which Remove deletes again.
                 f.cmdUp.PerformClick()
                 Assert.Equal(3, f.lstObjectList.SelectedIndex)
                 f.cmdDown.PerformClick()
                 f.cmdDuplicate.PerformClick()
                 Assert.Equal(" wall_copy", CStr(f.lstObjectList.Items(5)))
                 f.cmdRemove.PerformClick()
                 ' New objects start inactive; only the block is switched on with its check box,
                 ' while another object is selected.
                 f.lstObjectList.SelectedIndex = 0
                 ' Ticking item 4 while item 0 is selected must activate the block, not the
                 ' selected object.
                 f.lstObjectList.SetItemChecked(4, True)
                 f.cmdCreateTargetGrid.PerformClick()
                 ' Material 1 is written at (0, 1, 1) while (1, 1, 1) stays 0, so the block fills
                 ' only the first column of cells along x.
                 Assert.Equal(1, TargetComposition(0, 1, 1))
                 Assert.Equal(0, TargetComposition(1, 1, 1))
                 SaveAndOpen()
                 ' TargetListPointer is 5: the five objects remain, with the duplicate gone.
                 Assert.Equal(5, class_TargetObjects.TargetListPointer)
                 With class_TargetObjects.ListOfTargetObjects(4)
                     Assert.Equal("wall", .ObjectName)
                     Assert.Equal(5.0, .Center_X)
                     Assert.Equal(1, .ObjectMaterial)
                     Assert.True(.ObjectIsActive)
                 End With
                 Assert.False(class_TargetObjects.ListOfTargetObjects(0).ObjectIsActive)
                 Assert.Equal({4}, f.lstObjectList.CheckedIndices.Cast(Of Integer).ToArray)
                 ' A vacuum block spans the whole target.
                 MaterialsInTarget(0).IsVacuum = True
                 ' The vacuum block is added at index 5 with material 0, the vacuum, and spans the
                 ' 4-cell grid: 4 × 10 = 40 in x.
                 f.cmdCreateVac.PerformClick()
                 With CType(class_TargetObjects.ListOfTargetObjects(5), TargetObjectBlock)
                     Assert.Equal(0, .ObjectMaterial)
                     Assert.Equal(40.0, .X_Size)
                 End With
             End Sub)
    End Sub

    <Fact>
    Public Sub ThreeDViewsRedrawFromTheirSliders()
        OnUI(Sub()
                 TwoMaterialsAndGrid(3, 3, 3)
                 TargetComposition(1, 1, 1) = 1
                 Dim f = Forms.frmObjectBasedTarget
                 f.Show()
                 f.TabControl1.SelectedTab = f.TabPage4
                 ' Each picture is encoded as PNG and then Base64, so two renderings can be
                 ' compared as strings.
                 Dim shot = Function(p As PictureBox)
                                Using ms As New MemoryStream
                                    p.Image.Save(ms, Drawing.Imaging.ImageFormat.Png)
                                    Return Convert.ToBase64String(ms.ToArray)
                                End Using
                            End Function
                 f.cmdDrawBlocks.PerformClick()
                 Dim before = shot(f.pic3dBlockView)
                 f.chkBLocksAutoRedraw.Checked = True
                 ' The slider is moved to whichever end it is not at, so its value always changes;
                 ' with auto-redraw on, that change alone must redraw the view.
                 f.trackBlockAzi.Value = If(f.trackBlockAzi.Value = f.trackBlockAzi.Minimum, f.trackBlockAzi.Maximum, f.trackBlockAzi.Minimum)
                 Assert.NotEqual(before, shot(f.pic3dBlockView))
                 ' A highlighted plane adds its outline.
                 before = shot(f.pic3dBlockView)
                 f.UpdateBlockView(-1, -1, 1)
                 Assert.NotEqual(before, shot(f.pic3dBlockView))
                 ' A camera looking straight along -y gets plane vectors.
                 Dim cam As mod3DView.CameraView
                 cam.Direc = {0.0, -1.0, 0.0}
                 ConstructCameraPlaneVectors(cam)
                 ' For this direction, the first component of both plane vectors must be a number,
                 ' not NaN.
                 Assert.False(Double.IsNaN(cam.PlaneX(0)) Or Double.IsNaN(cam.PlaneY(0)))
                 f.TabControl1.SelectedTab = f.TabPage1
                 f.chkAutoUpdateObjectView.Checked = True
                 ' The same slider move is used for the object view, with its auto-update switched
                 ' on.
                 f.trackCameraAzi.Value = If(f.trackCameraAzi.Value = f.trackCameraAzi.Minimum, f.trackCameraAzi.Maximum, f.trackCameraAzi.Minimum)
                 Assert.NotNull(f.picObject3dView.Image)
             End Sub)
    End Sub

    <Fact>
    Public Sub SpecialGeometrySavedWithItsFileAndReselectedOnOpen()
        OnUI(Sub()
                 Dim geo = class_special_geometries.SpecialGeometryObject
                 ' All three special geometries must be registered before the test drives them.
                 Assert.True(class_special_geometries.SpecialGeometryExists(SpecialGeometries.Nanowire) AndAlso class_special_geometries.SpecialGeometryExists(SpecialGeometries.Nanoparticle) AndAlso class_special_geometries.SpecialGeometryExists(SpecialGeometries.TriangleFilter))
                 TwoMaterialsAndGrid(8, 8, 8)
                 ' The user enters the nanowire tab and changes its diameter.
                 Forms.frmTargetStructure.tabGeometries.SelectTab(geo(SpecialGeometries.Nanowire).ControlTabPage)
                 ' The tab is selected and its enter handler is also called directly, which sets
                 ' TargetStructure.SpecialGeometry.
                 geo(SpecialGeometries.Nanowire).TabPageEnterHandler(geo(SpecialGeometries.Nanowire).ControlTabPage, EventArgs.Empty)
                 Assert.True(TargetStructure.SpecialGeometry)
                 ' Row 0 of the nanowire grid is its diameter; it is written to nw_structure.in in
                 ' WorkDir and as GUI_SG_NW_diameter in p_struct.in.
                 geo(SpecialGeometries.Nanowire).dGrid.Rows(0).Cells(1).Value = "60"
                 ' The tab order is captured so the test can check that the reopen does not
                 ' reorder the pages.
                 Dim order = Forms.frmTargetStructure.tabGeometries.TabPages.Cast(Of TabPage).ToArray
                 Dim d = SaveAndOpen()
                 ' Its page is shown, the tabs in their order.
                 Assert.Equal(order, Forms.frmTargetStructure.tabGeometries.TabPages.Cast(Of TabPage).ToArray)
                 Assert.Same(geo(SpecialGeometries.Nanowire).ControlTabPage, Forms.frmTargetStructure.tabGeometries.SelectedTab)
                 Assert.Contains("NW_diameter=60", File.ReadAllText(Path.Combine(WorkDir, "nw_structure.in")))
                 Dim s As String = File.ReadAllText(Path.Combine(d, "p_struct.in"))
                 Assert.Contains("special_geometry=1", s)
                 Assert.Contains("GUI_SG_NW_diameter=60", s)
                 Assert.Same(geo(SpecialGeometries.Nanowire), class_special_geometries.TheSpecialGeometry)
                 Assert.True(TargetStructure.SpecialGeometry)
                 Assert.Equal("60", CStr(geo(SpecialGeometries.Nanowire).dGrid.Rows(0).Cells(1).Value))
                 ' The nanoparticle has its own index; back on the standard tab the flag is cleared.
                 geo(SpecialGeometries.Nanoparticle).TabPageEnterHandler(geo(SpecialGeometries.Nanoparticle).ControlTabPage, EventArgs.Empty)
                 Assert.Equal(Of Integer)(SpecialGeometries.Nanoparticle, class_special_geometries.SelectedGeometry)
                 Forms.frmTargetStructure.tabGeometries.SelectedTab = Forms.frmTargetStructure.tabGeometryStandard
                 ' The standard handler clears the flag, so the next save writes
                 ' special_geometry=0 and the reopen selects the standard geometry.
                 geo(SpecialGeometries.Standard).TabPageEnterHandler(Nothing, EventArgs.Empty)
                 Assert.False(TargetStructure.SpecialGeometry)
                 d = SaveAndOpen()
                 Assert.Contains("special_geometry=0", File.ReadAllText(Path.Combine(d, "p_struct.in")))
                 Assert.Same(geo(SpecialGeometries.Standard), class_special_geometries.TheSpecialGeometry)
             End Sub)
    End Sub
End Class
