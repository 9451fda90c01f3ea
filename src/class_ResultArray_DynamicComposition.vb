' Loads one step of dynamic composition output and shows it as total atomic density, as the
' density of one chosen element, or as an RGB mix of three elements. InitStuff reads the step from
' the file name's numeric suffix and builds a "Select data" context menu from
' class_dynamic.ListOfElementsInTarget. The menu handlers and SelectCompositionStep change
' ArrayType, SelectedElementIndex, ElementsRGB or FileName, and then all go through UpdateMyStuff.
' UpdateMyStuff renames the array, reloads it through LoadNormalDataFile and redraws. Each data
' line holds the density in column 2 and per-element fractions from column 3 onward.
Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' Class for result array with dynamic composition data.
''' </summary>
Public Class class_ResultArray_DynamicComposition
    Inherits class_ResultArray_NormalData

    ''' <summary>
    ''' Top-level "Select data" item, inserted at the head of the picture's context menu. Its
    ''' children are CM_Element_MenuStrips.
    ''' </summary>
    Public CM_Element_Selector As ToolStripMenuItem
    ''' <summary>
    ''' Slot layout: 0 is atomic density, 1 is multi-element RGB, and 2 onward hold one item per
    ''' target element in list order. The click handler depends on this layout.
    ''' </summary>
    Public CM_Element_MenuStrips() As ToolStripMenuItem

    ''' <summary>
    ''' Upper bound for SelectCompositionStep. It stays 0 when the config ratio cannot be computed,
    ''' and then every step is rejected.
    ''' </summary>
    Public CompositionStepCount As Integer = 0
    ''' <summary>
    ''' 1-based step number; step 1 corresponds to zero fluence.
    ''' </summary>
    Public SelectedCompositionStep As Integer = 0
    Public SelectedCompositionFluence As Double
    ''' <summary>
    ''' Element index (into ListOfElementsInTarget) for the red, green and blue channels. All three
    ''' start at 0, the first element.
    ''' </summary>
    Public ElementsRGB(2) As Integer
    Public CM_RGBMenuStrips(2) As ToolStripMenuItem
    ''' <summary>
    ''' Indexed (channel, element). It is resized once the element count is known.
    ''' </summary>
    Public CM_ElementRGBMenuStrips(2, 0) As ToolStripMenuItem

    ''' <summary>
    ''' Index into ListOfElementsInTarget. The element's fraction is read from column 3 + this
    ''' index.
    ''' </summary>
    Public SelectedElementIndex As Integer = 0

    ''' <summary>
    ''' Parses the text after the last dot, e.g. "comp.00012" gives 12. Non-numeric text gives 0,
    ''' and a name without a dot is parsed whole.
    ''' </summary>
    Public Shared Function GetStepFromFileName(ByVal strFileName As String) As Integer
        Dim pathParts() As String = Split(strFileName, ".")
        Return CInt(Val(pathParts(pathParts.Count - 1)))
    End Function

    ''' <summary>
    ''' Step count is max_no_ions / dynamic_ion_step rounded by CInt, e.g. 100000 / 5000 = 20. A
    ''' zero or missing step setting gives Infinity or NaN, CInt then raises, and Resume Next leaves
    ''' 0.
    ''' </summary>
    Public Shared Function GetMaxDynamicStep()
        'returns 0 on failure.
        On Error Resume Next
        Dim dMaxSteps As Integer = 0
        dMaxSteps = CInt(Val(GetConfigSetting("max_no_ions", Project.ConfigFile)) / Val(GetConfigSetting("dynamic_ion_step", Project.ConfigFile)))
        Return dMaxSteps
    End Function

    ''' <summary>
    ''' Common refresh path after any step, element or RGB change. Fluence must be recomputed before
    ''' CreateArrayName because the name shows it, and the data must be reloaded before the colour
    ''' scale and redraw read DataMin/DataMax.
    ''' </summary>
    Private Sub UpdateMyStuff()
        ' Example: step 3 with FluencePerStep 1e15 gives 2e15 ions/cm².
        SelectedCompositionFluence = (SelectedCompositionStep - 1) * class_dynamic.FluencePerStep
        Me.CreateArrayName() 'Update name of result array.
        Me.MyWindow.Text = Me.ArrayName 'Update title of result display window.
        Me.LoadArray(FileName, DataTypes.DT_DynamicComposition, False, 1, True)
        ' Default arguments replace the old values instead of adding to them.
        Me.LoadNormalDataFile(FileName) 'Use specialized routine to load data.
        Me.InitColorScale() 'Colours follow the new data's range, as after a load.
        Me.DoAutoRedraw() 'Display data (optionally).
        Me.DisplayDataInToolBox() 'Update contents of toolbox.
    End Sub

    ''' <summary>
    ''' Accepts only 1 to CompositionStepCount. A rejected step is logged and leaves the current
    ''' data as it is.
    ''' </summary>
    Public Sub SelectCompositionStep(ByVal CStep As Integer)
        If CStep > CompositionStepCount Then
            DebugMessage("Error: selected dynamic step " & CStep & " too large (max: " & CompositionStepCount & ")", True)
            Exit Sub
        End If
        If CStep < 1 Then
            DebugMessage("Error: selected dynamic step " & CStep & " too small.", True)
            Exit Sub
        End If
        SelectedCompositionStep = CStep
        ' The name must hold the five-digit suffix plus at least one more character.
        If Len(Me.FileName) < 6 Then Exit Sub
        ' The last five characters are swapped for the zero-padded step, e.g. "run.00003" with
        ' CStep 12 becomes "run.00012".
        Me.FileName = Mid(Me.FileName, 1, Len(Me.FileName) - 5)
        Me.FileName = Me.FileName + CStep.ToString("00000")
        If Not My.Computer.FileSystem.FileExists(Me.FileName) Then
            DebugMessage("Error: file " & Me.FileName & " not found.", True)
            Exit Sub
        End If

        Me.UpdateMyStuff()
    End Sub

    ''' <summary>
    ''' Load dynamic composition data file.
    ''' </summary>
    ''' <param name="strFileName">File name incl. path</param>
    ''' <param name="KeepOldData">If true, old data is kept and multiplied with AddingFactor and added to loaded data</param>
    ''' <param name="AddingFactor">Factor multiplying to loaded data (the default is 1)</param>
    ''' <returns>0 on success, -1 otherwise.</returns>
    Public Overrides Function LoadNormalDataFile(ByVal strFileName As String, Optional ByVal KeepOldData As Boolean = False, Optional ByVal AddingFactor As Double = 1) As Integer
        ' Reads one value per line into DataArray in line order, tracking the min and max as it
        ' goes. Columns 0 and 1 are not read here.
        DebugMessage("Loading composition result file ... " & strFileName & " ", False)
        On Error GoTo Failed
        Dim ElementDensity As Double
        Dim RGBDensity(2) As Double
        Dim sr As IO.StreamReader

        Dim i, j As Integer
        Dim MinimumValue, MaximumValue As Double
        Dim str As String
        ' Replaced by each Split result. With a limit of 20, the last piece keeps the rest of the
        ' line unsplit.
        Dim strSplit(20) As String 'Assume no more than 20 energy groups.
        On Error GoTo Failed
        sr = New IO.StreamReader(strFileName)
        On Error GoTo Failed
        MinimumValue = Double.MaxValue
        MaximumValue = Double.MinValue
        i = 0
        ' Stops at ArrayCount or at end of file. A shorter file leaves the remaining DataArray
        ' entries untouched.
        While i < Me.ArrayCount And Not sr.EndOfStream
            str = sr.ReadLine()
            ' Any space in the line selects space splitting, otherwise tabs are used. Columns must
            ' therefore be separated by exactly one space or one tab for the indices to line up.
            If InStr(str, " ") Then
                strSplit = Split(str, " ", 20)
            Else
                strSplit = Split(str, vbTab, 20)
            End If
            Select Case Me.ArrayType
                Case ArrayTypes.AT_SINGLE_COLUMN
                    ' AT_SINGLE_COLUMN is column 2 multiplied by the selected element's column,
                    ' which starts at column 3.
                    ElementDensity = Val(strSplit(2)) * Val(strSplit(3 + SelectedElementIndex))
                Case ArrayTypes.AT_MULTICOMPOSITION
                    ElementDensity = Val(strSplit(2))
                    ' In AT_MULTICOMPOSITION, DataArray keeps the column 2 value and only the three
                    ' RGB products go into DataArrayVec.
                    RGBDensity(0) = ElementDensity * Val(strSplit(3 + ElementsRGB(0)))
                    RGBDensity(1) = ElementDensity * Val(strSplit(3 + ElementsRGB(1)))
                    RGBDensity(2) = ElementDensity * Val(strSplit(3 + ElementsRGB(2)))
                Case Else
                    ElementDensity = Val(strSplit(2))
            End Select

            ' With KeepOldData the scaled value is added to the existing entry, and min/max cover
            ' the sums. The RGB vector values are always replaced, never accumulated.
            If KeepOldData Then
                DataArray(i) = DataArray(i) + AddingFactor * ElementDensity
            Else
                DataArray(i) = AddingFactor * ElementDensity
            End If
            If DataArray(i) > MaximumValue Then MaximumValue = DataArray(i)
            If DataArray(i) < MinimumValue Then MinimumValue = DataArray(i)
            If Me.ArrayType = ArrayTypes.AT_MULTICOMPOSITION Then
                For j = 0 To 2
                    DataArrayVec(j, i) = AddingFactor * RGBDensity(j)
                Next
            End If
            i += 1
        End While
        ' No lines read leaves Max below Min. The range then falls back to 0..1 so later colour
        ' scaling has a nonzero width.
        If MaximumValue < MinimumValue Then
            MaximumValue = 1
            MinimumValue = 0
        End If
        Me.DataMax = MaximumValue
        Me.DataMin = MinimumValue
        DebugMessage("OK", True)
        sr.Close()
        Return 0
