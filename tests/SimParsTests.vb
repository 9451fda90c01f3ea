Imports System.Threading

''' <summary>The simulation parameters window: its config round trip, the dynamic mode and its run.</summary>
Public Class SimParsTests

    ''' <summary>Saves the project under dir, as Save does once the project has a file and output name.</summary>
    Private Shared Sub SaveIn(ByVal dir As String)
        ' CreateDirectory does nothing when the folder already exists, so tests can call SaveIn
        ' again and again with the same fixed temp folder, and files from earlier runs stay there.
        Directory.CreateDirectory(dir)
        ' With FileNameIsSet True the save goes straight to this name. The output base name set
        ' next puts the run output in the same folder, for example dir\out.
        Project.FileName = Path.Combine(dir, "simpars.irad")
        Project.FileNameIsSet = True
        SetConfigSetting("OutputFileBaseName", Path.Combine(dir, "out"), Project.ConfigFile)
        ' SaveProject reports success as 0. Any other value fails the calling test at once, before
        ' any reload is compared.
        Assert.Equal(0, SaveProject(Project))
    End Sub

    ''' <summary>
    ''' The order is fixed and shared with Shown. The last entry belongs to the ion beam window, so
    ''' the round trip covers it as well. The start-up check takes only the first five to leave it
    ''' out.
    ''' </summary>
    Private Shared Function Combos() As ComboBox()
        Dim f = Forms.frmSimPars
        Return {f.cmbSimulationType, f.cmbStraggling, f.cmbFlightLengthModel, f.cmbScatteringCalculation, f.cmbTransportType, Forms.frmIonBeam.cmbIonDistribution}
    End Function

    ''' <summary>
    ''' Position matters: EveryParameterComesBackOnOpen writes 11 + i or 21 + i by index. The first
    ''' box then gets 11 or 21, and the last gets 20 or 30.
    ''' </summary>
    Private Shared Function Texts() As TextBox()
        Dim f = Forms.frmSimPars
        Return {f.txtMaxNoIons, f.txtConstantFlightLength, f.txtMinEnergy, f.txtMultipleCollisions, f.txtStorageInterval, f.txtDisplayInterval, f.txtStopPathLimit, f.txtStopRecoilLimit, f.txtSeed1, f.txtSeed2}
    End Function

    Private Shared Function Checks() As CheckBox()
        Dim f = Forms.frmSimPars
        Return {f.chkDetailedSputtering, f.chkStoreTransmittedIons, f.chkStoreIonPaths, f.chkStoreRecoilPaths, f.chkStoreEnergyDeposit, f.chkStoreRange3D, f.chkStoreInfoFile, f.chkStoreJoinedOutput}
    End Function

    ''' <summary>
    ''' Builds one fingerprint string of every control: combo indices, then texts, then check
    ''' states, joined by ";" (for example "0;0;0;0;0;0;21;22;…;False"). Two window states are then
    ''' compared with a single Equal.
    ''' </summary>
    Private Shared Function Shown() As String
        Return String.Join(";", Combos.Select(Function(c) CStr(c.SelectedIndex)).Concat(Texts.Select(Function(t) t.Text)).Concat(Checks.Select(Function(c) CStr(c.Checked))))
    End Function

    ''' <summary>
    ''' Joins the second-column value of each grid row with ";", so a grid's visible values can be
    ''' compared as one string.
    ''' </summary>
    Private Shared Function GridText(ByVal g As DataGridView) As String
        Return String.Join(";", g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
    End Function

    <Fact>
    Public Sub EveryParameterComesBackOnOpen()
        Dim dir = Path.Combine(Path.GetTempPath(), "simpars-values")
        ' Two passes use opposite values: last items, 11 and up, all checked, then first items, 21
        ' and up, none checked. A control that is never restored cannot pass by already holding
        ' the saved value.
        For Each atEnd In {True, False}
            Dim r = OnUI(Function()
                             For Each c In Combos() : c.SelectedIndex = If(atEnd, c.Items.Count - 1, 0) : Next
                             For i = 0 To Texts.Length - 1 : Texts(i).Text = CStr(If(atEnd, 11, 21) + i) : Next
                             For Each c In Checks() : c.Checked = atEnd : Next
                             Dim saved = Shown()
                             SaveIn(dir)
                             ' Every control is set to the opposite of what was saved. Only
                             ' LoadProject can bring the fingerprint back to the saved one.
                             For Each c In Combos() : c.SelectedIndex = If(atEnd, 0, c.Items.Count - 1) : Next
                             For Each t In Texts() : t.Text = "" : Next
                             For Each c In Checks() : c.Checked = Not atEnd : Next
                             LoadProject(Project)
                             Return {saved, Shown()}
                         End Function)
            Assert.Equal(r(0), r(1))
        Next
        ' Puts the window back to its filled-in values so later tests do not start from the last
        ' pass's settings.
        OnUI(Sub() Forms.frmSimPars.FillValues())
    End Sub

    <Fact>
    Public Sub DynamicParametersOfEachAlgorithmComeBackOnOpen()
        Dim dir = Path.Combine(Path.GetTempPath(), "simpars-dynamic")
        ' Runs the save-and-reload round trip once per dynamic algorithm index, from 0 to
        ' DynamicAlgorithmCount - 1.
        For a = 0 To class_dynamic.DynamicAlgorithmCount - 1
            Dim r = OnUI(Function()
                             Dim f = Forms.frmSimPars, g = f.dGridDynamicParameters
                             ' The first cosine is set to 1 both in the config and in the ion beam
                             ' grid before dynamic mode is turned on.
                             SetConfigSetting("ion_vx", "1", Project.ConfigFile)
                             Forms.frmIonBeam.dgridCosines.Rows(0).Cells(1).Value = "1"
                             f.chkUseDynamic.Checked = True
                             ' Odd algorithm indices save the combine box checked and even ones
                             ' unchecked, so both states of that box are restored over the loop.
                             f.chkCombineSameElements.Checked = (a Mod 2 = 1)
                             f.cmbSelectDynamicAlgorithm.SelectedIndex = a
                             ' Picking an algorithm must show its own entry of
                             ' DynamicAlgorithmDescriptions in the description label.
                             Dim described = (f.lblDescription.Text = class_dynamic.DynamicAlgorithmDescriptions(a))
                             ' Edited as a user does, cell by cell.
                             g.Rows(0).Cells(1).Value = "200"
                             g.Rows(1).Cells(1).Value = "3"
                             g.Rows(2).Cells(1).Value = "0.5"
                             For i = 3 To g.Rows.Count - 1 : g.Rows(i).Cells(1).Value = "2" : Next
                             ' The expected fluence text is worked out before saving and compared
                             ' with the text after reload. It uses five significant digits: a
                             ' fluence per ion of 1.234567E10 gives "1.2346E+12 ions/cm^2".
                             Dim expected = (CDbl(FluencePerIon()) * 100).ToString("g5") & " ions/cm^2"
                             Dim saved = GridText(g) & "|" & f.txtFluencePerStep.Text & "|" & f.chkCombineSameElements.Checked
                             SaveIn(dir)
                             ' The dynamic setup runs between save and load, so the reload has to
                             ' restore the grid over whatever the setup leaves in it.
                             class_dynamic.InitAndUpdateDynamics()
                             ' Dynamic mode and the combine box are flipped away from their saved
                             ' states, so both must come back from the file.
                             f.chkUseDynamic.Checked = False
                             f.chkCombineSameElements.Checked = Not f.chkCombineSameElements.Checked
                             LoadProject(Project)
                             ' Returned slots: 0 description shown, 1 expected fluence, 2 saved
                             ' snapshot, 3 dynamic mode after load, 4 selected algorithm, 5
                             ' reloaded snapshot, 6 fluence text after load.
                             Return {described, expected, saved, f.chkUseDynamic.Checked, CStr(f.cmbSelectDynamicAlgorithm.SelectedIndex),
                                     GridText(g) & "|" & f.txtFluencePerStep.Text & "|" & f.chkCombineSameElements.Checked, f.txtFluencePerStep.Text}
                         End Function)
            Assert.True(r(0))
            Assert.Equal(r(1), r(6))
            Assert.True(r(3))
            Assert.Equal(CStr(a), r(4))
            Assert.Equal(r(2), r(5))
        Next
        ' Under a comma-decimal locale the projectile factor, threshold and stresses are stored with a point.
        Dim keys = {"dynamic_proj_factor", "dynamic_threshold", "dynamic_shiftexert_cutoff", "dynamic_iso_cell_density_min_stress"}
        ' Every value has a decimal part or a sign. A comma written by the German culture would
        ' show up as a mismatch against these strings.
        Dim values = {"0.5", "0.5", "12.5", "-0.95"}
        Dim stored = OnUI(Function()
                              ' The current culture is kept so the Finally block can restore it,
                              ' even if storing fails. Otherwise later tests would run under
                              ' "de-DE".
                              Dim culture = Thread.CurrentThread.CurrentCulture
                              ' The values go into the config first and are read into the dynamic
                              ' settings. Storing then writes the same numbers back, and only
                              ' their formatting can differ.
                              For i = 0 To 3 : SetConfigSetting(keys(i), values(i), Project.ConfigFile) : Next
                              class_dynamic.ReadAllAdditionalConfigFileSettings()
                              Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                              Try
                                  ' Set directly to match values(0), so the stored projectile
                                  ' factor is expected to read "0.5".
                                  class_dynamic.dynamic_proj_factor = 0.5
                                  ' Empty slots in ListOfDynamicAlgorithms are skipped. Each
                                  ' remaining algorithm writes its own settings under the German
                                  ' culture.
                                  For Each alg In class_dynamic.ListOfDynamicAlgorithms.Where(Function(x) x IsNot Nothing) : alg.StoreDynamicConfigSettings() : Next
                              Finally
                                  Thread.CurrentThread.CurrentCulture = culture
                              End Try
                              Return keys.Select(Function(k) GetConfigSetting(k, Project.ConfigFile)).ToArray
                          End Function)
        Assert.Equal(values, stored)
        ' Dynamic mode is switched off so later tests start without it.
        OnUI(Sub() Forms.frmSimPars.chkUseDynamic.Checked = False)
    End Sub

    <Fact>
    Public Sub DynamicRunWritesCompositionFilesTheLoaderLists()
        Dim dir = Path.Combine(Path.GetTempPath(), "simpars-run")
        ' Old output is deleted so the file counts below see only this run's composition files.
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Dim cmd = OnUI(Function()
                           Dim f = Forms.frmSimPars
                           ' Starting from the filled-in values plus PlainRunOptions keeps earlier
                           ' tests' settings out of the run.
                           f.FillValues()
                           PlainRunOptions()
                           f.chkUseDynamic.Checked = True
                           f.chkCombineSameElements.Checked = False
                           f.cmbSelectDynamicAlgorithm.SelectedIndex = class_dynamic.Dynamic_Algorithms.DYNAL_simple
                           ' The target is a single material named Si, given the data of the first
                           ' material database entry.
                           ClearAllMaterials()
                           AddNewTargetMaterial("Si")
                           CopyMaterial(MatDataBase(0), MaterialsInTarget(0))
                           RefreshMaterialList()
                           SaveIn(dir)
                           ' CreateRunfile reports success as 0. The process is started only after
                           ' that.
                           Assert.Equal(0, CreateRunfile())
                           StartUpIradinaProcess()
                           Return CreateCommandLine()
                       End Function)
        ' The command line holds one command per line: first iradina.exe converting the project
        ' into ira_elem_input.temp, then diradina.exe reading that file.
        Dim lines = cmd.Split({vbNewLine}, StringSplitOptions.None)
        Assert.Equal("iradina.exe -c """ & Path.Combine(dir, "simpars.irad") & """ -conv ira_elem_input.temp -convsep", lines(0))
        Assert.StartsWith("diradina.exe -c ira_elem_input.temp -p ", lines(1))
        Dim t = 0
        ' Waits in 100 ms steps, at most 600 times (about 60 seconds), while the process runs or
        ' no composition file exists yet.
        Do While t < 600 AndAlso (OnUI(Function() iraIsRunning) OrElse Directory.GetFiles(dir, "out.composition.*").Length = 0)
            Thread.Sleep(100) : t += 1
        Loop
        ' A dynamic run is expected to write more than one composition file.
        Assert.True(Directory.GetFiles(dir, "out.composition.*").Length > 1)
        Dim types = OnUI(Function()
                             ' The loader's update handler is called with Nothing for sender and
                             ' arguments, as a click would call it, to refresh the list of
                             ' available files.
                             Forms.frmResultLoader.cmdUpdate_Click(Nothing, Nothing)
                             Return Forms.frmResultLoader.dGridAvailableFiles.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Arraytype").Value)).ToList
                         End Function)
        ' Although several composition files were written, the loader must list exactly one
        ' Composition row.
        Assert.Single(types.Where(Function(x) x = "Composition"))
        ' The element list the run wrote is closed after reading, so it can be written anew.
        Dim elemFile = Path.Combine(WorkDir, "temp_elementfile.iradina")
        OnUI(Sub() class_dynamic.GetListOfElementsInTarget(class_dynamic.ListOfElementsInTarget))
        ' Rewriting the file with its own content throws an IOException if a handle opened while
        ' reading is still held.
        File.WriteAllText(elemFile, File.ReadAllText(elemFile))
        OnUI(Sub() Forms.frmSimPars.chkUseDynamic.Checked = False)
    End Sub

    <Fact>
    Public Sub ParameterCheckWarnsOfFixedXPastTheCellsAndOfDynamicWithSpecialGeometry()
        Dim r = OnUI(Function()
                         Dim f = Forms.frmSimPars, g = f.dGridDynamicParameters
                         f.chkUseDynamic.Checked = True
                         f.cmbSelectDynamicAlgorithm.SelectedIndex = class_dynamic.Dynamic_Algorithms.DYNAL_x_relax
                         Dim texts As New List(Of String)
                         ' The fixed x position goes in the second-to-last grid row. At CellCountX
                         ' the check must warn, and at CellCountX - 1 it must not, which pins the
                         ' limit between the two.
                         For Each x In {TargetStructure.CellCountX, TargetStructure.CellCountX - 1}
                             g.Rows(g.Rows.Count - 2).Cells(1).Value = CStr(x)
                             Dim text = ""
                             ParameterSafetyCheck(Project, text)
                             texts.Add(text)
                         Next
                         ' Special geometry is set only for this one check and reset at once, so
                         ' later tests see the normal target.
                         TargetStructure.SpecialGeometry = True
                         Dim geomText = ""
                         ParameterSafetyCheck(Project, geomText)
                         TargetStructure.SpecialGeometry = False
                         texts.Add(geomText)
                         f.chkUseDynamic.Checked = False
                         Return texts
                     End Function)
        Assert.Contains("fixed x position for the dynamic x_relax", r(0))
        Assert.DoesNotContain("fixed x position", r(1))
        Assert.Contains("special geometries should not be used together", r(2))
    End Sub

    <Fact>
    Public Sub WindowKeepsValuesWhenClosedStartsUsableAndRestoresOnlyListedItems()
        Dim r = OnUI(Function()
                         Dim f = Forms.frmSimPars
                         f.txtSeed1.Text = "77"
                         f.Close()
                         ' Closing must hide the window, not dispose it, and the typed seed must
                         ' survive. Show then brings the same instance back.
                         Dim kept = Not f.IsDisposed AndAlso Not f.Visible AndAlso f.txtSeed1.Text = "77"
                         f.Show()
                         ' Defaults: no combo at -1, numbers in the text boxes, dynamic mode and energy deposit off.
                         For Each c In Combos() : c.SelectedIndex = -1 : Next
                         f.chkUseDynamic.Checked = True : f.chkStoreEnergyDeposit.Checked = True
                         ' The dynamic setup and FillValues must turn the forced-on dynamic mode
                         ' and energy deposit off again, and fill every combo.
                         class_dynamic.InitAndUpdateDynamics()
                         f.FillValues()
                         ' Take(5) leaves out the ion distribution combo, the one entry from the
                         ' ion beam window.
                         Dim usable = Combos.Take(5).All(Function(c) c.SelectedIndex >= 0) AndAlso Texts.All(Function(t) IsNumeric(t.Text)) _
                                      AndAlso Not f.chkUseDynamic.Checked AndAlso Not f.chkStoreEnergyDeposit.Checked _
                                      AndAlso f.cmbSelectDynamicAlgorithm.SelectedIndex = class_dynamic.Dynamic_Algorithms.DYNAL_none
                         ' A stored index one past the list leaves the selection as it is.
                         f.cmbTransportType.SelectedIndex = 1
                         ' A clone is edited so the project's own config keeps its transport type.
                         Dim cf = CType(Project.ConfigFile.Clone(), String())
                         ' Items.Count is one past the last valid index; with three items the
                         ' stored value is "3".
                         SetConfigSetting("transport_type", CStr(f.cmbTransportType.Items.Count), cf)
                         CopyConfigFileSettingsToDialogs(cf)
                         Dim unchanged = f.cmbTransportType.SelectedIndex = 1
                         ' Before the dynamic setup has finished, picking an algorithm does nothing.
                         class_dynamic.DynamicHasBeenInitialized = False
                         Dim before = class_dynamic.SelectedAlgorithm
                         ' Picks the next index and wraps to 0 after the last one. With five
                         ' algorithms and 4 selected, it picks 0.
                         f.cmbSelectDynamicAlgorithm.SelectedIndex = (before + 1) Mod class_dynamic.DynamicAlgorithmCount
                         Dim ignored = class_dynamic.SelectedAlgorithm = before
                         ' Initialization is marked done again and the window refilled, so later
                         ' tests can change algorithms.
                         class_dynamic.DynamicHasBeenInitialized = True
                         f.FillValues()
                         Return {kept, usable, unchanged, ignored}
                     End Function)
        ' All four checks are compared at once: kept on close, usable defaults, out-of-range index
        ' ignored, early pick ignored.
        Assert.Equal({True, True, True, True}, r)
    End Sub
End Class
