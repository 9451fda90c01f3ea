' STAND-IN for the iradina ion-irradiation simulator, not the real program: it lets iraUI run its
' simulations where iradina cannot be had. One build serves as iradina.exe, iradina_nw/np/tr.exe
' and diradina.exe (copies of its launcher) and takes its mode from the name it was started under.
' Model, kept plain: max_no_ions ions (random numbers seeded by seed1, seed2) start on the x = 0
' face at the point ion_distribution and enter_x/y/z, beam_spread give and fly straight along
' (ion_vx, ion_vy, ion_vz). An ion loses energy at a steady rate per nm scaled by the local atomic
' density, so its range is 0.01 nm * (ionE0/eV)^0.8 at 5e22 atoms/cm3 (15 % straggling) and falls
' with density; vacuum costs nothing. The cell where its energy runs out counts it as implanted
' (and as a replacement by the share of its own element there); past a non-periodic face it has
' left. Energy dE left in a non-vacuum cell gives 0.4 * dE * c / Ed displacements per element (c
' its concentration, Ed its displacement energy): 10 % replacements, the rest vacancies and as
' many interstitials. diradina also adds the implanted ions to the stopping cells' composition.
Option Strict Off
Option Infer On
Imports System.IO
Imports System.Globalization

Module Iradina
    Const Version As String = "1.0-stand-in"
    Const Symbols As String = "ion H He Li Be B C N O F Ne Na Mg Al Si P S Cl Ar K Ca Sc Ti V Cr Mn Fe Co Ni Cu Zn Ga Ge As Se Br Kr Rb Sr Y Zr Nb Mo Tc Ru Rh Pd Ag Cd In Sn Sb Te I Xe Cs Ba La Ce Pr Nd Pm Sm Eu Gd Tb Dy Ho Er Tm Yb Lu Hf Ta W Re Os Ir Pt Au Hg Tl Pb Bi Po At Rn Fr Ra Ac Th Pa U Np Pu Am Cm Bk Cf Es Fm Md No Lr"
    ReadOnly Markers() As String = {"#<<<BEGIN CONFIGFILE", "#<<<BEGIN STRUCTUREFILE", "#<<<BEGIN MATFILE", "#<<<BEGIN COMPFILE"}
    ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Class Mat
        Public Name As String, Vac As Boolean, Dens As Double
        Public Z() As Double = {}, M() As Double = {}, C() As Double = {}, Ed() As Double = {}
    End Class

    Dim Cfg As Dictionary(Of String, String)
    Dim Mats As New List(Of Mat)
    Dim N(2) As Integer, S(2) As Double, Box(2) As Double, Per(2) As Boolean, NC As Integer, Vol As Double
    Dim CellMat() As Integer, Dn() As Double
    Dim ElName As New List(Of String), ElZ As New List(Of Double), ElM As New List(Of Double), Map()() As Integer
    Dim Atoms(,) As Double
    Dim E0 As Double, StatusOn As Boolean

    Function Main(args() As String) As Integer
        Dim mode = Path.GetFileNameWithoutExtension(If(Environment.ProcessPath, "iradina")).ToLowerInvariant()
        Dim ext = If(mode.StartsWith("iradina_"), mode.Substring(8), ""), cfgFile = "", conv = "", sep = False
        For i = 0 To args.Length - 1
            Dim nxt = If(i + 1 < args.Length, args(i + 1), "")
            Select Case args(i).ToLowerInvariant()
                Case "-c" : cfgFile = nxt
                Case "-g" : StatusOn = True
                Case "-conv" : conv = nxt
                Case "-convsep" : sep = True
            End Select
        Next
        Console.WriteLine("Hello. This is iradina version " & Version)
        Dim sec As List(Of String)()
        Try
            sec = ReadInput(P(cfgFile))
            E0 = Num("ionE0", 0)
            State("init0", 0)
            If conv <> "" Then
                BuildElements(sep)
                Dim o As New List(Of String) From {Markers(0), "conv_separate=" & If(sep, 1, 0)}
                For k = 0 To 3
                    If k > 0 Then o.Add(Markers(k))
                    o.AddRange(sec(k))
                Next
                File.WriteAllLines(P(conv), o)
                o.Clear()
                For k = 0 To ElName.Count - 1
                    o.Add("[" & ElName(k) & "]") : o.Add("Z=" & ElZ(k).ToString(Inv)) : o.Add("M=" & ElM(k).ToString(Inv))
                Next
                File.WriteAllLines("temp_elementfile.iradina", o)
                Console.WriteLine("Input converted for diradina: " & (ElName.Count - 1) & " target elements.")
                Return 0
            End If
            If ext <> "" Then Geometry(ext, KV(File.ReadAllLines(ext & "_structure.in")))
            If mode = "diradina" Then BuildElements(Num("conv_separate", 0) <> 0)
        Catch ex As Exception
            Console.WriteLine("Error: cannot read the input: " & ex.Message)
            Return 1
        End Try
        Try
            Simulate(mode = "diradina")
        Catch ex As Exception
            Console.WriteLine("Error: " & ex.Message)
            Return 2
        End Try
        State("end", Num("max_no_ions", 0))
        Console.WriteLine("Simulation finished.")
        Return 0
    End Function

    Function P(s As String) As String
        Return s.Replace("\", "/").Trim().Trim(""""c)
    End Function

    Function Num(key As String, def As Double) As Double
        Return If(Cfg.ContainsKey(key) AndAlso Cfg(key) <> "", Val(Cfg(key)), def)
    End Function

    ' key=value lines up to the first [section]; "#" lines are comments.
    Function KV(lines As IEnumerable(Of String)) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each l In lines
            If l.StartsWith("[") Then Exit For
            Dim k = l.IndexOf("="c)
            If k > 0 AndAlso Not l.StartsWith("#") Then d(l.Substring(0, k).Trim()) = l.Substring(k + 1).Trim()
        Next
        Return d
    End Function

    ' Sections: config, structure, materials, composition; from a combined file (modProject.
    ' CombineProjectFile) or from the files that the config and structure files name.
    Function ReadInput(file As String) As List(Of String)()
        Dim sec = {New List(Of String), New List(Of String), New List(Of String), New List(Of String)}
        Dim lines = IO.File.ReadAllLines(file), t = 0
        If lines.Length > 0 AndAlso lines(0) = Markers(0) Then
            For Each l In lines
                Dim k = If(t = 3, -1, Array.IndexOf(Markers, l))
                If k >= 0 Then t = k Else sec(t).Add(l)
            Next
        Else
            sec(0).AddRange(lines)
            Cfg = KV(sec(0))
            sec(1).AddRange(IO.File.ReadAllLines(P(Cfg("TargetstructureFileName"))))
            sec(2).AddRange(IO.File.ReadAllLines(P(Cfg("MaterialsFileName"))))
            Dim cf = P(KV(sec(1))("CompositionFileName"))
            If IO.File.Exists(cf) Then sec(3).AddRange(IO.File.ReadAllLines(cf))
        End If
        Cfg = KV(sec(0))
        Dim st = KV(sec(1)), ax = {"x", "y", "z"}
        For j = 0 To 2
            N(j) = Math.Max(1, CInt(Val(st("cell_count_" & ax(j)))))
            S(j) = Val(st("cell_size_" & ax(j)))
            If S(j) <= 0 Then Throw New InvalidDataException("cell_size_" & ax(j) & " must be positive")
            Box(j) = N(j) * S(j)
            Per(j) = st.ContainsKey("periodic_boundary_" & ax(j)) AndAlso Val(st("periodic_boundary_" & ax(j))) <> 0
        Next
        NC = N(0) * N(1) * N(2) : Vol = S(0) * S(1) * S(2) * 1.0E-21
        Dim m As Mat = Nothing
        For Each l In sec(2)
            Dim k = l.IndexOf("="c)
            If l.StartsWith("[") Then
                m = New Mat With {.Name = l.Trim().Trim("["c, "]"c)} : Mats.Add(m)
            ElseIf m IsNot Nothing AndAlso k > 0 AndAlso Not l.StartsWith("#") Then
                Dim v = l.Substring(k + 1), a = v.Split(","c).Select(Function(x) Val(x)).ToArray()
                Select Case l.Substring(0, k)
                    Case "IsVacuum" : m.Vac = Val(v) <> 0
                    Case "Density" : m.Dens = Val(v)
                    Case "ElementsZ" : m.Z = a
                    Case "ElementsM" : m.M = a
                    Case "ElementsConc" : m.C = a
                    Case "ElementsDispEnergy" : m.Ed = a
                End Select
            End If
        Next
        If Mats.Count = 0 Then Throw New InvalidDataException("no materials")
        For Each m In Mats
            If m.Vac Then m.Z = {} : m.Dens = 0
            Dim ne = m.Z.Length - 1
            ReDim Preserve m.M(ne), m.C(ne), m.Ed(ne)
            Dim sum = m.C.Sum()
            For e = 0 To ne
                m.C(e) = If(sum > 0, m.C(e) / sum, 0.0)
            Next
        Next
        ReDim CellMat(NC - 1), Dn(NC - 1)
        For Each l In sec(3)
            Dim a = l.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) CInt(Val(x))).ToArray()
            If a.Length >= 4 AndAlso a(0) >= 0 AndAlso a(0) < N(0) AndAlso a(1) >= 0 AndAlso a(1) < N(1) AndAlso a(2) >= 0 AndAlso a(2) < N(2) Then
                CellMat((a(0) * N(1) + a(1)) * N(2) + a(2)) = a(3)
            End If
        Next
        SetDensities()
        Return sec
    End Function

    Sub SetDensities()
        For c = 0 To NC - 1
            Dn(c) = If(CellMat(c) >= 0 AndAlso CellMat(c) < Mats.Count, Mats(CellMat(c)).Dens, 0.0)
        Next
    End Sub

    ' Cells' materials for the special geometries, from <ext>_structure.in (class_spec_geom_*):
    ' nw/np: the first material inside the wire (axis z) or particle centred in the box, the second
    ' outside; tr: substrate, a triangle tooth per y period, target and back material along x.
    Sub Geometry(ext As String, g As Dictionary(Of String, String))
        For x = 0 To N(0) - 1
            For y = 0 To N(1) - 1
                For z = 0 To N(2) - 1
                    Dim cx = (x + 0.5) * S(0), cy = (y + 0.5) * S(1), cz = (z + 0.5) * S(2), m = 1
                    Dim r2 = (cx - Box(0) / 2) ^ 2 + (cy - Box(1) / 2) ^ 2
                    Select Case ext
                        Case "nw" : If r2 <= (Val(g("NW_diameter")) / 2) ^ 2 Then m = 0
                        Case "np" : If r2 + (cz - Box(2) / 2) ^ 2 <= (Val(g("NP_diameter")) / 2) ^ 2 Then m = 0
                        Case Else
                            Dim ts = Val(g("triangle_start_x")), te = Val(g("triangle_end_x"))
                            m = Val(g("back_material"))
                            If cx >= Val(g("substrate_start_x")) And cx < Val(g("substrate_end_x")) Then m = Val(g("substrate_material"))
                            If cx >= ts And cx < te And (cx - ts) / (te - ts) < 1 - Math.Abs(2 * cy / Box(1) - 1) Then m = Val(g("triangle_material"))
                            If cx >= Val(g("target_start_x")) And cx < Val(g("target_end_x")) Then m = Val(g("target_material"))
                    End Select
                    CellMat((x * N(1) + y) * N(2) + z) = m
                Next
            Next
        Next
        SetDensities()
    End Sub

    ' Element list for the dynamic mode: the ion, then each target element (per material with
    ' -convsep), as temp_elementfile.iradina lists them (modDynamic.GetListOfElementsInTarget).
    Sub BuildElements(sep As Boolean)
        ElName.Add("ion") : ElZ.Add(Num("ionZ", 1)) : ElM.Add(Num("ionM", 1))
        ReDim Map(Mats.Count - 1)
        For i = 0 To Mats.Count - 1
            Dim m = Mats(i)
            Map(i) = New Integer(m.Z.Length - 1) {}
            For e = 0 To m.Z.Length - 1
                Dim sy = Symbols.Split(" "c), nm = If(m.Z(e) > 0 And m.Z(e) < sy.Length, sy(CInt(m.Z(e))), "Z" & m.Z(e)) & If(sep, " (" & m.Name & ")", "")
                Dim k = ElName.IndexOf(nm)
                If k < 1 Then k = ElName.Count : ElName.Add(nm) : ElZ.Add(m.Z(e)) : ElM.Add(m.M(e))
                Map(i)(e) = k
            Next
        Next
        ReDim Atoms(NC - 1, ElName.Count - 1)
        For c = 0 To NC - 1
            If CellMat(c) >= 0 And CellMat(c) < Mats.Count Then
                For e = 0 To Mats(CellMat(c)).Z.Length - 1
                    Atoms(c, Map(CellMat(c))(e)) += Dn(c) * Vol * Mats(CellMat(c)).C(e)
                Next
            End If
        Next
    End Sub

    ' ir_state.dat as modIradina.ReadIradinaStatusFile reads it, replaced whole at each write.
    Sub State(s As String, ions As Integer)
        If Not StatusOn Then Exit Sub
        File.WriteAllText("ir_state.tmp", Version & vbLf & "E: " & (E0 / 1000).ToString(Inv) & vbLf & s & vbLf & ions & vbLf)
        File.Move("ir_state.tmp", "ir_state.dat", True)
    End Sub

    Sub Simulate(dynamic As Boolean)
        Dim nIons = CInt(Num("max_no_ions", 0)), dist = CInt(Num("ion_distribution", 0)), spread = Num("beam_spread", 0)
        Dim v = {Num("ion_vx", 1), Num("ion_vy", 0), Num("ion_vz", 0)}, vl = Math.Sqrt(v(0) ^ 2 + v(1) ^ 2 + v(2) ^ 2)
        Dim d = If(vl > 0, {v(0) / vl, v(1) / vl, v(2) / vl}, {1.0, 0, 0})
        Dim ds = 0.25 * Math.Min(S(0), Math.Min(S(1), S(2))), dispEvery = Math.Max(1, CInt(Num("display_interval", 100)))
        Dim pathLim = If(Num("store_ion_paths", 0) = 1, Num("store_path_limit", 100), 0), recLim = If(Num("store_recoil_cascades", 0) = 1, Num("store_path_limit_rec", 100), 0)
        Dim ionStep = Math.Max(1, CInt(Num("dynamic_ion_step", 100))), storeStep = Math.Max(1, CInt(Num("dynamic_store_step", 1)))
        Dim add = Num("dynamic_proj_factor", 1) / If(v(0) > 0, v(0), 1), mIon = Num("ionM", 1), zIon = Num("ionZ", 0)
        Dim rng As New Random(CInt((Math.Abs(Num("seed1", 1)) * 65536 + Math.Abs(Num("seed2", 0))) Mod Integer.MaxValue))
        Dim ions(NC - 1), repl(NC - 1), disp(NC - 1, Math.Max(0, Mats.Max(Function(m) m.Z.Length)) - 1) As Double
        Dim B = P(Cfg("OutputFileBaseName"))
        Dim pw = If(pathLim > 0, New StreamWriter(B & ".ionpaths"), Nothing), cw = If(recLim > 0, New StreamWriter(B & ".cascades"), Nothing)
        If dynamic Then WriteComposition(B, 1)
        State("sim", 0)
        For i = 1 To nIons
            Dim at As Double()
            Select Case dist
                Case 0 : at = {0, rng.NextDouble() * Box(1), rng.NextDouble() * Box(2)}
                Case 1 : at = {0, Box(1) / 2, Box(2) / 2}
                Case 2 : at = {Num("enter_x", 0), Num("enter_y", 0), Num("enter_z", 0)}
                Case 3 : at = {Num("enter_x", 0), Num("enter_y", 0) + (rng.NextDouble() - 0.5) * spread, Num("enter_z", 0) + (rng.NextDouble() - 0.5) * spread}
                Case Else : at = {Box(0) / 2, Box(1) / 2, Box(2) / 2}
            End Select
            Dim En = E0, strag = 1 + 0.3 * (rng.NextDouble() + rng.NextDouble() + rng.NextDouble() - 1.5)
            Dim loss = E0 / (0.01 * E0 ^ 0.8 * strag) / 5.0E+22, flown = 0.0, recoil = i <= recLim
            If i <= pathLim Then pw.WriteLine(Pt(at, En))
            Do While En > 0 And flown < 100 * (Box(0) + Box(1) + Box(2))
                Dim ci = 0, gone = False
                For j = 0 To 2
                    If Per(j) Then at(j) -= Math.Floor(at(j) / Box(j)) * Box(j)
                    Dim k = CInt(Math.Floor(at(j) / S(j)))
                    If k < 0 Or k >= N(j) Then gone = True
                    ci = ci * N(j) + k
                Next
                If gone Then Exit Do
                Dim dE = loss * Dn(ci) * ds, stp = ds
                If dE >= En Then stp = ds * En / dE : dE = En
                Dim mt = If(CellMat(ci) >= 0 And CellMat(ci) < Mats.Count, Mats(CellMat(ci)), New Mat)
                For e = 0 To mt.Z.Length - 1
                    disp(ci, e) += 0.4 * dE * mt.C(e) / Math.Max(mt.Ed(e), 1)
                Next
                If recoil And dE > 0 And En - dE < E0 / 2 And mt.Z.Length > 0 Then
                    ' One recoil cascade per stored ion: where it passes half its energy, a target
                    ' atom of the cell's first element takes a tenth of the largest transfer.
                    Dim Tr = 0.4 * mIon * mt.M(0) / (mIon + mt.M(0)) ^ 2 * En, u = 2 * rng.NextDouble() - 1, ph = 2 * Math.PI * rng.NextDouble()
                    Dim r = 0.01 * Tr ^ 0.8 * 5.0E+22 / Dn(ci), w = Math.Sqrt(1 - u * u)
                    cw.WriteLine(Pt(at, Tr)) : cw.WriteLine(Pt({at(0) + r * w * Math.Cos(ph), at(1) + r * w * Math.Sin(ph), at(2) + r * u}, 0)) : cw.WriteLine()
                    recoil = False
                End If
                En -= dE : flown += stp
                For j = 0 To 2
                    at(j) += d(j) * stp
                Next
                If i <= pathLim Then pw.WriteLine(Pt(at, En))
                If En <= 0 Then
                    ions(ci) += 1
                    For e = 0 To mt.Z.Length - 1
                        If mt.Z(e) = zIon Then repl(ci) += mt.C(e)
                    Next
                    If dynamic Then
                        Atoms(ci, 0) += add
                        Dim tot = 0.0
                        For k = 0 To ElName.Count - 1
                            tot += Atoms(ci, k)
                        Next
                        Dn(ci) = tot / Vol
                    End If
                End If
            Loop
            If i <= pathLim Then pw.WriteLine()
            If dynamic AndAlso i Mod (ionStep * storeStep) = 0 AndAlso i \ ionStep < CInt(nIons / ionStep) Then WriteComposition(B, i \ ionStep + 1)
            If i Mod dispEvery = 0 Or i = nIons Then
                Console.WriteLine("Ions completed: " & i & " of " & nIons)
                State("sim", i)
            End If
        Next
        If pw IsNot Nothing Then pw.Close()
        If cw IsNot Nothing Then cw.Close()
        ' normalize_output = 1: per cm3 and per ion/cm2, the fluence of one ion being
        ' 1e14 / (ion_vx * y size * z size) as modTargetStructure.FluencePerIon computes it.
        Dim f = If(Num("normalize_output", 0) = 1, 1 / (Vol * nIons * 1.0E+14 / (v(0) * Box(1) * Box(2))), 1.0)
        If Double.IsNaN(f) Or Double.IsInfinity(f) Then f = 0
        WriteField(B & ".ions.total", ions, f)
        WriteField(B & ".ions.replacements", repl, f)
        Dim kinds = {"int", "vac", "repl", "disp"}, share = {0.9, 0.9, 0.1, 1.0}
        For t = 0 To 3
            Dim sum(NC - 1) As Double
            For c = 0 To NC - 1
                For e = 0 To disp.GetLength(1) - 1
                    sum(c) += share(t) * disp(c, e)
                Next
            Next
            WriteField(B & "." & kinds(t) & ".sum", sum, f)
            For m = 0 To Mats.Count - 1
                For e = 0 To Mats(m).Z.Length - 1
                    Dim a(NC - 1) As Double
                    For c = 0 To NC - 1
                        If CellMat(c) = m Then a(c) = share(t) * disp(c, e)
                    Next
                    WriteField(B & "." & kinds(t) & ".z" & Mats(m).Z(e) & ".m" & F3(Mats(m).M(e)) & ".mat" & m & ".elem" & e, a, f)
                Next
            Next
        Next
    End Sub

    ' The mass as modResults.CreateFileName writes it, Mass.ToString("f3"), under Mono: Mono rounds
    ' the double to 15 significant digits first and then half away from zero, so 28.0855 (stored as
    ' 28.08549999...) gives "28.086", where .NET Core, exact, gives "28.085". Decimal conversion
    ' keeps 15 significant digits too, so rounding it the same way gives Mono's string.
    Function F3(mass As Double) As String
        Return Math.Round(CDec(mass), 3, MidpointRounding.AwayFromZero).ToString("0.000", Inv)
    End Function

    Function Pt(p As Double(), E As Double) As String
        Return String.Join(" ", {p(0), p(1), p(2), E}.Select(Function(x) x.ToString("G6", Inv)))
    End Function

    ' One line "x y z value" per cell, z fastest (modResults.XYZ_to_Index).
    Sub WriteField(name As String, a() As Double, f As Double)
        Using w As New StreamWriter(name)
            For c = 0 To NC - 1
                w.WriteLine(c \ (N(1) * N(2)) & " " & (c \ N(2)) Mod N(1) & " " & c Mod N(2) & " " & (a(c) * f).ToString("G8", Inv))
            Next
        End Using
    End Sub

    ' B.composition.NNNNN (NNNNN - 1 dynamic steps done, NNNNN up to max_no_ions / dynamic_ion_step): cell index, material, atoms/cm3, then the share of each listed element.
    Sub WriteComposition(B As String, no As Integer)
        Using w As New StreamWriter(B & ".composition." & no.ToString("00000"))
            For c = 0 To NC - 1
                Dim tot = 0.0
                For k = 0 To ElName.Count - 1
                    tot += Atoms(c, k)
                Next
                w.Write(c & " " & CellMat(c) & " " & (tot / Vol).ToString("G8", Inv))
                For k = 0 To ElName.Count - 1
                    w.Write(" " & If(tot > 0, Atoms(c, k) / tot, 0.0).ToString("G6", Inv))
                Next
                w.WriteLine()
            Next
        End Using
    End Sub
End Module