' Any error, including a missing file or a line with too few columns, returns -1. DataMax/DataMin
' keep their old values, and DataArray may be partly overwritten.
Failed:
        On Error Resume Next
        DebugMessage("failed!", True)
        If Not IsNothing(sr) Then sr.Close()
        Return -1
    End Function


    Public Overrides Sub DisplayDataInToolBox(Optional ByVal DoNotCallMyBaseFunction As Boolean = False)
        ' The base toolbox display runs unless the caller passes true. This class sets no extra
        ' toolbox fields.
        If Not DoNotCallMyBaseFunction Then MyBase.DisplayDataInToolBox()
        BlockAutoRedraw = True
        With ToolBoxWindow
        End With
        BlockAutoRedraw = False
    End Sub

    'Add cursor info text for this special array class.
    Public Overrides Sub ShowPointInfo(ByRef InfoPoint As PointF, ByRef strTarget As String)
        ' On any error strTarget keeps its previous text.
        On Error GoTo Failed
        Dim tmpvalue As Double
        Dim strInfo As String = ""
        Dim p() As Double = New Double(2) {}
        ' p must be pre-sized to three entries, which receive x, y and z in nm. The returned value
        ' is the data value shown below.
        tmpvalue = MyBase.Get3DPointFrom2DPosition(InfoPoint, p, True)
        strInfo = "X: " & p(0).ToString("g4") & " nm"
        strInfo &= vbNewLine & "Y: " & p(1).ToString("g4") & " nm"
        strInfo &= vbNewLine & "Z: " & p(2).ToString("g4") & " nm"
        ' Only AT_DENSITY and AT_SINGLE_COLUMN show a value line. AT_MULTICOMPOSITION shows
        ' coordinates only.
        If Me.ArrayType = ArrayTypes.AT_DENSITY Or Me.ArrayType = ArrayTypes.AT_SINGLE_COLUMN Then
            strInfo = strInfo & vbNewLine & "Value 1/cm³:" & vbNewLine & tmpvalue.ToString("g4")
        End If
        strTarget = strInfo
