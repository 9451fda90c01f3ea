Imports System.IO

''' <summary>
''' Base for the dynamic algorithms. The shared fields hold one set of common parameters for all
''' algorithm objects, and subclasses keep their own extra parameters as instance fields.
''' </summary>
Public MustInherit Class class_dynamic
    ' This is the general class definition for the dynamic algorithms. Future algorithms derive from here

    ' Contains reference to Dynamic Algorithm class
    Public AlgorithmType As Dynamic_Algorithms

    Public Shared dynamic_ion_step As Integer               ' Apply dynamic processes each so many ions
    Public Shared dynamic_store_step As Integer             ' Store results after so many dynamic steps
    Public Shared dynamic_proj_factor As Double             ' projectile factor for diradina calculations (reduction of sputtering)

    Public Shared FluencePerStep As Double                  ' Fluence per step

    Public Shared ListOfDynamicAlgorithms() As class_dynamic    ' Contains the list of all dynamic algorithms

    Public Shared SelectedAlgorithm As Integer              ' Index of the algorithm currently selected

    Public Shared DynamicAlgorithmNames() As String         ' Names of dynamic algorithms
    Public Shared DynamicAlgorithmDescriptions() As String  ' Descriptions
    Public Const DynamicAlgorithmCount As Integer = 7       ' The number of algorithms known here

    Public Shared ListOfElementsInTarget() As String        ' List of all elements in target

    Public Shared DYNAMIC As Boolean = False                ' True if dynamic algorithms are available
    Public Shared DynamicHasBeenInitialized As Boolean = False
    ''' <summary>
    ''' Raised while code fills the grid, so AcceptDataGridParameters ignores calls made during the
    ''' fill.
    ''' </summary>
    Public Shared BlockAccess As Boolean = False

    ' Helper functions
    Public Shared Function GetListOfElementsInTarget(ByRef strTarget() As String) As Integer
        ' Reads out the list of considered ions from the default ionfile
        Dim mystream As StreamReader    ' For reading
        Dim strLine As String           ' contains the complete line read
        Dim p As Integer                ' update index (if ElementCount grows, these operations are more efficient)
        Dim ReturnIonCount As Integer   ' Index at which the Ion count is stored
        Dim ionfile As String           ' Full name of ionfile

        ' Slot 0 is reserved for the ion entry. If the file is missing, the caller gets this
        ' single empty slot and 0.
        ReDim strTarget(0 To 0)

        ' Option for later implementation (read from project file)
        ReturnIonCount = 0

        ' Define ion file
        ionfile = Settings.iradinaWorkingDirectory & "\" & "temp_elementfile.iradina"

        ' Test whether default elements file exists
        If Not My.Computer.FileSystem.FileExists(ionfile) Then
            DebugMessage("Error: Cannot read elements from " & ionfile, True, False)
            Return 0
        End If
        ' Elements fill from index 1, and the array grows to p + 2 when full, so its upper bound
        ' is not the element count. For example, three elements leave an upper bound of 4, with
        ' slot 4 unused.
        p = 1
        mystream = My.Computer.FileSystem.OpenTextFileReader(ionfile)
        Do While Not mystream.EndOfStream
            strLine = mystream.ReadLine()
            ' Lines of two characters or fewer, lines starting with "#" and lines not starting
            ' with "[" are skipped.
            If Len(strLine) > 2 Then
                If Not Mid(strLine, 1, 1) = "#" Then
                    If Mid(strLine, 1, 1) = "[" Then
                        ' This is the first line, which contains ion properties
                        ' get all properties
                        Select Case strLine
                            Case "[ion]"
                                ' Ignore
                                strTarget(0) = "ion"
                            Case Else
                                ' Each element counts...
                                If (strTarget.GetUpperBound(0) < p) Then ReDim Preserve strTarget(0 To p + 1)

                                ' We have a new ion, remove the brackets and store in list
                                strTarget(p) = Mid(strLine, 2, Len(strLine) - 2)
                                p = p + 1
                        End Select
                    End If
                End If
            End If
        Loop
        mystream.Close()

        ' Always 0, because ReturnIonCount is never changed.
        Return ReturnIonCount
    End Function

    ''' <summary>
    ''' Sets the shared DYNAMIC flag as well as returning it, and the routines below test that flag.
    ''' </summary>
    Public Shared Function CheckDynamicAvailability()
        ' Check if "DIRADINA.EXE" is present in iradina working directory
        DYNAMIC = My.Computer.FileSystem.FileExists(Settings.iradinaWorkingDirectory & "\" & "diradina.exe")
        Return DYNAMIC
    End Function

    Public Shared Sub InitAndUpdateDynamics()
        ' Update all visible dynamic algorithms and controls
        Dim i As Integer

        ' Returning here leaves ListOfDynamicAlgorithms and the name arrays unallocated.
        ' AcceptDynamicConfigSettings and ReadAllAdditionalConfigFileSettings check DYNAMIC before
        ' using them.
        If Not DYNAMIC Then
            frmSimPars.tabSelect.Visible = False
            Exit Sub
        End If

        frmSimPars.tabSelect.Visible = True
        frmSimPars.lblNA.Visible = False

        ' --------------------------------------------------
        ' Possible algorithms
        ReDim DynamicAlgorithmNames(0 To DynamicAlgorithmCount - 1)
        ReDim DynamicAlgorithmDescriptions(0 To DynamicAlgorithmCount - 1)

        ' Algorithm type names
        DynamicAlgorithmNames(Dynamic_Algorithms.DYNAL_none) = "None"
        DynamicAlgorithmDescriptions(Dynamic_Algorithms.DYNAL_none) = "No dynamic composition variations are made"

        DynamicAlgorithmNames(Dynamic_Algorithms.DYNAL_simple) = "Simple"
        DynamicAlgorithmDescriptions(Dynamic_Algorithms.DYNAL_simple) = "Simple update of composition vectors, no relaxation"

        DynamicAlgorithmNames(Dynamic_Algorithms.DYNAL_threshold_drop) = "Threshold density"
        DynamicAlgorithmDescriptions(Dynamic_Algorithms.DYNAL_threshold_drop) = "Update of composition, cell emptied below threshold density"

        DynamicAlgorithmNames(Dynamic_Algorithms.DYNAL_x_relax) = "X relaxation"
        DynamicAlgorithmDescriptions(Dynamic_Algorithms.DYNAL_x_relax) = "Update of composition, cell densities, relax along x columns"

        DynamicAlgorithmNames(Dynamic_Algorithms.DYNAL_prio_relax) = "Priority relaxation"
        DynamicAlgorithmDescriptions(Dynamic_Algorithms.DYNAL_prio_relax) = "Update of composition and densities, relax cell density sorted by density excess, in any directions"

        DynamicAlgorithmNames(Dynamic_Algorithms.DYNAL_xprio_relax) = "Priority relaxation starting from back-plane"
        DynamicAlgorithmDescriptions(Dynamic_Algorithms.DYNAL_xprio_relax) = "Update of composition and densities, relax cell density sorted by density excess plane by plane, in any direction"

        DynamicAlgorithmNames(Dynamic_Algorithms.DYNAL_iso_relax) = "Isotropic relaxation"
        DynamicAlgorithmDescriptions(Dynamic_Algorithms.DYNAL_iso_relax) = "Update of composition and densities, relax cell densities by isotropic relaxation and cell redistribution"

        ' Create list of objects
        SelectedAlgorithm = Dynamic_Algorithms.DYNAL_none

        ' Each New runs the base constructor, which resets dynamic_ion_step, dynamic_store_step
        ' and dynamic_proj_factor to 100, 1 and 1.
        ReDim ListOfDynamicAlgorithms(0 To DynamicAlgorithmCount - 1)
        ListOfDynamicAlgorithms(Dynamic_Algorithms.DYNAL_none) = New class_dynamic_none()
        ListOfDynamicAlgorithms(Dynamic_Algorithms.DYNAL_simple) = New class_dynamic_simple()
        ListOfDynamicAlgorithms(Dynamic_Algorithms.DYNAL_threshold_drop) = New class_dynamic_threshold_drop()
        ListOfDynamicAlgorithms(Dynamic_Algorithms.DYNAL_x_relax) = New class_dynamic_x_relax()
        ListOfDynamicAlgorithms(Dynamic_Algorithms.DYNAL_prio_relax) = New class_dynamic_prio_relax()
        ListOfDynamicAlgorithms(Dynamic_Algorithms.DYNAL_xprio_relax) = New class_dynamic_xprio_relax()
        ListOfDynamicAlgorithms(Dynamic_Algorithms.DYNAL_iso_relax) = New class_dynamic_iso_relax()

        ' Flag gets set as soon as algorithms has finished its setup, so that selecting the
        ' first one below fills grid, description and fluence per step
        DynamicHasBeenInitialized = True

        ' Add Algorithms to combobox
        With frmSimPars.cmbSelectDynamicAlgorithm
            .Items.Clear()
            For i = 0 To DynamicAlgorithmCount - 1
                ' Entry i is labelled from list element i, so combo position i matches list index
                ' i.
                .Items.Add(i & ": " & DynamicAlgorithmNames(ListOfDynamicAlgorithms(i).AlgorithmType))
            Next
            .SelectedIndex = 0
        End With
    End Sub

    Public Shared Sub SelectDynamicAlgorithm(ByVal Index As Integer)
        ' Selects the proper algorithm and displays it graphically in the GUI
        BlockAccess = True

        ' An out-of-range Index, such as -1 when nothing is selected, keeps the current algorithm,
        ' but fluence is still recalculated.
        If Index > -1 And Index < ListOfDynamicAlgorithms.Count Then
            SelectedAlgorithm = Index

            ' Make visible the appropriate datagrid
            ListOfDynamicAlgorithms(Index).FillDataGridWithMyParameters(frmSimPars.dGridDynamicParameters)

            ' Display the appropriate textual description
            frmSimPars.lblDescription.Text = DynamicAlgorithmDescriptions(ListOfDynamicAlgorithms(Index).AlgorithmType)
        End If
        ' Pending events run while BlockAccess is still True, so grid changes raised by the refill
        ' are ignored.
        Application.DoEvents()
        BlockAccess = False

        RecalculateFluence()
    End Sub

    Public Shared Sub AcceptDynamicConfigSettings()
        If Not DYNAMIC Then Exit Sub

        ' NOTE: Only call this subroutine and function upon
        '       project load and upon clicking OK in the dynamic settings panel
        ListOfDynamicAlgorithms(SelectedAlgorithm).StoreDynamicConfigSettings()
    End Sub

    Public Shared Sub ReadAllAdditionalConfigFileSettings()
        ' Reads settings for all algorithms (not just the selected one)
        Dim i As Integer

        ' Return if not available
        If Not DYNAMIC Then Exit Sub

        For i = 0 To DynamicAlgorithmCount - 1
            ' Entries not created are skipped.
            If Not IsNothing(ListOfDynamicAlgorithms(i)) Then
                ListOfDynamicAlgorithms(i).ReadAdditionalConfigFileSettings()
            End If
        Next

        ' Update fluence display
        RecalculateFluence()
    End Sub

    Public Shared Sub RecalculateFluence()
        ' Fluence per step is fluence per ion times ions per step times the projectile factor. For
        ' example, 1e10 * 100 * 1 gives 1e12 ions/cm^2, shown with five significant digits.
        FluencePerStep = FluencePerIon() * dynamic_ion_step * dynamic_proj_factor
        frmSimPars.txtFluencePerStep.Text = FluencePerStep.ToString("g5") & " ions/cm^2"
    End Sub

    ' Algorithms must contain two functions. The first, FillDataGridWithMyParameters, fills the
    ' table below with the appropriate row, column and default values
    Public Overridable Sub FillDataGridWithMyParameters(ByRef dGrid As DataGridView)
        ' Fills the parameters with numbers stored in the individual objects
        BlockAccess = True
        ' Rows 0 to 2 are fixed in this order because AcceptDataGridParameters reads them by
        ' index. Subclasses append their rows after these.
        With dGrid
            .Rows.Clear()
            .Rows.Add(3)
            .Rows(0).Cells(0).Value = "Perform dynamic after so many ions each:"
            .Rows(0).Cells(0).ReadOnly = True
            .Rows(0).Cells(1).Value = dynamic_ion_step

            .Rows(1).Cells(0).Value = "Store results after so many dynamic steps:"
            .Rows(1).Cells(0).ReadOnly = True
            .Rows(1).Cells(1).Value = dynamic_store_step

            .Rows(2).Cells(0).Value = "Projectile factor:"
            .Rows(2).Cells(0).ReadOnly = True
            .Rows(2).Cells(1).Value = dynamic_proj_factor
        End With
        BlockAccess = False
    End Sub

    ' The second function, AcceptParameter, accepts data from the input grid
    ' NOTE: Don't require all data at once (though data must be present), one may accept only 
    ' a single piece of information.
    Public Overridable Sub AcceptDataGridParameters(ByRef dGrid As DataGridView)
        ' Fills the global parameters with numbers given in the dgrid, associated with the appropriate algorithm
        ' Return if not available
        If BlockAccess Then Exit Sub

        With dGrid
            ' Cells convert implicitly, so text that is not a number throws. An ion step of 0
            ' makes the fluence per step 0.
            dynamic_ion_step = .Rows(0).Cells(1).Value
            dynamic_store_step = .Rows(1).Cells(1).Value
            dynamic_proj_factor = .Rows(2).Cells(1).Value
        End With
        RecalculateFluence()
    End Sub

    ''' <summary>
    ''' Runs for every algorithm object, so creating one resets the shared parameters for all of
    ''' them.
    ''' </summary>
    Public Sub New()
        dynamic_ion_step = 100
        dynamic_store_step = 1
        dynamic_proj_factor = 1
    End Sub

    ''' <summary>
    ''' These are shared values, so every algorithm writes the same three settings.
    ''' </summary>
    Public Overridable Sub StoreDynamicConfigSettings()
        ' Store dynamic configuration
        ' Fill config values at this place
        SetConfigSetting("dynamic_ion_step", dynamic_ion_step, Project.ConfigFile)          ' Perform dynamic processes after so many ions (each)
        SetConfigSetting("dynamic_store_step", dynamic_store_step, Project.ConfigFile)      ' Store results after so many dynamic steps in the Results directory
        SetConfigSetting("dynamic_proj_factor", dynamic_proj_factor.ToString(Globalization.CultureInfo.InvariantCulture), Project.ConfigFile)    ' Dynamic projectile factor, with a decimal point whatever the locale
    End Sub

    ''' <summary>
    ''' The base reads nothing, so the shared parameters are not reloaded by
    ''' ReadAllAdditionalConfigFileSettings.
    ''' </summary>
    Public Overridable Sub ReadAdditionalConfigFileSettings()
    End Sub

    Public Enum Dynamic_Algorithms
        DYNAL_none = 0
        DYNAL_simple = 1
        DYNAL_threshold_drop = 2
        DYNAL_x_relax = 3
        DYNAL_prio_relax = 4
        DYNAL_xprio_relax = 5
        DYNAL_iso_relax = 6
    End Enum
