' Holds the program's material model as two global arrays of Material records, each with its own
' counter: a material database and the list of materials placed in the target.
' LoadMaterialsFromFile reads a bracket-and-key text file into such an array, and
' StoreMaterialsToFile writes the same format back. Default colors come from MatStandardColorList,
' so InitColors should run before loading. Each color change must be followed by
' MaterialCreatePens so the three drawing pens match the color. The editor dialog is filled by
' DisplayMaterialData and read back by AcceptNewMaterialData, which normalizes fractions and
' derives the atomic density. Changes to the target list are pushed to the forms by
' RefreshMaterialList.
Option Explicit On
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing

Public Module modMaterial

    ' Defining a datatype to store important properties of elements
    Public Structure MatElement
        Dim Z As Integer            ' Proton number
        Dim Mass As Double          ' Mass [amu]
        Dim Fraction As Double      ' fraction (in range 0 .. 1)
        Dim EDisp As Double         ' Displacement energy [eV]
        Dim ELatt As Double         ' Lattice energy [eV]
        Dim ESurf As Double         ' Surface energy [eV]
        ''' <summary>
        ''' While a file is loading, -1 here marks that no value was given, and the loader then
        ''' copies ELatt into it.
        ''' </summary>
        Dim ERepl As Double         ' Replacement binding energy [eV]

    End Structure

    ' Structure for storing material definitions
    Public Structure Material
        Dim Name As String
        Dim Comment As String
        ''' <summary>
        ''' A vacuum material is saved with density 0.0 and no element lines, and saving also forces
        ''' its ElementCount to 0.
        ''' </summary>
        Dim IsVacuum As Boolean               ' Flag if this is a vacuum or not.
        Dim ElementCount As Integer
        ''' <summary>
        ''' Only DensityAtpCCM is saved and loaded; this gram value is derived from it by
        ''' MatCalculateGramsPerCCM, or it is typed into the editor and converted back by
        ''' MatCalculateAtPerCCM.
        ''' </summary>
        Dim DensityGpCCM As Double
        Dim DensityAtpCCM As Double
        ''' <summary>
        ''' Valid indices run from 0 to ElementCount - 1; every loop in this module uses
        ''' ElementCount, not the array length.
        ''' </summary>
        Dim Elements() As MatElement
        Dim MatColor As Color
        Dim Pens() As Pen                    ' Material color pens (original (index 0), lighter (+48), darker (-48))
        Dim SumFirstIndex As Integer         ' use sum card index for first counts ? 0 = no
    End Structure
    ' Global one big material data base
    Public MatDataBase() As Material
    ''' <summary>
    ''' Number of used entries in MatDataBase, not its highest index.
    ''' </summary>
    Public MatDBCounter As Integer
    ' Global list of materials that can be inserted in the target
    Public MaterialsInTarget() As Material                 ' List of all materials that may be used
    Public MatInTargetCounter As Integer                    ' How many materials in the target
    ' Flag for checking if data base has been changed
    Public MaterialDataBaseHasChanged As Boolean

    ' Color offsets for the lighter and darker material pens
    Public Const ColorLighterOffset = 48
    ''' <summary>
    ''' Added to each of R, G and B by AddColorComponent, then clamped to 0..255.
    ''' </summary>
    Public Const ColorDarkerOffset = -48

    ' Number of basic colors used for new materials
    Public MAX_COLOR As Integer = 8

    Public MatStandardColorList(MAX_COLOR) As Color            ' List with standard colors, will be initialized below


    ' Returns the material color 
    Public Function GetColor(Mat As Integer) As Color
        ' An index of -1 gives black instead of being looked up in MaterialsInTarget; any other
        ' index must lie within that array.
        If Mat = -1 Then
            GetColor = Color.Black
        Else
            GetColor = MaterialsInTarget(Mat).MatColor
        End If
    End Function

    ' Creates a new (empty) material data base
    ' --------------------------------------------------------------------------------------------
    Function CreateNewEmptyMatDB()
        ' ReDim (10) gives 11 empty slots, and the counter of 0 marks all of them unused.
        ReDim MatDataBase(10)
        MatDBCounter = 0
        CreateNewEmptyMatDB = 0
    End Function

    ' Loads materials from a file
    ' --------------------------------------------------------------------------------------------
    Function LoadMaterialsFromFile(strFileName As String, ByRef MatArray() As Material, ByRef MCounter As Integer)
        Dim str As String, i As Integer, j As Integer
        Dim mtmp As String, mline As String
        Dim strArr(30) As String
        Dim MrFile As StreamReader
        Dim Index As Integer, tmpVal As Double

        Call DebugMessage("Loading materials from file " & strFileName, True)

        If My.Computer.FileSystem.FileExists(strFileName) = False Then
            DebugMessage("Warning. Material database file does not exist: " & strFileName, True)
            LoadMaterialsFromFile = -1
            Exit Function
        End If
        ReDim MatArray(10)
        ' MCounter holds the index of the material under construction, so the first "[Name]"
        ' header raises it to 0; it becomes a count only after the loop.
        MCounter = -1
        On Error GoTo ErrHandler_ReadMaterials
        ReDim strArr(30)
        MrFile = My.Computer.FileSystem.OpenTextFileReader(strFileName)
        Do While MrFile.EndOfStream = False
            mline = MrFile.ReadLine
            If Len(mline) > 0 Then
                ' Blank lines and "#" lines are skipped. Other lines are either a "[Name]" header
                ' or a "key=value" pair for the latest header, so a pair placed before any header
                ' has no material to go to.
                If Mid(mline, 1, 1) <> "#" Then        ' Lines starting with "#" are comments
                    If Mid(mline, 1, 1) = "[" Then
                        MCounter = MCounter + 1
                        ' Growing by more than one keeps ReDim calls rare: with 11 slots, index 11
                        ' triggers ReDim to 16, giving 17 slots.
                        If MCounter >= MatArray.Count Then
                            ReDim Preserve MatArray(MCounter + 5)
                        End If
                        ' Drops the first and last character, so "[Silicon]" becomes "Silicon".
                        MatArray(MCounter).Name = Mid(mline, 2, Len(mline) - 2)
                        ' A default color that a later "Color=" line can replace. For example, the
                        ' ninth material (index 8) gets entry 8 Mod 8 = 0.
                        MatArray(MCounter).MatColor = MatStandardColorList((MCounter) Mod (MAX_COLOR))
                        Call MaterialCreatePens(MatArray(MCounter))
                    ElseIf InStr(mline, "=") Then
                        ' Tags are compared exactly and case-sensitively in the Select below;
                        ' unknown tags are ignored.
                        mtmp = Mid(mline, 1, InStr(mline, "=") - 1)            ' mtmp = tag ("name"==value)
                        mline = Mid(mline, InStr(mline, "=") + 1)               ' mline = value
                        ' At most 30 values are split. A 31st piece would keep the rest of the
                        ' line. Values are read with a decimal point whatever the locale.
                        strArr = Split(mline, ",", 30)      ' possible array min. 1
                        With MatArray(MCounter)
                            Select Case (mtmp)
                                ' ElementCount must come before the Elements* lines. Until it is
                                ' set, those loops run zero times and drop their values, and a
                                ' second ElementCount line re-allocates and wipes elements already
                                ' read.
                                Case "ElementCount"
                                    .ElementCount = Val(mline)
                                    ReDim .Elements(.ElementCount - 1)
                                    For i = 0 To .ElementCount - 1
                                        ' Sets the "not given" marker that the pass after the loop
                                        ' resolves.
                                        .Elements(i).ERepl = -1                           ' needed to init here
                                    Next
                                Case "IsVacuum"
                                    ' Any nonzero value counts as vacuum; the saver writes 1 or 0.
                                    .IsVacuum = (Val(mline) <> 0)
                                Case "Description"
                                    .Comment = mline
                                Case "Density"
                                    ' The file stores atoms per ccm; the gram density stays unset
                                    ' until calculated.
                                    .DensityAtpCCM = Val(mline)
                                Case "ElementsZ"
                                    ' Each list must hold at least ElementCount values. A shorter
                                    ' list, or more than 30 elements, throws an index error that
                                    ' ends in the read-failure handler.
                                    For i = 0 To .ElementCount - 1
                                        .Elements(i).Z = CInt(strArr(i))
                                    Next
                                Case "ElementsM"
                                    For i = 0 To .ElementCount - 1
                                        .Elements(i).Mass = Double.Parse(strArr(i), Globalization.CultureInfo.InvariantCulture)
                                    Next
                                Case "ElementsConc"
                                    For i = 0 To .ElementCount - 1
                                        .Elements(i).Fraction = Double.Parse(strArr(i), Globalization.CultureInfo.InvariantCulture)
                                    Next
                                Case "ElementsDispEnergy"
                                    For i = 0 To .ElementCount - 1
                                        .Elements(i).EDisp = Double.Parse(strArr(i), Globalization.CultureInfo.InvariantCulture)
                                    Next
                                Case "ElementsLattEnergy"
                                    For i = 0 To .ElementCount - 1
                                        .Elements(i).ELatt = Double.Parse(strArr(i), Globalization.CultureInfo.InvariantCulture)
                                    Next
                                Case "ElementsSurfEnergy"
                                    For i = 0 To .ElementCount - 1
                                        .Elements(i).ESurf = Double.Parse(strArr(i), Globalization.CultureInfo.InvariantCulture)
                                    Next
                                Case "ElementsReplEnergy"
                                    For i = 0 To .ElementCount - 1
                                        .Elements(i).ERepl = Double.Parse(strArr(i), Globalization.CultureInfo.InvariantCulture)
                                    Next
                                Case "Color"
                                    ' The value is the signed ARGB integer written by ToArgb, so
                                    ' opaque colors appear as negative numbers. The pens are
                                    ' rebuilt because the color changed.
                                    .MatColor = Color.FromArgb(CInt(mline))
                                    Call MaterialCreatePens(MatArray(MCounter))
                            End Select
                        End With
                    End If
                End If
            End If
        Loop
        ' Turns the last index into a count: three headers leave MCounter at 2, and it becomes 3.
        MCounter = MCounter + 1
        MrFile.Close()

        ' Copy the lattice energy to the replacement energy if there is no value 
        For Index = 0 To MCounter - 1
            For i = 0 To MatArray(Index).ElementCount - 1
                If MatArray(Index).Elements(i).ERepl = -1 Then
                    MatArray(Index).Elements(i).ERepl = MatArray(Index).Elements(i).ELatt
                End If
            Next
        Next
        Call DebugMessage("Materials loaded from file " & strFileName & ".", True)

        LoadMaterialsFromFile = 0
        Exit Function

ErrHandler_ReadMaterials:
        ' Resume Next keeps a failing Close, for example on a reader that never opened, from
        ' raising a second error inside the handler.
        On Error Resume Next
        MrFile.Close()
        Call DebugMessage("Cannot read materials from file " & strFileName, True)
        MsgBox("Cannot read material file!", vbCritical)
        Exit Function
    End Function

    ' Stores materials to a file
    ' --------------------------------------------------------------------------------------------
    Function StoreMaterialsToFile(strFileName As String, ByRef MatArray() As Material, ByRef MCounter As Integer, Optional Append As Boolean = False)
        On Error GoTo ErrHandler_WriteMaterials
        Call DebugMessage("Storing materials to file: " & strFileName, True)
        Dim i As Integer
        Dim j As Integer
        Dim strArr(30) As String
        Dim strOutput As String
        ' Numbers are written with a decimal point whatever the locale, as loading reads them.
        Dim Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        ' Loading skips this line because it starts with "#".
        strOutput = "# This file was generated automatically by the GUI for iradina" & vbCrLf
        For i = 0 To MCounter - 1
            With MatArray(i)
                strOutput = strOutput & "[" & .Name & "]" & vbCrLf
                strOutput = strOutput & "Description=" & .Comment & vbCrLf
                ' CInt(True) is -1 in VB, so vacuum is written as 1 and non-vacuum as 0.
                strOutput = strOutput & "IsVacuum=" & -1 * CInt(.IsVacuum) & vbCrLf
                If .IsVacuum = True Then
                    strOutput = strOutput & "Density=0.0" & vbCrLf
                Else
                    strOutput = strOutput & "Density=" & .DensityAtpCCM.ToString(Inv) & vbCrLf
                End If
                strOutput = strOutput & "Color=" & .MatColor.ToArgb & vbCrLf
                If .IsVacuum Then
                    If .ElementCount <> 0 Then
                        .ElementCount = 0
                    End If
                End If
                ' Written before the Elements* lines because the loader needs the count first.
                strOutput = strOutput & "ElementCount=" & .ElementCount & vbCrLf
                If .IsVacuum = False Then
                    strOutput = strOutput & "ElementsZ="
                    For j = 0 To .ElementCount - 1
                        strOutput = strOutput & .Elements(j).Z & ","
                    Next
                    ' Strips the trailing comma. With zero elements it strips the "=" instead,
                    ' leaving a bare "ElementsZ" line that the loader skips because it has no "=".
                    strOutput = Mid(strOutput, 1, Len(strOutput) - 1) & vbCrLf
                    strOutput = strOutput & "ElementsM="
                    For j = 0 To .ElementCount - 1
                        strOutput = strOutput & .Elements(j).Mass.ToString(Inv) & ","
                    Next
                    strOutput = Mid(strOutput, 1, Len(strOutput) - 1) & vbCrLf
                    strOutput = strOutput & "ElementsConc="
                    For j = 0 To .ElementCount - 1
                        strOutput = strOutput & .Elements(j).Fraction.ToString(Inv) & ","
                    Next
                    strOutput = Mid(strOutput, 1, Len(strOutput) - 1) & vbCrLf
                    strOutput = strOutput & "ElementsDispEnergy="
                    For j = 0 To .ElementCount - 1
                        strOutput = strOutput & .Elements(j).EDisp.ToString(Inv) & ","
                    Next
                    strOutput = Mid(strOutput, 1, Len(strOutput) - 1) & vbCrLf
                    strOutput = strOutput & "ElementsLattEnergy="
                    For j = 0 To .ElementCount - 1
                        strOutput = strOutput & .Elements(j).ELatt.ToString(Inv) & ","
                    Next
                    strOutput = Mid(strOutput, 1, Len(strOutput) - 1) & vbCrLf
                    strOutput = strOutput & "ElementsSurfEnergy="
                    For j = 0 To .ElementCount - 1
                        strOutput = strOutput & .Elements(j).ESurf.ToString(Inv) & ","
                    Next
                    strOutput = Mid(strOutput, 1, Len(strOutput) - 1) & vbCrLf
                    strOutput = strOutput & "ElementsReplEnergy="
                    For j = 0 To .ElementCount - 1
                        strOutput = strOutput & .Elements(j).ERepl.ToString(Inv) & ","
                    Next
                    strOutput = Mid(strOutput, 1, Len(strOutput) - 1) & vbCrLf
                End If
                ' A blank line separates material blocks; the loader ignores it.
                strOutput = strOutput & vbCrLf
            End With
        Next

        ' Append adds to an existing file, for example to merge several arrays into one file;
        ' otherwise the file is overwritten.
        If Append = True Then
            My.Computer.FileSystem.WriteAllText(strFileName, strOutput, Append)
        Else
            File.WriteAllText(strFileName, strOutput)
        End If

        Call DebugMessage("Materials stored to file: " & strFileName, True)

        StoreMaterialsToFile = 0
        Exit Function
ErrHandler_WriteMaterials:
        On Error Resume Next
        Call DebugMessage("Error! Cannot store materials to file: " & strFileName, True)
        MsgBox("Cannot write materials to file!", vbCritical)
        Exit Function
    End Function

    ' NormalizeFractions() - normalizes all fraction inside the give material
    ' --------------------------------------------------------------------------------------------
    Function NormalizeFractions(ByVal Mat As Material)    ' Mat.Fractions must be summed up to 1.0!
        Dim i As Integer, Tmp As Double
        Tmp = 0
        For i = 0 To Mat.ElementCount - 1
            Tmp = Tmp + Mat.Elements(i).Fraction
        Next
        For i = 0 To Mat.ElementCount - 1
            Mat.Elements(i).Fraction = Mat.Elements(i).Fraction / Tmp
        Next

        NormalizeFractions = 0
    End Function


    ' Calculates density gr/ccm from density at/ccm
    ' --------------------------------------------------------------------------------------------
    Function MatCalculateGramsPerCCM(ByRef Mat As Material)
        Dim i As Integer, Tmp As Double
        Tmp = 0
        For i = 0 To Mat.ElementCount - 1
            Tmp = Tmp + Mat.Elements(i).Fraction * Mat.Elements(i).Mass
        Next
        Mat.DensityGpCCM = Tmp * Mat.DensityAtpCCM / CONST_NA
        MatCalculateGramsPerCCM = 0
    End Function

    ' Calculates density at/ccm from density at gr/cc
    ' --------------------------------------------------------------------------------------------
    Function MatCalculateAtPerCCM(ByRef Mat As Material)
        Dim i As Integer, Tmp As Double
        Tmp = 0
        For i = 0 To Mat.ElementCount - 1
            Tmp = Tmp + Mat.Elements(i).Fraction * Mat.Elements(i).Mass
        Next
        ' The inverse of MatCalculateGramsPerCCM. With no elements the mean mass is 0, and the
        ' division gives an infinite or NaN density.
        Mat.DensityAtpCCM = Mat.DensityGpCCM / Tmp * CONST_NA
        MatCalculateAtPerCCM = 0
    End Function


    ' Fills a combo box with materials from a given material array
    ' --------------------------------------------------------------------------------------------
    Sub MaterialFillComboBox(ByRef cmbMats As ComboBox, ByRef MatArray() As Material, ByRef MaxIndex As Integer)
        Dim i As Integer
        ' A negative MaxIndex leaves the combo box unchanged, not even cleared; otherwise entries
        ' 0 through MaxIndex inclusive are listed.
        If MaxIndex < 0 Then Exit Sub
        cmbMats.Items.Clear()
        For i = 0 To MaxIndex
            cmbMats.Items.Add(MatArray(i).Name)
        Next
    End Sub

    ' Creates a context menu for the given material array and sets the onClick handler
    ' --------------------------------------------------------------------------------------------
    Sub MaterialCreateContextMenu(ByRef CM As ContextMenuStrip, ByRef MatArray() As Material, Handler As EventHandler, Optional MaxIndex As Integer = 512)
        Dim i As Integer
        Dim strEntry As String

        ' CM is ByRef, so a menu created here is returned to the caller.
        If IsNothing(CM) Then CM = New ContextMenuStrip

        ' Exits before Clear, so a menu with no materials keeps its earlier items.
        If MaxIndex < 0 Then Exit Sub      ' No materials in database
        CM.Items.Clear()

        i = 0
        ' Stops at MaxIndex (inclusive) or at the array end, whichever comes first, so the default
        ' of 512 covers a whole array of up to 513 entries. Menu item i always matches
        ' MatArray(i).
        Do While i <= MaxIndex And i < MatArray.Count
            strEntry = MatArray(i).Name
            If Len(MatArray(i).Comment) > 0 Then
                strEntry = strEntry & " (" & MatArray(i).Comment & ")"
            End If
            CM.Items.Add(strEntry)
            AddHandler CM.Items(i).Click, Handler
            i = i + 1
        Loop
        CM.ShowCheckMargin = False
        CM.ShowImageMargin = False
    End Sub


    ' Copies Material Source to material Dest
    ' --------------------------------------------------------------------------------------------
    Function CopyMaterial(ByRef Source As Material, ByRef Dest As Material)
        Dim i As Integer
        Call DebugMessage("Copying material from " & Source.ToString & " to " & Dest.ToString, True)

        With Source
            Dest.Name = .Name
            Dest.Comment = .Comment
            Dest.IsVacuum = .IsVacuum
            Dest.ElementCount = .ElementCount
            ' With ElementCount 0, ReDim (-1) creates an empty array.
            ReDim Dest.Elements(Dest.ElementCount - 1)
            Dest.DensityGpCCM = .DensityGpCCM
            Dest.DensityAtpCCM = .DensityAtpCCM
            Dest.MatColor = .MatColor
            ' Pens are rebuilt from the copied color rather than shared, and Dest's old pens are
            ' disposed first.
            Call MaterialCreatePens(Dest)
            For i = 0 To Source.ElementCount - 1
                Call CopyElement(Source.Elements(i), Dest.Elements(i))
            Next
        End With
        CopyMaterial = 0
    End Function

    ' Swaps all material properties of Mat A and Mat B
    ' --------------------------------------------------------------------------------------------
    Function SwitchMaterials(ByRef MatA As Material, ByRef MatB As Material)
        ' MatC starts empty, so its first CopyMaterial call makes fresh arrays and pens. Because
        ' CopyMaterial makes fresh arrays for Dest, the swap leaves A and B with their own arrays.
        Dim MatC As New Material
        CopyMaterial(MatA, MatC)
        CopyMaterial(MatB, MatA)     ' Copy B to A
        CopyMaterial(MatC, MatB)     ' Copy C (=A) to B
        SwitchMaterials = 0
    End Function


    ' Copies all properties of an element
    ' --------------------------------------------------------------------------------------------
    Function CopyElement(ByRef Source As MatElement, ByRef Dest As MatElement)
        ' Every field of MatElement is a value type, so a field-by-field copy leaves nothing
        ' shared.
        Dest.Z = Source.Z
        Dest.Mass = Source.Mass
        Dest.Fraction = Source.Fraction
        Dest.EDisp = Source.EDisp
        Dest.ELatt = Source.ELatt
        Dest.ESurf = Source.ESurf
        Dest.ERepl = Source.ERepl
        CopyElement = 0
    End Function

    ' Refresh the list of materials in target
    ' --------------------------------------------------------------------------------------------
    Sub RefreshMaterialList()
        Dim iTmp As Integer
        Call DebugMessage("Refreshing material list ...")
        ' The list box is rebuilt from entries 0 through MatInTargetCounter - 1, so stale entries
        ' beyond the counter are never shown.
        With frmMaterials.listMaterials
            .Items.Clear()
            If MatInTargetCounter > 0 Then
                For iTmp = 0 To MatInTargetCounter - 1
                    .Items.Add(MaterialsInTarget(iTmp).Name)
                Next
            End If
        End With

        ' The color grid on the object-based target form is rebuilt next. After that the special
        ' geometries are updated, so they see the current material list.
        Call FillColorMaterialBox(frmObjectBasedTarget.dgridMaterials)

        Call class_special_geometries.UpdateAllSettings()
        Call DebugMessage("OK", True)
    End Sub

    ' Adding a new material that can be embedded in the target's layers
    ' --------------------------------------------------------------------------------------------
    Sub AddNewTargetMaterial(ByRef MatName As String)
        Call DebugMessage("Adding material " & MatName, True)
        ' Requires MaterialsInTarget to be allocated already. When the array is too short it grows
        ' to MatInTargetCounter + 1 slots. For example, 3 slots and a new count of 4 give ReDim
        ' (4), which is 5 slots.
        MatInTargetCounter = MatInTargetCounter + 1
        If MaterialsInTarget.Count < MatInTargetCounter Then
            ReDim Preserve MaterialsInTarget(MatInTargetCounter)
        End If
        ' Only Name and ElementCount are reset. A slot left behind by DeleteMaterial keeps its old
        ' color, pens, densities and elements. The views are not refreshed here.
        MaterialsInTarget(MatInTargetCounter - 1).Name = MatName
        MaterialsInTarget(MatInTargetCounter - 1).ElementCount = 0
        Call DebugMessage("Material " & MatName & "added", True)
    End Sub

    ' Delete an existing material that was previously embedded in the target's layers
    ' --------------------------------------------------------------------------------------------
    Sub DeleteMaterial(ByRef MatIndexToDelete As Integer)
        Dim iTmp As Integer
        Call DebugMessage("Adding material no. " & MatIndexToDelete.ToString, True)

        ' Shifts the later materials down one place by deep copies. With 4 materials, deleting
        ' index 1 copies 2 to 1 and 3 to 2, and the count becomes 3. The last slot keeps a
        ' duplicate of the last material, but it lies beyond the counter.
        If MatIndexToDelete < MatInTargetCounter - 1 Then
            For iTmp = MatIndexToDelete To MatInTargetCounter - 2
                Call CopyMaterial(MaterialsInTarget(iTmp + 1), MaterialsInTarget(iTmp))
            Next
        End If
        MatInTargetCounter = MatInTargetCounter - 1
        Call DebugMessage("Material no. " & MatIndexToDelete.ToString & " deleted", True)
    End Sub


    ' Clears all materials
    ' --------------------------------------------------------------------------------------------
    Sub ClearAllMaterials()
        ' Only the counter is reset; the array contents stay. Resume Next keeps a failure during
        ' the refresh from reaching the caller.
        On Error Resume Next
        Call DebugMessage("Clearing all materials.", True)
        MatInTargetCounter = 0
        Call RefreshMaterialList()
    End Sub

    ' Displays the material data of a given material in the material data dialog
    ' --------------------------------------------------------------------------------------------
    Sub DisplayMaterialData(ByRef Mat As Material)
        Dim i As Integer
        Call DebugMessage("Display material data for no. " & Mat.ToString, True)

        With frmMaterialEditor
            ' Mat is ByRef, so a missing gram density is calculated from the atomic density and
            ' stored in the caller's material.
            If Mat.DensityGpCCM = 0.0 Then
                Call MatCalculateGramsPerCCM(Mat)
            End If
            .txtDensity.Text = Mat.DensityGpCCM
            ' The format "g5" keeps five significant digits, so 4.99e22 is shown as "4.99E+22".
            .txtAtomicDensity.Text = Mat.DensityAtpCCM.ToString("g5")
            .txtMaterialName.Text = Mat.Name
            .txtDescription.Text = Mat.Comment
            .chkIsVacuum.Checked = Mat.IsVacuum
            .dgridElements.Rows.Clear()

            .lblColor.BackColor = Mat.MatColor


            If (Mat.ElementCount > 0) Then
                ' Adds all rows at once, then fills the cells by column name, so the grid must
                ' have columns named Symbol, Element, Z, Mass, Fraction, Displacement, Lattice,
                ' Surface and Replacement.
                .dgridElements.Rows.Add(Mat.ElementCount)
                For i = 0 To Mat.ElementCount - 1
                    .dgridElements.Rows(i).Cells("Symbol").Value = PSE_ZtoSymbol(Mat.Elements(i).Z)
                    .dgridElements.Rows(i).Cells("Element").Value = PSE_ZtoName(Mat.Elements(i).Z)
                    .dgridElements.Rows(i).Cells("Z").Value = CStr(Mat.Elements(i).Z)
                    .dgridElements.Rows(i).Cells("Mass").Value = CStr(Mat.Elements(i).Mass)
                    .dgridElements.Rows(i).Cells("Fraction").Value = CStr(Mat.Elements(i).Fraction)
                    .dgridElements.Rows(i).Cells("Displacement").Value = CStr(Mat.Elements(i).EDisp)
                    .dgridElements.Rows(i).Cells("Lattice").Value = CStr(Mat.Elements(i).ELatt)
                    .dgridElements.Rows(i).Cells("Surface").Value = CStr(Mat.Elements(i).ESurf)
                    .dgridElements.Rows(i).Cells("Replacement").Value = CStr(Mat.Elements(i).ERepl)
                    .dgridElements.Rows(i).Resizable = DataGridViewTriState.NotSet
                Next ' i
            End If
        End With ' frmMaterialEditor
        Call DebugMessage("Material data displayed for no. " & Mat.ToString, True)

    End Sub

    ' Accepts material data from the material data dialog
    ' --------------------------------------------------------------------------------------------
    Sub AcceptNewMaterialData(ByRef Mat As Material)
        Dim iTmp As Integer
        Call DebugMessage("Updating material data for no. " & Mat.ToString, True)
        ' With Resume Next, a text that CDbl or CInt cannot convert skips only that assignment, so
        ' the field keeps its earlier value and reading continues.
        On Error Resume Next
        With frmMaterialEditor
            Mat.DensityGpCCM = CDbl(.txtDensity.Text)
            Mat.Name = .txtMaterialName.Text
            Mat.Comment = .txtDescription.Text
            Mat.IsVacuum = .chkIsVacuum.Checked
            Mat.MatColor = .lblColor.BackColor
            Call MaterialCreatePens(Mat)
            ' An empty grid leaves the old element array and count in place.
            If .dgridElements.Rows.Count > 0 Then
                Mat.ElementCount = .dgridElements.Rows.Count
                ReDim Mat.Elements(Mat.ElementCount - 1)
                For iTmp = 0 To Mat.ElementCount - 1
                    Mat.Elements(iTmp).Z = CInt(.dgridElements.Rows(iTmp).Cells("Z").Value)
                    ' Mass is rounded to 5 decimals, and the other values to 10.
                    Mat.Elements(iTmp).Mass = Math.Round(CDbl(.dgridElements.Rows(iTmp).Cells("Mass").Value), 5)
                    Mat.Elements(iTmp).Fraction = Math.Round(CDbl(.dgridElements.Rows(iTmp).Cells("Fraction").Value), 10)
                    Mat.Elements(iTmp).EDisp = Math.Round(CDbl(.dgridElements.Rows(iTmp).Cells("Displacement").Value), 10)
                    Mat.Elements(iTmp).ELatt = Math.Round(CDbl(.dgridElements.Rows(iTmp).Cells("Lattice").Value), 10)
                    Mat.Elements(iTmp).ESurf = Math.Round(CDbl(.dgridElements.Rows(iTmp).Cells("Surface").Value), 10)
                    Mat.Elements(iTmp).ERepl = Math.Round(CDbl(.dgridElements.Rows(iTmp).Cells("Replacement").Value), 10)
                Next
            End If
            ' Fractions are normalized before the atomic density is derived, because the mean mass
            ' assumes they sum to 1. The atomic-density text box is never read back; its value
            ' always comes from the gram density.
            Call NormalizeFractions(Mat)
            Call MatCalculateAtPerCCM(Mat)
        End With
        Call DebugMessage("Material data updated for no. " & Mat.ToString, True)
    End Sub

    ' Initializes standard colors for materials
    ' --------------------------------------------------------------------------------------------
    Sub InitColors()
        ' Must run before loading, or default colors come out as Color.Empty.
        MatStandardColorList(0) = Color.Red
        MatStandardColorList(1) = Color.Green
        MatStandardColorList(2) = Color.Blue
        MatStandardColorList(3) = Color.Yellow
        MatStandardColorList(4) = Color.White
        MatStandardColorList(5) = Color.Black
        MatStandardColorList(6) = Color.Gray
        MatStandardColorList(7) = Color.LightBlue

    End Sub

    ' Updates the color material list box (buttons for color, name of material)
    ' --------------------------------------------------------------------------------------------
    Sub FillColorMaterialBox(dGridView As DataGridView)
        Dim iTmp As Integer
        Call DebugMessage("Filling color material box ... ", False)
        With dGridView
            .Rows.Clear()
            ' One row per target material: cell 0 is the color swatch and cell 1 the name, so the
            ' grid needs at least two columns.
            For iTmp = 0 To MatInTargetCounter - 1
                .Rows.Add()
                .Rows(iTmp).Cells(0).Style.BackColor = MaterialsInTarget(iTmp).MatColor
                ' Matching the selection color to the swatch keeps a selected row showing the
                ' material color.
                .Rows(iTmp).Cells(0).Style.SelectionBackColor = .Rows(iTmp).Cells(0).Style.BackColor
                .Rows(iTmp).Cells(1).Value = MaterialsInTarget(iTmp).Name
                .Rows(iTmp).Cells(1).Selected = True
            Next
        End With
        Call DebugMessage("OK", True)
    End Sub

    ' Creates the pens for the given material from its color
    ' --------------------------------------------------------------------------------------------
    Sub MaterialCreatePens(ByRef Mat As Material)
        ' The pens being replaced are released first.
        If Mat.Pens IsNot Nothing Then
            ' Releases the drawing handles of pens about to be replaced, since calling this again
            ' for the same material is routine.
            For Each OldPen As Pen In Mat.Pens
                OldPen.Dispose()
            Next
        End If
        ' For example, the color (200, 100, 30) gives a light pen (248, 148, 78) and a dark pen
        ' (152, 52, 0), because 30 - 48 is clamped to 0.
        ReDim Mat.Pens(2)        ' 3 pens: [0] = original color, [1] = light (+48), [2] = dark (-48)
        Mat.Pens(0) = New Pen(Mat.MatColor)            ' store original color in first pen
        Mat.Pens(1) = New Pen(Mat.MatColor)            ' light color = original color + 48 (or 255)
        Mat.Pens(2) = New Pen(Mat.MatColor)            ' dark color = original color - 48 (or 0)

        ' Pen.Color is a property, so passing it ByRef makes VB copy the value in and write the
        ' changed color back through the property setter.
        AddColorComponent(Mat.Pens(1).Color, ColorLighterOffset)
        AddColorComponent(Mat.Pens(2).Color, ColorDarkerOffset)
    End Sub

    ' Adds an offset "Offset" to the color "Col"
    ' --------------------------------------------------------------------------------------------
    Sub AddColorComponent(ByRef Col As Color, Offset As Integer)
        Dim ARGB, B, g, r, a As Integer
        ' Alpha is taken but never offset.
        ARGB = Col.ToArgb
        B = ARGB And &HFF
        g = (ARGB And &HFF00) >> 8
        r = (ARGB And &HFF0000) >> 16
        ' &HFF000000 is a negative Integer literal, so for alpha 128 or more this shift gives a
        ' negative number, for example -1 for alpha 255. Shifting it back left by 24 restores the
        ' same top byte, so alpha comes through unchanged.
        a = (ARGB And &HFF000000) >> 24
        ' Offset
        r = r + Offset
        g = g + Offset
        B = B + Offset

        ' Crop
        If r > &HFF Then r = &HFF
        If r < &H0 Then r = &H0
        If g > &HFF Then g = &HFF
        If g < &H0 Then g = &H0
        If B > &HFF Then B = &HFF
        If B < &H0 Then B = &H0
        ' Recreate ARGB
        g = g << 8
        r = r << 16
        a = a << 24

        ' Channels are clamped to 0..255 before this, so their bits do not overlap when combined
        ' with Or.
        ARGB = r Or g Or B Or a
        Col = Color.FromArgb(ARGB)
    End Sub


    ' Calls Dialog to get new material from User, returns -1 if user aborted.
    ' --------------------------------------------------------------------------------------------
    Function GetMaterialFromUser(Optional DefaultMaterial As Integer = 0) As Integer
        ' The result is whatever the selector form leaves in SelectedMaterial after its modal
        ' dialog closes; if the form does not change it, DefaultMaterial comes back.
        frmMaterialSelector.SelectedMaterial = DefaultMaterial
        frmMaterialSelector.ShowDialog()
        GetMaterialFromUser = frmMaterialSelector.SelectedMaterial
    End Function

End Module
