Module modCommandLine
    Public Sub HandleCommandLine(ByVal strCmdLine As String)
        ' calls a known value into memory, taken from command line

        Select Case strCmdLine
            Case "oldresultanalyzer"
                With frmAnalyzeResults
                    .MdiParent = frmMain
                    .Show()
                End With
            Case "catcherrorstate"
                DebugMessage("Catch errors: " & CatchErrors.ToString)
            Case ""
                Exit Sub
        End Select
    End Sub

End Module
