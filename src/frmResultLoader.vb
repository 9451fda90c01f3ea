''' <summary>
''' Scans the output directory for result files named after the configured output base name, lists
''' them in a grid and passes the selected ones to class_ResultArray for loading. cmdUpdate_Click
''' fills ListOfFileNames and then calls DisplayFiles, which parses each file name into array type,
''' material, element and energy, storing the type code in ListOfTypes at the same position. Each
''' grid row keeps that position in its "Index" cell. The load and selection handlers read that cell
''' to find a row's entries in the parallel arrays, rather than relying on the row's place in the
''' grid.
''' </summary>
Public Class frmResultLoader
    ''' <summary>
    ''' When True, cmdUpdate_Click returns without scanning, and DisplayFiles skips reading the ion
    ''' energy from the project configuration.
    ''' </summary>
    Public FromOtherProject As Boolean 'necessary in order to support cross-project arraymath
    Public OutputFileBaseDir As String
    Public OutputFileBaseName As String

    ''' <summary>
    ''' ListOfFileNames and ListOfTypes are parallel arrays sharing one index; ListOfIsLoaded is
    ''' only resized, in ClearMe.
    ''' </summary>
    Public ListOfFileNames() As String
    Public ListOfIsLoaded() As Boolean
    Public ListOfTypes() As Integer

    Sub cmdUpdate_Click(sender As Object, e As System.EventArgs) Handles cmdUpdate.Click
        On Error GoTo ErrHand

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim MultipleCompSetsExist = False
        Dim Files As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim Temp As String

        If FromOtherProject = False Then
            OutputFileBaseName = GetConfigSetting("OutputFileBasename", Project.ConfigFile)
            OutputFileBaseDir = GetDirectoryFromFileName(OutputFileBaseName)
            ' Skips the directory and its separator, e.g. base "C:\out\run" with directory
            ' "C:\out" (length 6) starts at character 8, giving "run".
            Temp = Mid(OutputFileBaseName, Len(OutputFileBaseDir) + 2) 'entfernt den Ordnerinhalt aus den Resultfile names
            Files = My.Computer.FileSystem.GetFiles(OutputFileBaseDir, FileIO.SearchOption.SearchTopLevelOnly, Temp & "*")
        Else
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' Sized for every match; trimmed to the kept count after the loop.
        ReDim ListOfFileNames(Files.Count - 1)

        Dim Anzahl As Integer = 0
        For a As Integer = 0 To Files.Count - 1
            ' Paths starting with the project file name are skipped by the empty Then branch.
            If Mid(Files(a), 1, Len(Project.FileName)) = Project.FileName Then
            Else
                ' Only the first composition file is listed; later ones just keep the flag set, so
                ' one composition set represents all of them.
                If InStr(Files(a), Temp & ".composition.") Then
                    If MultipleCompSetsExist = False Then
                        ListOfFileNames(Anzahl) = Files(a)
                        Anzahl += 1
                    End If
                    MultipleCompSetsExist = True

                Else
                    ListOfFileNames(Anzahl) = Files(a)
                    Anzahl += 1
                End If

            End If
        Next a

        ' With no kept files this becomes an empty array, and DisplayFiles then reports that there
        ' is nothing to show.
        ReDim Preserve ListOfFileNames(Anzahl - 1)
        ' Sized to match the file list; DisplayFiles fills it.
        ReDim ListOfTypes(Anzahl - 1)

        DisplayFiles()

        Me.Cursor = Cursors.Default
        Exit Sub
' Any error in the scan lands here and restores the cursor before reporting.
ErrHand:
        Me.Cursor = Cursors.Default
        DebugMessage("Error during updating of composition files occured.", True, False)
        MsgBox("An unknown error occured. Possibly, there are some unexpected files in the output directory.")

    End Sub


    Sub DisplayFiles()
        If ListOfFileNames.Count < 1 Then
            DebugMessage("Error: No files to show!", True, False)
            Exit Sub
        End If

        Dim Item As String = "undefined"
        Dim Element As String = "undefined"
        Dim Energy As String = "undefined"

        If FromOtherProject = False Then
            ' Config value divided by 1000, e.g. "5000" becomes "5", and is converted to text for
            ' the Energy column.
            Energy = Val(GetConfigSetting("ionE0", Project.ConfigFile)) / 1000
        End If

        Dim ArrayType As String = "undefined"

        With dGridAvailableFiles
            .Rows.Clear()
            ' Adds all rows at once as empty rows, then fills them by position a.
            .Rows.Add(ListOfFileNames.Count)

            Dim strTemp As String

            For a = 0 To ListOfFileNames.Count - 1
                strTemp = GetFileNameFromFullPath(ListOfFileNames(a)) 'to avoid writing out paths
                ListOfTypes(a) = class_ResultArray.DissectFileName(strTemp, ArrayType, Item, Element, Energy, False)

                .Rows(a).Height = .Rows(a).Height * 0.85
                .Rows(a).ReadOnly = True
                .Rows(a).Cells("Filename").Value = strTemp
                .Rows(a).Cells("Energy").Value = Energy
                .Rows(a).Cells("Arraytype").Value = ArrayType
                .Rows(a).Cells("Material").Value = Item
                .Rows(a).Cells("Element").Value = Element
                ' Array position used later to map a selected row back to ListOfFileNames and
                ' ListOfTypes.
                .Rows(a).Cells("Index").Value = a

                ' Colours only these two array types; other types keep the default cell style.
                If ArrayType = "Implanted" Then
                    .Rows(a).Cells("Arraytype").Style.BackColor = Color.Yellow
                ElseIf ArrayType = "Composition" Then
                    .Rows(a).Cells("Arraytype").Style.BackColor = Color.LightBlue
                End If

            Next a
            .AutoResizeColumns()
            WidenColumnPastScrollBarGap(dGridAvailableFiles, FileName)
        End With

    End Sub

    Private Sub cmdLoadSelectedResults_Click(sender As Object, e As System.EventArgs) Handles cmdLoadSelectedResults.Click
        On Error GoTo ErrHand
        Dim Temp As Integer

        With dGridAvailableFiles
            For i As Integer = 0 To .SelectedRows.Count - 1
                ' Reads the row's stored array position, not its grid position.
                Temp = .SelectedRows(i).Cells("Index").Value
                class_ResultArray.CreateAndLoadNewResultArray(ListOfFileNames(Temp), _
                                            ListOfTypes(Temp), _
                                            FromOtherProject, _
                                            .SelectedRows(i).Cells("Material").Value, _
                                            .SelectedRows(i).Cells("Element").Value, _
                                            .SelectedRows(i).Cells("ArrayType").Value, _
                                            .SelectedRows(i).Cells("Energy").Value, _
                                            False)
            Next i
        End With

' On error the remaining selected rows are skipped without any message.
ErrHand:
    End Sub


    Private Sub dGridAvailableFiles_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridAvailableFiles.CellDoubleClick
        ' Reuses the button handler, so every selected row is loaded, not only the clicked cell.
        cmdLoadSelectedResults_Click(Me, e)
    End Sub

    Private Sub dGridAvailableFiles_Resize(sender As Object, e As System.EventArgs) Handles dGridAvailableFiles.Resize
        WidenColumnPastScrollBarGap(dGridAvailableFiles, FileName)
    End Sub

    Private Sub dGridAvailableFiles_SelectionChanged(sender As Object, e As System.EventArgs) Handles dGridAvailableFiles.SelectionChanged
        ' Errors such as having no selected row are ignored.
        On Error Resume Next
        If dGridAvailableFiles.Rows.Count > 0 Then
            class_ResultArray.SelectedArrayIndex = dGridAvailableFiles.SelectedRows(0).Cells("Index").Value
            frmToolBoxArrayMath.lblSelectedArray.Text = GetFullRowText(dGridAvailableFiles.SelectedRows(0))
        End If
    End Sub

    ''' <summary>
    ''' Joins all cell values with single spaces and drops the trailing space, e.g. cells "a" and
    ''' "b" give "a b".
    ''' </summary>
    Function GetFullRowText(ByRef Row As DataGridViewRow)
        Dim Temp As String = ""
        For i As Integer = 0 To Row.Cells.Count - 1
            Temp &= Row.Cells(i).Value & " "
        Next i
        Return Mid(Temp, 1, Len(Temp) - 1)
    End Function

    ''' <summary>
    ''' Returns the last row whose "Index" cell equals index, or 0 when none matches.
    ''' </summary>
    Function GetRowOfIndex(index As Integer) As Integer
        Dim Result As Integer = 0
        For i As Integer = 0 To dGridAvailableFiles.Rows.Count - 1
            If dGridAvailableFiles.Rows(i).Cells("Index").Value = index Then
                Result = i
            End If
        Next i
        Return Result
    End Function

    ''' <summary>
    ''' Leaves each array with one element rather than empty.
    ''' </summary>
    Sub ClearMe()
        dGridAvailableFiles.Rows.Clear()
        ReDim ListOfFileNames(0)
        ReDim ListOfIsLoaded(0)
        ReDim ListOfTypes(0)
    End Sub


    Private Sub dGridAvailableFiles_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridAvailableFiles.CellContentClick

    End Sub

    Private Sub lblProject_Click(sender As Object, e As EventArgs) Handles lblProject.Click

    End Sub

End Class
