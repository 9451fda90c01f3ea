' Loads periodic-table element data from a tab-separated text file into the shared Elements array,
' indexed by atomic number, then draws the table into the frmPSE grid and fills its name, symbol
' and proton-number lists. ReadElementData has to run before FillPSEDialog or the lookup
' functions, because they only read what it stored. ValidZ guards the indexes into Elements,
' keeping them within 1 to MaxElement.
Imports System.Windows.Forms

Module modPSE
    Public Const MaxElement As Integer = 118
    Public Elements() As Element
    Public Structure Element
        Public Name As String
        Public Symbol As String
        Public MassAverage As Double
        Public MassMostAbundant As Double
        ''' <summary>
        ''' Zero-based grid column (X) and row (Y) where the symbol is drawn in the table dialog.
        ''' </summary>
        Public Position As Point
    End Structure

    ''' <summary>
    ''' Returns -1 when the file does not exist and 0 otherwise; lines starting with # are skipped
    ''' as comments.
    ''' </summary>
    Public Function ReadElementData(ByVal strFileName As String)

        If (My.Computer.FileSystem.FileExists(strFileName) = False) Then
            ReadElementData = -1
            Exit Function
        End If

        ' From here a failing statement is passed over rather than raised, so the caller still
        ' gets 0.
        On Error Resume Next

        Dim strLine As String
        Dim strParsed(10) As String
        Dim c As Integer
        Dim srReader As IO.StreamReader = My.Computer.FileSystem.OpenTextFileReader(strFileName)

        Do While Not srReader.EndOfStream
            strLine = srReader.ReadLine

            If Len(strLine) > 0 Then
                If Mid(strLine, 1, 1) <> "#" Then
                    ' Fields by position: 0 atomic number, 1 symbol, 2 name, 3 and 4 one-based
                    ' column and row, 5 most-abundant mass, 6 average mass.
                    strParsed = Split(strLine, vbTab, 10)
                    ' The first field is the atomic number and indexes Elements, which must
                    ' already be sized to MaxElement. Val gives 0 for a field that is not a
                    ' number, so such a line is skipped instead of overwriting the last element.
                    c = Val(strParsed(0))
                    If ValidZ(c) Then
                        With Elements(c)
                            .Name = strParsed(2)
                            .Symbol = strParsed(1)
                            ' Val reads the file's decimal points whatever the locale.
                            .MassAverage = Val(strParsed(6))
                            .MassMostAbundant = Val(strParsed(5))
                            ' File positions are one-based, while the grid is zero-based.
                            .Position.X = Val(strParsed(3)) - 1
                            .Position.Y = Val(strParsed(4)) - 1
                            ' Lanthanides and actinides are moved to their own rows below the main
                            ' table, starting at column 2; for example Z = 60 lands at X = 60 - 57
                            ' + 2 = 5, Y = 8, and Z = 92 at X = 5, Y = 9.
                            If c >= 57 And c <= 70 Then
                                .Position.X = c - 57 + 2
                                .Position.Y = 8
                            ElseIf c >= 89 And c <= 102 Then
                                .Position.X = c - 89 + 2
                                .Position.Y = 9
                            End If
                        End With
                    End If
                End If
            End If
        Loop
        srReader.Close()

        ReadElementData = 0
    End Function

    Public Function FillPSEDialog()
        Dim C As Integer, R As Integer

        With frmPSE.dGridPSE
            .Rows.Clear()
            .Columns.Clear()

            ' 18 columns for the groups and 10 rows, enough for rows 8 and 9 that ReadElementData
            ' assigns to the f-block.
            For C = 0 To 17
                .Columns.Add("Col" & C, "")
                .Columns(C).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            Next

            .Rows.Add(10)

            For C = 0 To 9
                .Rows(C).Height = .ClientSize.Height / 10
            Next

            ' Cells start read-only and in the grid's background colour, so cells without an
            ' element blend in; occupied cells get the normal row colour below.
            For C = 0 To 17
                For R = 0 To 9
                    .Rows(R).Cells(C).ReadOnly = True
                    .Rows(R).Cells(C).Style.BackColor = .BackgroundColor
                Next
            Next
        End With

        With frmPSE
            .cmbName.Items.Clear()
            .cmbSymbol.Items.Clear()
            .cmbProtons.Items.Clear()

            ' Lists are filled in atomic-number order, so item index i in each list is Z = i + 1.
            ' An element whose position falls outside the 18 by 10 grid still appears in the lists
            ' but not in the grid.
            For C = 1 To MaxElement
                .cmbName.Items.Add(Elements(C).Name)
                .cmbSymbol.Items.Add(Elements(C).Symbol)
                .cmbProtons.Items.Add(CStr(C))

                If Elements(C).Position.Y <= 9 And Elements(C).Position.Y >= 0 And Elements(C).Position.X < 18 And Elements(C).Position.X >= 0 Then
                    With .dGridPSE.Rows(Elements(C).Position.Y).Cells(Elements(C).Position.X)
                        .Value = Elements(C).Symbol
                        .Style.BackColor = frmPSE.dGridPSE.RowsDefaultCellStyle.BackColor
                    End With
                End If
            Next C
        End With

        FillPSEDialog = 0
    End Function

    ''' <summary>
    ''' An out-of-range Z yields the text [invalid Z] instead of raising.
    ''' </summary>
    Public Function PSE_ZtoName(ByVal Z As Integer) As String
        PSE_ZtoName = If(ValidZ(Z), Elements(Z).Name, "[invalid Z]")
    End Function

    Public Function PSE_ZtoSymbol(ByVal Z As Integer) As String
        PSE_ZtoSymbol = If(ValidZ(Z), Elements(Z).Symbol, "[invalid Z]")
    End Function

    ''' <summary>
    ''' Index 0 of Elements is left unused here; valid atomic numbers run from 1 to MaxElement.
    ''' </summary>
    Public Function ValidZ(ByVal Z As Integer) As Boolean
        ValidZ = (Z > 0 And Z <= MaxElement)
    End Function
End Module