End Class

Public Class class_dynamic_none
    Inherits class_dynamic

    Public Sub New()
        AlgorithmType = Dynamic_Algorithms.DYNAL_none
    End Sub

    Public Overrides Sub FillDataGridWithMyParameters(ByRef dGrid As DataGridView)
        MyBase.FillDataGridWithMyParameters(dGrid)
    End Sub

    Public Overrides Sub AcceptDataGridParameters(ByRef dGrid As DataGridView)
        MyBase.AcceptDataGridParameters(dGrid)
    End Sub
End Class

Public Class class_dynamic_simple
    Inherits class_dynamic

    Dim Dynamic_sputtered_only As Integer

    Public Sub New()
        AlgorithmType = Dynamic_Algorithms.DYNAL_simple
    End Sub

    Public Overrides Sub FillDataGridWithMyParameters(ByRef dGrid As DataGridView)
        MyBase.FillDataGridWithMyParameters(dGrid)

        ' The base clears BlockAccess when it finishes, so it is raised again for the added row.
        BlockAccess = True
        Dim idx As Integer
        With dGrid
            .Rows.Add(1)
            ' The added row is the last one, and AcceptDataGridParameters reads the last row, so
            ' it must stay last.
            idx = .Rows.Count
            .Rows(idx - 1).Cells(0).Value = "Use sputter counters instead of int/vac"
            .Rows(idx - 1).Cells(0).ReadOnly = True
            .Rows(idx - 1).Cells(1).Value = Dynamic_sputtered_only
        End With
        BlockAccess = False
    End Sub

    Public Overrides Sub AcceptDataGridParameters(ByRef dGrid As DataGridView)
        MyBase.AcceptDataGridParameters(dGrid)
        ' The base returning early does not stop this override, so the flag is checked again
        ' before reading the grid.
        If BlockAccess Then Exit Sub

        With dGrid
            Dynamic_sputtered_only = .Rows(.Rows.Count - 1).Cells(1).Value
        End With
    End Sub

    Public Overrides Sub StoreDynamicConfigSettings()
        MyBase.StoreDynamicConfigSettings()
        SetConfigSetting("dynamic_sputtered_only", Dynamic_sputtered_only, Project.ConfigFile)
    End Sub

    Public Overrides Sub ReadAdditionalConfigFileSettings()
        MyBase.ReadAdditionalConfigFileSettings()
        ' Val gives 0 for a setting that does not start with a number.
        Dynamic_sputtered_only = Val(GetConfigSetting("dynamic_sputtered_only", Project.ConfigFile))
    End Sub
End Class
