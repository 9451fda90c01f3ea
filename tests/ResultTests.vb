Imports System.Diagnostics
Imports System.Drawing

''' <summary>
''' Result jobs on files that the simulator stand-in wrote for a project the program loaded.
''' </summary>
Public Class ResultTests
    ''' <summary>Writes a 10x4x3 project (Si in x &lt; 5, SiO2 behind), loads it with the program's
    ''' LoadProject and runs the stand-in once per energy as Runner.bat does. Returns the output base.</summary>
    Private Function MakeRun(ByVal name As String, ByVal energies As String, Optional ByVal extra As String = "", Optional ByVal exe As String = "iradina.exe") As String
        ' A fresh temporary folder per test name; deleting a leftover from an earlier run keeps
        ' old output files out of the loader's list.
        Dim d = Path.Combine(Path.GetTempPath(), "iraui-res-" & name)
        If Directory.Exists(d) Then Directory.Delete(d, True)
        Directory.CreateDirectory(Path.Combine(d, "out"))
        ' The output base is out\ plus the upper-cased name and "1", so "eloader" gives
        ' ...\out\ELOADER1; every result file name starts with this base.
        Dim b = Path.Combine(d, "out", name.ToUpper & "1"), cfg = Path.Combine(d, "p.in")
        ' 10 x 4 x 3 cells of 4 x 2 x 2, so the target spans 40 in x, 8 in y and 6 in z.
        File.WriteAllText(Path.Combine(d, "struct.in"), "cell_count_x=10" & vbLf & "cell_count_y=4" & vbLf & "cell_count_z=3" & vbLf & "cell_size_x=4" & vbLf & "cell_size_y=2" & vbLf & "cell_size_z=2" & vbLf & "CompositionFileName=" & Path.Combine(d, "comp.in") & vbLf)
        ' Materials are indexed in file order: Si is material 0 and SiO2 is material 1, whose
        ' elements are O (index 0) and Si (index 1).
        File.WriteAllText(Path.Combine(d, "mat.in"), "[Si]" & vbLf & "Density=5e22" & vbLf & "ElementCount=1" & vbLf & "ElementsZ=14" & vbLf & "ElementsM=28.0855" & vbLf & "ElementsConc=1" & vbLf & "ElementsDispEnergy=15" & vbLf &
                          "[SiO2]" & vbLf & "Density=6e22" & vbLf & "ElementCount=2" & vbLf & "ElementsZ=8,14" & vbLf & "ElementsM=15.999,28.0855" & vbLf & "ElementsConc=2,1" & vbLf & "ElementsDispEnergy=20,15" & vbLf)
        Dim comp As New System.Text.StringBuilder
        For x = 0 To 9 : For y = 0 To 3 : For z = 0 To 2
                    comp.AppendLine(x & vbTab & y & vbTab & z & vbTab & If(x < 5, 0, 1))
                Next : Next : Next
        File.WriteAllText(Path.Combine(d, "comp.in"), comp.ToString)
        ' The energies are in keV. ionE0 takes the first one times 1000, so "5" writes ionE0=5000.
        Dim e = Split(energies, ",")
        Dim text = "GUI_ProjectName=" & name & vbLf & "max_no_ions=200" & vbLf & "ionZ=5" & vbLf & "ionM=11" & vbLf & "ion_vx=1" & vbLf & "seed1=3" & vbLf & "ionE0=" & Val(e(0)) * 1000 & vbLf & "OutputFileBaseName=" & b & vbLf &
            "MaterialsFileName=" & Path.Combine(d, "mat.in") & vbLf & "TargetstructureFileName=" & Path.Combine(d, "struct.in") & vbLf &
            "GUI_UseMultipleEnergies=" & If(e.Length > 1, 1, 0) & vbLf & "GUI_MultiEnergies=" & energies & vbLf & extra
        File.WriteAllText(cfg, text)
        ' LoadProject runs on the UI thread, so the program's Project holds this config before any
        ' output exists.
        OnUI(Sub()
                 Project.FileName = cfg
                 LoadProject(Project)
             End Sub)
        ' Single energy: p.in runs as written and the output lands at the base b itself.
        For Each en In e
            Dim c = cfg
            ' With several energies, each one gets a config copy with its own ionE0 and base. For
            ' "5,10" this writes p.inE10 with ionE0=10000 and base ...ESUM1E10. The Replace only
            ' matches because the text is formatted the same way as when the config was written.
            If e.Length > 1 Then
                c = cfg & "E" & en
                File.WriteAllText(c, text.Replace("ionE0=" & Val(e(0)) * 1000, "ionE0=" & Val(en) * 1000).Replace("OutputFileBaseName=" & b, "OutputFileBaseName=" & b & "E" & en))
            End If
            ' For diradina.exe, iradina.exe first runs with -conv and ira_elem_input.temp. That
            ' relative name resolves in WorkDir, which Stub makes the working directory, and
            ' diradina.exe then gets it as its config.
            If exe = "diradina.exe" Then Stub("iradina.exe", "-c " & c & " -conv ira_elem_input.temp") : c = "ira_elem_input.temp"
            Stub(exe, "-c " & c)
        Next
        ' The base has no energy suffix; multi-energy files sit at b & "E" & energy.
        Return b
    End Function

    Private Sub Stub(ByVal exe As String, ByVal args As String)
        ' The executable is taken from WorkDir and runs there, without the shell, so its output
        ' can be redirected.
        Dim p = Process.Start(New ProcessStartInfo(Path.Combine(WorkDir, exe), args) With {.UseShellExecute = False, .WorkingDirectory = WorkDir, .RedirectStandardOutput = True})
        ' Reading stdout to the end before WaitForExit keeps a full pipe buffer from blocking the
        ' child while the test waits on it.
        p.StandardOutput.ReadToEnd() : p.WaitForExit()
        ' A non-zero exit code fails the test before any result is looked at.
        Assert.Equal(0, p.ExitCode)
    End Sub

    ''' <summary>Update in the loader, select the row of a file and load it as a user does.</summary>
    Private Function LoadRow(ByVal fileName As String) As class_ResultArray
        With Forms.frmResultLoader
            ' Update rescans the output folder, so files written after the loader was last filled
            ' are listed.
            .cmdUpdate.PerformClick()
            ' Loaded arrays take consecutive slots from NextFreeArray, so the first new array
            ' lands at the count read here.
            Dim n = class_ResultArray.NextFreeArray
            .dGridAvailableFiles.ClearSelection()
            For Each r As DataGridViewRow In .dGridAvailableFiles.Rows
                ' Exactly one row ends up selected, the one with this file name; all others are
                ' explicitly deselected.
                r.Selected = (r.Cells("Filename").Value = fileName)
            Next
            .cmdLoadSelectedResults.PerformClick()
            ' If the counter did not grow, nothing was loaded and Nothing is returned.
            Return If(class_ResultArray.NextFreeArray > n, class_ResultArray.ListOfResultArrays(n), Nothing)
        End With
    End Function

    Private Function FileValues(ByVal f As String) As Double()
        ' The value is the fourth space-separated field of each line, in file order. Val ignores
        ' the culture, so '.' decimals are read the same everywhere.
        Return File.ReadAllLines(f).Select(Function(l) Val(l.Split(" "c)(3))).ToArray()
    End Function

    <Fact>
    Public Sub LoaderListsFilesAndLoadsSelectedRowsIntoWindows()
        Dim b = MakeRun("eloader", "5")
        OnUI(Sub()
                 ' mat1.elem1 is 0-based: material 1 is SiO2 and its element 1 is Si (Z = 14). The
                 ' grid must show "SiO2" and "Silicon" for it.
                 Dim a = LoadRow("ELOADER1.int.z14.m28.086.mat1.elem1")
                 Dim row = Forms.frmResultLoader.dGridAvailableFiles.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("Filename").Value = "ELOADER1.int.z14.m28.086.mat1.elem1")
                 ' single-energy project: energy from ionE0, not from the "1" of the base name
                 Assert.Equal({"5", "Interstitials", "SiO2", "Silicon"}, {row.Cells("Energy").Value, row.Cells("Arraytype").Value, row.Cells("Material").Value, row.Cells("Element").Value})
                 ' The loaded array must hold the file's values in the file's own cell order.
                 Dim v = FileValues(b & ".int.z14.m28.086.mat1.elem1")
                 Assert.Equal(v, CType(a, class_ResultArray_NormalData).DataArray)
                 Assert.True(a.MyWindow.Visible)
                 Assert.Equal(class_ResultArray.ArrayTypes.AT_INTERSTITIALS, a.ArrayType)
                 ' nothing selected: nothing is loaded
                 Dim n = class_ResultArray.NextFreeArray
                 Forms.frmResultLoader.dGridAvailableFiles.ClearSelection()
                 Forms.frmResultLoader.cmdLoadSelectedResults.PerformClick()
                 Assert.Equal(n, class_ResultArray.NextFreeArray)
                 ' The window is closed so later tests start without this array's window.
                 a.MyWindow.Close()
             End Sub)
    End Sub
    <Fact>
    Public Sub ColourMapEditorOkAppliesAPresetAndCancelKeepsTheOldMap()
        MakeRun("cmap", "5")
        OnUI(Sub()
                 ' ToArray copies the colours, so the later comparison is not made against a map
                 ' changed in place.
                 Dim a = LoadRow("CMAP1.vac.sum"), old = a.ColorMap.Colors.ToArray(), ok = False
                 ' while the editor is open: the rainbow preset, then Cancel (first) or OK
                 Dim t As New Windows.Forms.Timer With {.Interval = 50}
                 ' The test relies on this: the timer's ticks reach the editor while the
                 ' cmdCustomScale click waits for the editor to close.
                 AddHandler t.Tick, Sub()
                                        Dim f = Application.OpenForms.OfType(Of frmColorMapEditor).FirstOrDefault
                                        ' Ticks before the editor has opened do nothing.
                                        If f Is Nothing Then Return
                                        f.RainbowJetToolStripMenuItem.PerformClick()
                                        If ok Then f.cmdOK.PerformClick() Else f.cmdCancel.PerformClick()
                                    End Sub
                 t.Start()
                 ' Cancel must leave the map as it was, even though the preset was clicked.
                 Forms.frmResultDisplayToolBox.cmdCustomScale.PerformClick()
                 Assert.Equal(old, a.ColorMap.Colors)
                 ok = True
                 Forms.frmResultDisplayToolBox.cmdCustomScale.PerformClick()
                 ' Stopping the timer keeps it from pressing buttons in any later editor.
                 t.Stop()
                 ' The rainbow preset leaves a map of 7 colours.
                 Assert.Equal(7, a.ColorMap.Colors.Length)
                 a.MyWindow.Close()
             End Sub)
    End Sub

    '''<summary>Colour of the display pixel at the centre of cell (x, y) of the shown XY plane.</summary>
    Private Function CellColor(ByVal a As class_ResultArray_NormalData, ByVal x As Integer, ByVal y As Integer) As Color
        Dim t As PointF
        ' This is the cell centre in target units. Cell (2, 1) with sizes 4 and 2 gives (10, 3),
        ' which ConvertCoordsToTarget turns into a pixel of BMP. The plane drawn is the one last
        ' displayed.
        a.ResultImage.ConvertCoordsToTarget(New PointF((x + 0.5) * a.Cell_Size(0), (y + 0.5) * a.Cell_Size(1)), t)
        Return a.ResultImage.BMP.GetPixel(CInt(t.X), CInt(t.Y))
    End Function

    Private Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        ' Protected On... methods of Control are found by reflection on the Control type and
        ' invoked. The handlers of the event then run as they would for a real key or mouse
        ' action.
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Private Function MouseAt(ByVal a As class_ResultArray_NormalData, ByVal x As Double, ByVal y As Double) As MouseEventArgs
        Dim t As PointF
        a.ResultImage.ConvertCoordsToTarget(New PointF(x, y), t)
        ' A single left click at the converted pixel, with no wheel delta; x and y are in target
        ' units.
        Return New MouseEventArgs(MouseButtons.Left, 1, CInt(t.X), CInt(t.Y), 0)
    End Function

    <Fact>
    Public Sub DisplayWindowShowsFileValuesAsColoursPointInfoAndColourBar()
        Dim b = MakeRun("display", "5")
        OnUI(Sub()
                 Dim a As class_ResultArray_NormalData = LoadRow("DISPLAY1.vac.sum")
                 ' k is the linear index of the largest value (the first one on ties), decoded
                 ' with the x*12 + y*3 + z layout.
                 Dim v = FileValues(b & ".vac.sum"), k = Array.IndexOf(v, v.Max)
                 ' the colour bar of a newly loaded array is drawn
                 Dim bar As Bitmap = Forms.frmResultDisplayToolBox.picBoxHistogram.Image
                 Dim barCols As New HashSet(Of Integer)
                 ' One pixel row near the bottom of the histogram image is sampled across its
                 ' whole width.
                 For x = 0 To bar.Width - 1 : barCols.Add(bar.GetPixel(x, bar.Height - 2).ToArgb) : Next
                 Assert.Contains(a.ColorMap.Colors(0).ToArgb, barCols)
                 ' More than 20 distinct colours shows a gradient rather than a blank or
                 ' single-coloured bar.
                 Assert.True(barCols.Count > 20, "colour bar has " & barCols.Count & " colours")
                 ' the slice holding the largest value, shown with the toolbox's Display plane
                 a.SelectedThirdIndex = k Mod 3
                 Forms.frmResultDisplayToolBox.cmdDisplayPlane.PerformClick()
                 Assert.Equal(a.ColorMap.ColorLast.ToArgb, CellColor(a, k \ 12, (k \ 3) Mod 4).ToArgb)
                 ' The first cell holding 0 must be drawn in the map's first colour once its slice
                 ' is shown.
                 Dim z = Array.IndexOf(v, 0.0)
                 a.SelectedThirdIndex = z Mod 3
                 Forms.frmResultDisplayToolBox.cmdDisplayPlane.PerformClick()
                 Assert.Equal(a.ColorMap.Colors(0).ToArgb, CellColor(a, z \ 12, (z \ 3) Mod 4).ToArgb)
                 ' point info under the mouse
                 Raise(a.MyWindow.picDisplay, "OnMouseMove", MouseAt(a, 4 * (k \ 12) + 2, 2 * ((k \ 3) Mod 4) + 1))
                 a.SelectedThirdIndex = k Mod 3
                 ' The second move comes after SelectedThirdIndex is switched back without a
                 ' redraw. The point info must read slice k Mod 3 and end with v(k) in g4 format.
                 Raise(a.MyWindow.picDisplay, "OnMouseMove", MouseAt(a, 4 * (k \ 12) + 2, 2 * ((k \ 3) Mod 4) + 1))
                 Assert.EndsWith(v(k).ToString("g4"), Forms.frmResultDisplayToolBox.lblPointData.Text)
                 Assert.Equal(v.Max.ToString("g4"), Forms.frmResultDisplayToolBox.lblMax.Text)
                 ' each slice's histogram counts its 40 cells
                 Assert.Equal(40, a.ColorMap.ColorHistogram.Sum)
                 a.MyWindow.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ToolboxLogScaleAltZoomOutRenameAndProperties()
        MakeRun("toolbox", "5")
        OnUI(Sub()
                 Dim a As class_ResultArray_NormalData = LoadRow("TOOLBOX1.vac.sum")
                 Forms.frmResultDisplayToolBox.chkLogScale.Checked = True
                 Dim cols As New HashSet(Of Integer)
                 ' All 40 cells of the shown slice are sampled. More than 5 colours on log scale
                 ' shows that the small values are spread over the map.
                 For x = 0 To 9 : For y = 0 To 3 : cols.Add(CellColor(a, x, y).ToArgb) : Next : Next
                 Assert.True(cols.Count > 5, "log scale gives " & cols.Count & " colours")
                 Forms.frmResultDisplayToolBox.chkLogScale.Checked = False
                 ' zoom in with Ctrl + drag, out with Alt + drag
                 Raise(a.MyWindow, "OnKeyDown", New KeyEventArgs(Keys.ControlKey Or Keys.Control))
                 Raise(a.MyWindow.picDisplay, "OnMouseDown", MouseAt(a, 4, 2))
                 Raise(a.MyWindow.picDisplay, "OnMouseUp", MouseAt(a, 20, 6))
                 ' A corner distance of 1.0 is the full view the test expects after zooming out;
                 ' zooming in must change it.
                 Assert.NotEqual(1.0F, a.ResultImage.ZoomTopRight.X - a.ResultImage.ZoomBottomLeft.X)
                 ' Keys.Menu is the Alt key; an Alt drag must restore the full width.
                 Raise(a.MyWindow, "OnKeyDown", New KeyEventArgs(Keys.Menu Or Keys.Alt))
                 Raise(a.MyWindow.picDisplay, "OnMouseDown", MouseAt(a, 10, 4))
                 Raise(a.MyWindow.picDisplay, "OnMouseUp", MouseAt(a, 12, 4))
                 Assert.Equal(1.0F, a.ResultImage.ZoomTopRight.X - a.ResultImage.ZoomBottomLeft.X)
                 ' F2 cancelled gives "none"; F4 shows the toolbox
                 DialogAnswers.Enqueue(DialogResult.Cancel)
                 Raise(a.MyWindow, "OnKeyUp", New KeyEventArgs(Keys.F2))
                 Assert.Equal("none", a.MyWindow.Text)
                 Raise(a.MyWindow, "OnKeyUp", New KeyEventArgs(Keys.F4))
                 Assert.True(Forms.frmResultDisplayToolBox.Visible)
                 a.MyWindow.Close()
             End Sub)
    End Sub
    <Fact>
    Public Sub LineProfilesAndExportsWriteTheFileValues()
        Dim b = MakeRun("profile", "5")
        Dim d = Path.GetDirectoryName(b)
        OnUI(Sub()
                 Dim a As class_ResultArray_NormalData = LoadRow("PROFILE1.vac.sum")
                 Dim v = FileValues(b & ".vac.sum"), red = Color.Red.ToArgb
                 ' This counts the image columns that contain at least one pure red pixel, the
                 ' colour the profile is drawn in.
                 Dim reds = Function() Enumerable.Range(0, a.ResultImage.BMP.Width).Count(Function(x) Enumerable.Range(0, a.ResultImage.BMP.Height).Any(Function(y) a.ResultImage.BMP.GetPixel(x, y).ToArgb = red))
                 ' simple profile on a click into the first row of the plane
                 Settings.PlotSimpleLineProfileOnClick = True
                 ' (10, 1) lies in cell x = 2, y = 0. The profile must cover more than half of the
                 ' image's columns.
                 Raise(a.MyWindow.picDisplay, "OnMouseClick", MouseAt(a, 10, 1))
                 Settings.PlotSimpleLineProfileOnClick = False
                 Assert.True(reds() > a.ResultImage.BMP.Width \ 2, "profile drawn over " & reds() & " columns")
                 ' exports of line (row y = 0 of slice z = 0), plane and 3D array
                 a.ExportLineProfile(Path.Combine(d, "line.txt"))
                 a.ExportPlane(Path.Combine(d, "plane.txt"))
                 a.Export3DArray(Path.Combine(d, "all.txt"))
                 ' The line export is row y = 0 of slice z = 0, so its values are v(x*12) for x =
                 ' 0 to 9.
                 Assert.Equal(Enumerable.Range(0, 10).Select(Function(x) v(x * 12)), File.ReadAllLines(Path.Combine(d, "line.txt")).Select(Function(l) Val(l)))
                 ' Each plane line is tab-separated x, y and value. With z = 0, the value must be
                 ' v(x*12 + y*3) for all 40 cells.
                 Dim plane = File.ReadAllLines(Path.Combine(d, "plane.txt")).Select(Function(l) l.Split(vbTab(0))).ToArray()
                 Assert.Equal(40, plane.Length)
                 Assert.All(plane, Sub(f) Assert.Equal(v(Val(f(0)) * 12 + Val(f(1)) * 3), Val(f(2))))
                 ' The 3D export keeps the file's cell order, with the value in its fourth tab
                 ' field.
                 Assert.Equal(v, File.ReadAllLines(Path.Combine(d, "all.txt")).Select(Function(l) Val(l.Split(vbTab(0))(3))))
                 ' two-point profile (toolbox button, drag) along row y = 1 into a line-profile window
                 Forms.frmResultDisplayToolBox.cmdCreateLineProfile.PerformClick()
                 ' y = 3 lies in row y = 1, so the profile runs from cell 0 to cell 9 of that row,
                 ' read as v(x*12 + 3).
                 Raise(a.MyWindow.picDisplay, "OnMouseDown", MouseAt(a, 1, 3))
                 Raise(a.MyWindow.picDisplay, "OnMouseUp", MouseAt(a, 39, 3))
                 ' The newest slot holds the profile array that the drag created.
                 Dim lp = class_ResultArray.ListOfResultArrays(class_ResultArray.NextFreeArray - 1)
                 Assert.IsType(Of class_ResultArray_LineProfile)(lp)
                 lp.ExportLineProfile(Path.Combine(d, "lp.txt"))
                 Dim row = Enumerable.Range(0, 10).Select(Function(x) v(x * 12 + 3)).ToArray()
                 ' Lines starting with "#" are skipped; the value is the second tab field.
                 Dim lpv = File.ReadAllLines(Path.Combine(d, "lp.txt")).Where(Function(l) Not l.StartsWith("#")).Select(Function(l) Val(l.Split(vbTab(0))(1))).ToArray()
                 ' There are 100 samples. The first, at x = 1, lies in cell 0, and because the
                 ' samples fall in every cell, the row's maximum is among them.
                 Assert.Equal(100, lpv.Length)
                 Assert.Equal(row(0), lpv(0))
                 Assert.Equal(row.Max, lpv.Max)
                 lp.MyWindow.Close()
                 a.MyWindow.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub ArrayMathGivesTheArithmeticAndDrawsLargeValues()
        MakeRun("math", "5")
        OnUI(Sub()
                 Dim a1 As class_ResultArray_NormalData = LoadRow("MATH1.vac.sum")
                 Dim a2 As class_ResultArray_NormalData = LoadRow("MATH1.ions.total")
                 a1.MyWindow.ArrayMathToolStripMenuItem.PerformClick()
                 With Forms.frmToolBoxArrayMath
                     ' Combo entries begin with the array's index, which Val reads up to the first
                     ' non-numeric character.
                     .cmbArrayA.SelectedItem = .cmbArrayA.Items.Cast(Of String).First(Function(t) Val(t) = a1.myIndex)
                     .cmbArrayB.SelectedItem = .cmbArrayB.Items.Cast(Of String).First(Function(t) Val(t) = a2.myIndex)
                     ' Setting SelectedIndex from the enum value relies on the list being in enum
                     ' order.
                     .cmbOperation.SelectedIndex = class_ResultArray.MathOperations.AplusBtimesC
                     .txtFactor.Text = "1e9"
                     .cmdCalculate.PerformClick()
                 End With
                 Dim r As class_ResultArray_NormalData = class_ResultArray.ListOfResultArrays(class_ResultArray.NextFreeArray - 1)
                 ' With factor 1e9 the result is A + B * 1e9, cell by cell.
                 Assert.Equal(a1.DataArray.Zip(a2.DataArray, Function(x, y) x + y * 1000000000.0), r.DataArray)
                 Assert.Equal(class_ResultArray.ArrayTypes.AT_CALCULATED, r.ArrayType)
                 ' values past 2.1e9 still give a colour bar
                 Dim bar As Bitmap = r.ColorScaleSystem.BMP
                 ' More than half the columns of the result's own colour bar must differ.
                 Assert.True(Enumerable.Range(0, bar.Width).Select(Function(x) bar.GetPixel(x, bar.Height - 2).ToArgb).Distinct.Count > bar.Width \ 2)
                 r.MyWindow.Close() : a2.MyWindow.Close() : a1.MyWindow.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub EnergySumWeightsEachEnergyAndKeepsTheRowLabels()
        ' Two energies give files ESUM1E5.* and ESUM1E10.* next to the base.
        Dim b = MakeRun("esum", "5,10")
        Dim pick As DataGridViewRow = Nothing
        OnUI(Sub()
                 With Forms.frmResultLoader
                     .cmdUpdate.PerformClick()
                     ' sorted, so grid rows and file indices differ
                     .dGridAvailableFiles.Sort(.dGridAvailableFiles.Columns("FileName"), System.ComponentModel.ListSortDirection.Descending)
                     .dGridAvailableFiles.ClearSelection()
                     ' an oxygen file whose file index is the row of another element
                     Dim rows = .dGridAvailableFiles.Rows
                     ' This picks an oxygen (z8) file of the 5 keV run whose Index cell, read as a
                     ' grid row, points at a row of another element. Loading by grid row instead
                     ' of file index would give the wrong element.
                     pick = rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("FileName").Value Like "ESUM1E5.*.z8.*" AndAlso rows(r.Cells("Index").Value).Cells("Element").Value <> "Oxygen")
                     pick.Selected = True
                     .cmdLoadSelectedResults.PerformClick()
                 End With
                 ' The newest slot is the single array just loaded; its Array math opens the
                 ' toolbox for it.
                 Dim one = class_ResultArray.ListOfResultArrays(class_ResultArray.NextFreeArray - 1)
                 one.MyWindow.ArrayMathToolStripMenuItem.PerformClick()
                 ' Energy row 0 gets weight 2 and row 1 weight 3, so the sum must be 2*E5 + 3*E10
                 ' per cell.
                 Forms.frmToolBoxArrayMath.dGridEnergy.Rows(0).Cells(1).Value = "2"
                 Forms.frmToolBoxArrayMath.dGridEnergy.Rows(1).Cells(1).Value = "3"
                 Forms.frmToolBoxArrayMath.cmdCreateNewArray.PerformClick()
                 Dim s As class_ResultArray_NormalData = class_ResultArray.LastCreatedEnergySumArray
                 ' Mid from position 8 drops the seven characters "ESUM1E5", leaving the suffix
                 ' such as ".int.z8...". That suffix then names the matching file of each energy.
                 Dim f = Mid(pick.Cells("FileName").Value, 8), f5 = FileValues(b & "E5" & f), f10 = FileValues(b & "E10" & f)
                 Assert.Equal(f5.Zip(f10, Function(x, y) 2 * x + 3 * y), s.DataArray)
                 ' The summed array keeps the material and element labels of the picked file.
                 Assert.Equal({"SiO2", "Oxygen"}, {s.MaterialName, s.ElementName})
                 ' "Create new array" unticked: the same array sums the implanted ions and is titled so
                 For Each r As DataGridViewRow In Forms.frmResultLoader.dGridAvailableFiles.Rows
                     r.Selected = (r.Cells("FileName").Value = "ESUM1E5.ions.total")
                 Next
                 Forms.frmToolBoxArrayMath.cmdCreateNewArray.PerformClick()
                 ' The second press with the ions file selected must refill the same array object,
                 ' not make a new one.
                 Assert.Same(s, class_ResultArray.LastCreatedEnergySumArray)
                 Assert.StartsWith("Ions, Material: , Element: ions", s.MyWindow.Text)
                 ' weights are stored, and the old analyzer's file names built, with '.' under a comma-decimal culture
                 Forms.frmToolBoxArrayMath.dGridEnergy.Rows(0).Cells(1).Value = "2.5"
                 Dim c = Threading.Thread.CurrentThread.CurrentCulture
                 ' de-DE uses a decimal comma. The weight string and the file names must still use
                 ' '.'.
                 Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                 Try
                     ' Weights are joined with '|' and end with one, for example "2.5|3|".
                     Assert.Equal("2.5|3|", CreateEnergyFactorString(Forms.frmToolBoxArrayMath.dGridEnergy))
                     SetConfigSetting("GUI_MultipleEnergyFactors", "2.5|3|", Project.ConfigFile)
                     ' Reading the stored factors back must give "2.5" again in the grid under
                     ' this culture.
                     Forms.frmToolBoxArrayMath.UpdateEnergies(True)
                     Assert.Equal("2.5", Forms.frmToolBoxArrayMath.dGridEnergy.Rows(0).Cells(1).Value)
                     ' The setting is emptied again so later tests start without stored weights.
                     SetConfigSetting("GUI_MultipleEnergyFactors", "", Project.ConfigFile)
                     Assert.Contains(".m28.086.", modResults.CreateFileName("b", "5", "int", 0, 0, False, False))
                 Finally
                     ' Restoring in Finally keeps a failed assertion from leaving the thread in
                     ' de-DE for later tests.
                     Threading.Thread.CurrentThread.CurrentCulture = c
                 End Try
                 s.MyWindow.Close() : one.MyWindow.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub IonPathsAreDrawnInColoursOfTheirEnergy()
        ' These extra lines make the run store ion paths, with store_path_limit=20.
        MakeRun("paths", "5", "store_ion_paths=1" & vbLf & "store_path_limit=20" & vbLf)
        OnUI(Sub()
                 Dim a = LoadRow("PATHS1.ionpaths")
                 Assert.IsType(Of class_ResultArray_Paths)(a)
                 Dim bmp = a.ResultImage.BMP, cols As New HashSet(Of Integer)
                 ' Every second pixel in both directions is sampled. More than 5 colours shows
                 ' paths of different energies.
                 For x = 0 To bmp.Width - 1 Step 2 : For y = 0 To bmp.Height - 1 Step 2 : cols.Add(bmp.GetPixel(x, y).ToArgb) : Next : Next
                 Assert.True(cols.Count > 5, "paths drawn in " & cols.Count & " colours")
                 ' the colour bar is drawn although paths fill no histogram
                 Dim bar As Bitmap = Forms.frmResultDisplayToolBox.picBoxHistogram.Image, barCols As New HashSet(Of Integer)
                 ' Pixel row 2 of the histogram image is sampled; it must hold more than 20
                 ' colours.
                 For x = 0 To bar.Width - 1 : barCols.Add(bar.GetPixel(x, 2).ToArgb) : Next
                 Assert.True(barCols.Count > 20, "colour bar has " & barCols.Count & " colours")
                 ' a comma-decimal system reads the file's energies alike
                 Dim culture = Threading.Thread.CurrentThread.CurrentCulture, deCols As New HashSet(Of Integer)
                 Try
                     Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                     ' The plane is redrawn with the thread in de-DE, where the comma is the
                     ' decimal separator.
                     a.DisplayPlane()
                 Finally
                     Threading.Thread.CurrentThread.CurrentCulture = culture
                 End Try
                 ' The image is read again through a.ResultImage, and the same pixels must give
                 ' the same colour set as before.
                 For x = 0 To bmp.Width - 1 Step 2 : For y = 0 To bmp.Height - 1 Step 2 : deCols.Add(a.ResultImage.BMP.GetPixel(x, y).ToArgb) : Next : Next
                 Assert.True(cols.SetEquals(deCols), "de-DE draws " & deCols.Count & " colours, not " & cols.Count)
                 a.MyWindow.Close()
             End Sub)
    End Sub

    <Fact>
    Public Sub CompositionStepsDataTypesAndMissingStep()
        ' Dynamic mode with 50 ions per step, run through diradina.exe as MakeRun does.
        Dim b = MakeRun("dyn", "5", "dynamic_ion_step=50" & vbLf & "dynamic_proj_factor=1" & vbLf & "GUI_dynamic_activated=1" & vbLf, "diradina.exe")
        OnUI(Sub()
                 ' a project without a stored beam direction, as a new one is, gets the fluence per step of its first save
                 SetConfigSetting("ion_vx", "", Project.ConfigFile)
                 ' The fluence per step is recalculated after the beam direction is removed; then
                 ' the project is saved.
                 class_dynamic.RecalculateFluence()
                 Assert.Equal(0, SaveProject(Project))
                 ' The expected value is 1e14 / 48 * 50 = 1.0417e14. Here 48 = 8 * 6 is the
                 ' target's extent in y and z, and 50 is the ion step; the tolerance is 1.0.
                 Assert.Equal(1.0E+14 / (4 * 2 * 3 * 2) * 50, class_dynamic.FluencePerStep, 1.0)
                 ' step 3, loaded as the loader does, is titled with the fluence of the two steps before it
                 Dim a As class_ResultArray_DynamicComposition = class_ResultArray.CreateAndLoadNewResultArray(b & ".composition.00003", class_ResultArray.DataTypes.DT_DynamicComposition, False, "all", "all", "Composition", "5")
                 ' Step 3 must be titled with 2 * FluencePerStep in g3 format.
                 Assert.Contains("Fl: " & (2 * class_dynamic.FluencePerStep).ToString("g3") & " ", a.MyWindow.Text)
                 ' col(n, c) reads field c of each line of composition step n. The step is
                 ' zero-padded to five digits, so col(3, 2) reads ".composition.00003".
                 Dim col = Function(n As Integer, c As Integer) File.ReadAllLines(b & ".composition." & n.ToString("00000")).Select(Function(l) Val(l.Split(" "c)(c))).ToArray()
                 ' Home goes to step 1.
                 Raise(a.MyWindow, "OnKeyUp", New KeyEventArgs(Keys.Home))
                 Assert.Equal(col(1, 2), a.DataArray)
                 ' End shows the last file written
                 Dim last = Directory.GetFiles(Path.GetDirectoryName(b), "*.composition.*").Length
                 Raise(a.MyWindow, "OnKeyUp", New KeyEventArgs(Keys.End))
                 Assert.Equal(last, a.SelectedCompositionStep)
                 Assert.Equal(col(last, 2), a.DataArray)
                 ' a missing step keeps the shown data; the wheel goes on to the step before
                 File.Delete(b & ".composition.00003")
                 ' Step 3 was deleted. Left from the last step must show step 4's data; the
                 ' assertion expects that step.
                 Raise(a.MyWindow, "OnKeyUp", New KeyEventArgs(Keys.Left))
                 Assert.Equal(col(4, 2), a.DataArray)
                 ' A wheel delta of 120 moves back again; it skips the deleted step 3 and must
                 ' show step 2.
                 Raise(a.MyWindow, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
                 Assert.Equal(col(2, 2), a.DataArray)
                 ' partial density of the element in column 4 (the second listed)
                 a.CM_Element_MenuStrips(3).PerformClick()
                 Assert.Equal(col(2, 2).Zip(col(2, 4), Function(x, y) x * y), a.DataArray)
                 ' drawn over their own range: the first cell, in the Si of x < 5, has the top colour
                 Assert.Equal(a.ColorMap.ColorLast.ToArgb, CellColor(a, 0, 0).ToArgb)
                 ' multi-element RGB: red channel from the second listed element
                 a.CM_ElementRGBMenuStrips(0, 1).PerformClick()
                 a.CM_Element_MenuStrips(1).PerformClick()
                 ' Index 108 = 9*12 + 0 + 0 is cell (9, 0, 0), which lies in the SiO2 of x >= 5.
                 ' Its red must be 255 * value / DataMax, rounded by CInt.
                 Assert.Equal(CInt(255 * col(2, 2)(108) * col(2, 4)(108) / a.DataMax), CInt(CellColor(a, 9, 0).R))
                 a.MyWindow.Close()
             End Sub)
    End Sub
    <Fact>
    Public Sub OldResultAnalyzerLoadsAndShowsTheResults()
        Dim b = MakeRun("old", "5")
        OnUI(Sub()
                 ' The command-line switch opens the old result analyzer window.
                 HandleCommandLine("oldresultanalyzer")
                 With Forms.frmAnalyzeResults
                     ' loaded under a comma-decimal culture, the file's '.' values are read as they are
                     Dim c = Threading.Thread.CurrentThread.CurrentCulture
                     Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                     Try
                         .cmdLoadResults.PerformClick()
                     Finally
                         Threading.Thread.CurrentThread.CurrentCulture = c
                     End Try
                     Dim v = FileValues(b & ".ions.total")
                     ' field 0 holds the implanted ions; its export writes the file's numbers
                     modResults.Export3DArray(0, 0, b & ".old.txt")
                     Assert.Equal(v, File.ReadAllLines(b & ".old.txt").Select(Function(l) Val(l.Split(vbTab(0))(3))))
                     .dGridFields.CurrentCell = .dGridFields.Rows(0).Cells(0)
                     .dGridEnergy.CurrentCell = .dGridEnergy.Rows(0).Cells(0)
                     ' Showing the plane of the selected field and energy must produce an image.
                     .cmdShowPlane.PerformClick()
                     Assert.NotNull(.picBoxResults.Image)
                     ' D = vacancies - 5, then D = log(D) starts at log(1) = 0; log scale and energy sum show the vacancies
                     v = FileValues(b & ".vac.sum") : Dim d = .dGridFields.Rows.Count - AdditionalTempArrayCount
                     .tabResult.SelectedTab = .TabPage3 : .dGridEnergy.CurrentCell = .dGridEnergy.Rows(0).Cells(0)
                     ' Row 4 becomes array 1; the later comparisons with vac.sum rely on it
                     ' holding the vacancies.
                     .dGridFields.CurrentCell = .dGridFields.Rows(4).Cells(0) : .cmdSelectArray1.PerformClick()
                     .dGridFields.CurrentCell = .dGridFields.Rows(d).Cells(0) : .cmdSelectArrayD.PerformClick()
                     .txtNumber.Text = "-5" : .lstArrayMathOps.SelectedIndex = 5 : .cmdCalculateResult.PerformClick()
                     ' Array 1 is selected again while row d is current, so the second operation
                     ' works on the result of the first.
                     .cmdSelectArray1.PerformClick() : .lstArrayMathOps.SelectedIndex = 6 : .cmdCalculateResult.PerformClick()
                     .tabResult.SelectedTab = .TabPage1 : .cmdShowPlane.PerformClick()
                     Assert.Equal({"0", Math.Log10(v.Max + 1).ToString("g4")}, {.lblMin.Text, .lblMax.Text})
                     ' Back on row 4, the log-scale label must read log10(max + 1).
                     .dGridFields.CurrentCell = .dGridFields.Rows(4).Cells(0) : .cmdShowPlane.PerformClick()
                     .chkLogScale.Checked = True : .cmdShowPlane.PerformClick() : .chkLogScale.Checked = False
                     Assert.Equal(Math.Log10(v.Max + 1).ToString("g4"), .lblMax.Text)
                     ' With a single energy, the energy sum must show the plain maximum of
                     ' vac.sum.
                     .chkEnergySum.Checked = True : .cmdShowPlane.PerformClick() : .chkEnergySum.Checked = False
                     Assert.Equal(v.Max.ToString("g4"), .lblMax.Text)
                     .Close()
                 End With
             End Sub)
    End Sub
End Class
