''' <summary>
''' Edits a segmented color map through the grid dGridValColors, whose rows pair a numeric value in
''' column 0 with a color in column 1, kept as ARGB hex text and shown as the cell's back color. The
''' caller passes the map to the constructor. Preset menu items rebuild it by name and hand this
''' form to ColorScaleToForm. OK coerces the value column to doubles before closing, and Cancel
''' closes without touching the grid.
''' </summary>
Public Class frmColorMapEditor

    Public MyColorMap As class_SegmentedColorMap

    Public Sub New(ByVal refColorMap As class_SegmentedColorMap)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MyColorMap = refColorMap

    End Sub

    Private Sub CreateDefaultScaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateDefaultScaleToolStripMenuItem.Click
        ' The NaN arguments are passed alongside the preset name in place of explicit numbers, and
        ' each preset handler below follows this same rebuild-then-ColorScaleToForm order.
        MyColorMap.InitDefaultColorScale("default", Double.NaN, Double.NaN)
        MyColorMap.ColorScaleToForm(Me)
    End Sub

    Private Sub cmdCreateScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateScale.Click
        ' Adds the form's screen location to the button's position within the form, so the preset
        ' menu opens near the button.
        cnMenuCreateColorScale.Show(Me.cmdCreateScale.Location + CType(Me.Location, System.Drawing.Size))
    End Sub

    Private Sub frmColorMapEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub BlackToWhiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlackToWhiteToolStripMenuItem.Click
        MyColorMap.InitDefaultColorScale("blackwhite", Double.NaN, Double.NaN)
        MyColorMap.ColorScaleToForm(Me)
    End Sub

    Private Sub RedBlueWithWhiteZeroToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedBlueWithWhiteZeroToolStripMenuItem.Click
        MyColorMap.InitDefaultColorScale("redzeroblue", Double.NaN, Double.NaN)
        MyColorMap.ColorScaleToForm(Me)
    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        With Me.dGridValColors
            ' Removing the placeholder new row first keeps it out of RowCount, so the loop
            ' converts only real rows.
            .AllowUserToAddRows = False

            For i = 0 To .RowCount - 1
                Try
                    ' CDbl parses with the current culture, so "1.5" becomes 1.5, while empty or
                    ' non-numeric text such as "abc" falls to the Catch and becomes 0.0.
                    .Rows(i).Cells(0).Value = CDbl(.Rows(i).Cells(0).Value)
                Catch
                    .Rows(i).Cells(0).Value = 0.0
                End Try
            Next

            ' With every cell now a Double, sorting by header click orders the values numerically
            ' rather than as text.
            .Columns(0).SortMode = DataGridViewColumnSortMode.Automatic

        End With
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub


    Private Sub dGridValColors_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridValColors.CellContentClick

    End Sub

    Private Sub dGridValColors_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridValColors.CellDoubleClick
        ' Only the color column reacts, and header double-clicks arrive with RowIndex -1.
        If e.ColumnIndex <> 1 OrElse e.RowIndex < 0 Then
            Exit Sub
        End If
        Dim mCD As New ColorDialog
        Dim mCell As DataGridViewCell = Me.dGridValColors.Rows(e.RowIndex).Cells(e.ColumnIndex)

        mCD.Color = mCell.Style.BackColor

        If mCD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            mCell.Style.BackColor = mCD.Color
            ' Opaque red has ToArgb -65536, which Hex writes as "FFFF0000". CellEndEdit parses
            ' that text back.
            mCell.Value = Hex(mCD.Color.ToArgb)
        End If

    End Sub

    Private Sub dGridValColors_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridValColors.CellEndEdit
        If e.ColumnIndex <> 1 Then
            Exit Sub
        End If
        Try
            Dim mCell As DataGridViewCell = Me.dGridValColors.Rows(e.RowIndex).Cells(e.ColumnIndex)
            ' HexNumber parsing turns "FFFF0000" back into -65536 and so opaque red. Empty or
            ' non-hex text throws and is reported below.
            mCell.Style.BackColor = System.Drawing.Color.FromArgb(Integer.Parse(mCell.Value.ToString, Globalization.NumberStyles.HexNumber))
        Catch ex As Exception
            DebugMessage("Error: cannot detect color: " & ex.Message, True, False)
        End Try
    End Sub

    Private Sub RainbowJetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RainbowJetToolStripMenuItem.Click
        MyColorMap.InitDefaultColorScale("rainbowjet", Double.NaN, Double.NaN)
        MyColorMap.ColorScaleToForm(Me)
    End Sub

    Private Sub cnMenuCreateColorScale_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cnMenuCreateColorScale.Opening

    End Sub
End Class