Failed:
    End Sub


    ''' <summary>
    ''' Set name for result array, depending on type etc.
    ''' </summary>
    ''' <returns>0.</returns>
    Public Overrides Function CreateArrayName()
        ' Example: 2.5e15 formats as "2.5E+15 ions/cm^2".
        Dim Fluence As String = Me.SelectedCompositionFluence.ToString("g3") & " ions/cm^2"
        If Me.ArrayType = ArrayTypes.AT_SINGLE_COLUMN Then
            ' AT_SINGLE_COLUMN names the selected element, which needs the target's element list.
            If IsNothing(class_dynamic.ListOfElementsInTarget) Then
                ' Without an element list the name cannot show the element.
                ArrayName = "error"
            Else
                Me.ArrayName = class_dynamic.ListOfElementsInTarget(Me.SelectedElementIndex) & " density after dynamic step " _
                    & Me.SelectedCompositionStep & ", Fl: " & Fluence & ", E: " & Me.EnergyName
            End If
        Else
            Me.ArrayName = GetTypeName(Me.ArrayType) & " after dynamic step " _
                & Me.SelectedCompositionStep & ", Fl: " & Fluence & ", E: " & Me.EnergyName
        End If
        ' Always returns 0.
        Return 0
    End Function


    ''' <summary>
    ''' Initialize class members, set data type, etc.
    ''' </summary>
    ''' <param name="InitString">Passed on to the base class.</param>
    Public Overrides Sub InitStuff(Optional ByVal InitString As String = "")
        ' Base initialisation runs first. The step is then parsed from FileName, so FileName must
        ' already end in the five-digit step.
        MyBase.InitStuff(InitString)
        ' Starts in total-density mode, matching menu slot 0, which is checked.
        Me.ArrayType = ArrayTypes.AT_DENSITY
        Me.CompositionStepCount = GetMaxDynamicStep()
        Me.SelectedCompositionStep = GetStepFromFileName(Me.FileName)
        Me.SelectedCompositionFluence = (Me.SelectedCompositionStep - 1) * class_dynamic.FluencePerStep
        ' PrepareContextMenuForElements reads ListOfElementsInTarget.Count, so the list must be
        ' filled by this point.
        If class_dynamic.DYNAMIC Then class_dynamic.GetListOfElementsInTarget(class_dynamic.ListOfElementsInTarget)
        Me.PrepareContextMenuForElements()
    End Sub


    ''' <summary>
    ''' Prepare the context menu for selecting which element to show values for.
    ''' </summary>
    Private Sub PrepareContextMenuForElements()
        Me.CM_Element_Selector = New ToolStripMenuItem()
        Me.CM_Element_Selector.Text = "Select &data"
        ' Upper bound Count+1 gives Count+2 slots, e.g. three elements give slots 0 to 4.
        ReDim Me.CM_Element_MenuStrips(class_dynamic.ListOfElementsInTarget.Count + 1)

        Me.CM_Element_MenuStrips(0) = New ToolStripMenuItem("&Atomic density")
        AddHandler Me.CM_Element_MenuStrips(0).Click, AddressOf HandleClicksOnDataSelectContextMenu
        Me.CM_Element_MenuStrips(0).Checked = True

        For i As Integer = 1 To class_dynamic.ListOfElementsInTarget.Count
            ' Element i-1 goes into slot i+1, so the first element lands in slot 2.
            Me.CM_Element_MenuStrips(i + 1) = New ToolStripMenuItem(class_dynamic.ListOfElementsInTarget(i - 1))
            AddHandler Me.CM_Element_MenuStrips(i + 1).Click, AddressOf HandleClicksOnDataSelectContextMenu
        Next
        Me.CM_Element_MenuStrips(1) = New ToolStripMenuItem("&Multi-element RGB")
        AddHandler Me.CM_Element_MenuStrips(1).Click, AddressOf HandleClicksOnDataSelectContextMenu
        Me.CM_RGBMenuStrips(0) = New ToolStripMenuItem("&Red")
        Me.CM_RGBMenuStrips(1) = New ToolStripMenuItem("&Green")
        Me.CM_RGBMenuStrips(2) = New ToolStripMenuItem("&Blue")
        For i As Integer = 0 To 2
            Me.CM_Element_MenuStrips(1).DropDownItems.Add(Me.CM_RGBMenuStrips(i))
        Next
        ' Each channel gets its own item per element, so each channel's checks are independent.
        ReDim Me.CM_ElementRGBMenuStrips(2, class_dynamic.ListOfElementsInTarget.Count - 1)
        For j As Integer = 0 To 2
            For i As Integer = 0 To class_dynamic.ListOfElementsInTarget.Count - 1
                Me.CM_ElementRGBMenuStrips(j, i) = New ToolStripMenuItem(class_dynamic.ListOfElementsInTarget(i))
                AddHandler Me.CM_ElementRGBMenuStrips(j, i).Click, AddressOf HandleClicksOnRGBElementSelectContextMenuItem
                Me.CM_RGBMenuStrips(j).DropDownItems.Add(Me.CM_ElementRGBMenuStrips(j, i))
            Next
        Next
        ' Added in index order: atomic density, RGB, then the elements.
        CM_Element_Selector.DropDownItems.AddRange(CM_Element_MenuStrips)
        MyWindow.contextMenuPic.Items.Insert(0, CM_Element_Selector)
    End Sub

    ''' <summary>
    ''' Identifies the sender by reference against the slot layout. RGB mode leaves ElementName as
    ''' it was.
    ''' </summary>
    Private Sub HandleClicksOnDataSelectContextMenu(ByVal Sender As Object, ByVal e As EventArgs)
        If Object.ReferenceEquals(Sender, Me.CM_Element_MenuStrips(0)) Then
            Me.VectorData = False
            Me.ArrayType = ArrayTypes.AT_DENSITY
            ElementName = "all"
        ElseIf Object.ReferenceEquals(Sender, Me.CM_Element_MenuStrips(1)) Then
            Me.VectorData = True
            Me.ArrayType = ArrayTypes.AT_MULTICOMPOSITION
        Else
            Me.VectorData = False
            Me.ArrayType = ArrayTypes.AT_SINGLE_COLUMN
            ' Slot i maps to element index i - 2.
            For i As Integer = 2 To CM_Element_MenuStrips.Count - 1
                If Object.ReferenceEquals(Sender, Me.CM_Element_MenuStrips(i)) Then
                    Me.SelectedElementIndex = i - 2
                    ElementName = class_dynamic.ListOfElementsInTarget(i - 2)
                End If
            Next
        End If
        ' Only the data-selection items are unchecked. The checks in the RGB channel submenus are
        ' kept.
        UncheckMenuItemList(Me.CM_Element_MenuStrips)
        Dim tmpTSMenuItem As ToolStripMenuItem = Sender
        tmpTSMenuItem.Checked = True
        UpdateMyStuff()
    End Sub

    ''' <summary>
    ''' The clicked item's OwnerItem is its channel submenu, which gives the channel. That channel's
    ''' items are unchecked and the clicked element is found by reference.
    ''' </summary>
    Private Sub HandleClicksOnRGBElementSelectContextMenuItem(ByVal Sender As Object, ByVal e As EventArgs)
        Dim RGBIndex As Integer
        Dim ElementIndex As Integer
        Dim tmpTSMenuItem As ToolStripMenuItem = Sender

        For i As Integer = 0 To 2
            If Object.ReferenceEquals(Me.CM_RGBMenuStrips(i), tmpTSMenuItem.OwnerItem) Then
                RGBIndex = i
                For j As Integer = 0 To (class_dynamic.ListOfElementsInTarget.Count - 1)
                    Me.CM_ElementRGBMenuStrips(i, j).Checked = False
                    If Object.ReferenceEquals(Sender, Me.CM_ElementRGBMenuStrips(i, j)) Then ElementIndex = j
                Next
            End If
        Next
        ' Both locals default to 0 if no match is found.
        Me.ElementsRGB(RGBIndex) = ElementIndex
        tmpTSMenuItem.Checked = True
        ' The new mapping only affects the loaded data in AT_MULTICOMPOSITION mode. The other
        ' modes do not read ElementsRGB.
        UpdateMyStuff()
    End Sub

End Class
