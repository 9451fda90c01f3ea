' Loads computed result arrays and lets the user pick a field row and an energy row from two
' grids, then draw a plane, plot a line profile, export the selection, or run simple array
' arithmetic. The show, export and line-profile handlers read the selected grid rows and record
' them in LastFIndex and LastEIndex. They then either use the single energy or, when the
' energy-sum box is checked, first call CreateEnergySumArray and address the result as energy
' index Project.EnergiesCount. Mouse actions on the picture, and the colour map lookup, reuse
' those recorded indices instead of the grid selection. Closing the form only hides it, so loaded
' results and the recorded indices survive.
Imports System.Drawing.Imaging

Public Class frmAnalyzeResults
    Public ScalePlotField As Graphics
    Public PlotArrayField As Graphics
    ''' <summary>
    ''' Read by cmdShowPlane_Click, which does nothing until this is True.
    ''' </summary>
    Public ResultsAreLoaded As Boolean

    ''' <summary>
    ''' Lower bounds applied by the Resize handler, which snaps the form back up to them.
    ''' </summary>
    Public Const FormMinWidth As Integer = 637
    Public Const FormMinHeight As Integer = 427

    ''' <summary>
    ''' Energy and field rows used by the last show, export or profile action. In sum mode the
    ''' energy index is Project.EnergiesCount, one past the real energies. The mouse handlers and
    ''' GetColorMapOfSelectedArray read these values rather than the grids.
    ''' </summary>
    Public LastEIndex As Integer = 0
    Public LastFIndex As Integer = 0

    Private Sub frmAnalyzeResults_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding the form keeps this instance alive, so reopening it
        ' shows the same loaded data.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmAnalyzeResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the arithmetic operation list once, so the list indices are fixed before any
        ' calculation.
        FillTables()

    End Sub

    Private Sub cmdLoadResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadResults.Click
        Me.Cursor = Cursors.WaitCursor
        ' PrepareForm runs before LoadResults so the form is set up before results arrive.
        ' Checking radXY afterwards raises its CheckedChanged handler, which selects plane index
        ' 2.
        PrepareForm()
        LoadResults()

        radXY.Checked = True

        Me.Cursor = Cursors.Default


    End Sub

    Private Sub radXY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radXY.CheckedChanged
        If radXY.Checked = True Then
            ' The plane index names the axis held fixed: XY fixes axis 2, XZ fixes axis 1 and YZ
            ' fixes axis 0. This matches the argument slots used in cmdShowPlaneIn3DView_Click.
            ResultSelectPlane(2)
        End If
    End Sub

    Private Sub radYZ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radYZ.CheckedChanged
        If radYZ.Checked = True Then
            ResultSelectPlane(0)
        End If
    End Sub

    Private Sub radXZ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radXZ.CheckedChanged
        If radXZ.Checked = True Then
            ResultSelectPlane(1)
        End If

    End Sub

    Private Sub trackPlaneSelect_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackPlaneSelect.Scroll
        ' Scrolling only updates the label; the index used for drawing is stored in the
        ' ValueChanged handler.
        lblThird.Text = trackPlaneSelect.Value


    End Sub

    Private Sub cmdShowPlane_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowPlane.Click
        'Bestimme gerade angeklickte Zeile und Spalte
        Dim F As Integer
        Dim EIdx As Integer

        'Durchführung nicht möglich, wenn Modul nicht geladen
        If Not ResultsAreLoaded Then Exit Sub


        Me.Cursor = Cursors.WaitCursor

        ' SelectedCells(0) needs at least one selected cell in each grid; the row index of that
        ' cell is taken as the field or energy.
        F = dGridFields.SelectedCells(0).RowIndex
        EIdx = dGridEnergy.SelectedCells(0).RowIndex

        LastFIndex = F
        LastEIndex = EIdx


        ' A single energy needs both rows to be non-negative, while sum mode needs only a field
        ' row, because the energy slot is replaced by the sum.
        If chkEnergySum.Checked = False Then
            'Einzelenergie
            If (EIdx >= 0) And (F >= 0) Then
                ResultDisplayPlane(F, EIdx, ResultImage, chkLogScale.Checked)

            End If
        Else
            'Energiesumme
            If (F >= 0) Then
                'Erzeuge Energiesummenarray
                CreateEnergySumArray(F)

                ' The sum array lives at energy slot EnergiesCount. With 3 energies, rows 0 to 2
                ' are single energies and slot 3 is the sum. LastEIndex is overwritten so later
                ' mouse clicks and colour changes address the sum.
                ResultDisplayPlane(F, Project.EnergiesCount, ResultImage, chkLogScale.Checked)
                LastEIndex = Project.EnergiesCount
            End If
        End If

        'Funktionen freischalten
        UpdateResultView()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds a line profile for the clicked grid row. It also stores that row in
    ''' ResultSelectedLine, which ExportLine_Click later exports.
    ''' </summary>
    Private Sub dGridResults_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        'Linienprofil erzeugen

        Me.Cursor = Cursors.WaitCursor

        Dim F As Integer
        Dim EIdx As Integer


        F = dGridFields.SelectedCells(0).RowIndex
        EIdx = dGridEnergy.SelectedCells(0).RowIndex

        LastFIndex = F
        LastEIndex = EIdx

        'Welche Linie ?
        ResultSelectedLine = e.RowIndex

        'Linienprofil erzeugen 
        If chkEnergySum.Checked = False Then
            'Nur Einzelenergie
            If (EIdx >= 0) And (F >= 0) Then PlotLineProfile(F, EIdx, e.RowIndex, chkLogScale.Checked, chkZeroLine.Checked)
        Else
            'Energiesumme
            If (F >= 0) Then
                'Erzeuge Energiesummenarray
                CreateEnergySumArray(F)

                PlotLineProfile(F, Project.EnergiesCount, e.RowIndex, chkLogScale.Checked, chkZeroLine.Checked)
                LastEIndex = Project.EnergiesCount
            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub picScaleBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub picScaleBox_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub TabPage1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Enter

    End Sub

    Public Sub FillTables()
        'Rechenoperationen
        With lstArrayMathOps
            .Items.Clear()
            ' The order of these entries matters, because cmdCalculateResult_Click passes the list
            ' position to ArrayMathCalculate. For example, "D = A * C" is position 4.
            .Items.Add("D = A + B")
            .Items.Add("D = A - B")
            .Items.Add("D = A * B")
            .Items.Add("D = A / B")
            .Items.Add("D = A * C")
            .Items.Add("D = A + C")
            .Items.Add("D = log (A)")
        End With
    End Sub

    Private Sub cmdSelectArray1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectArray1.Click
        ' Array slots are 0 for A, 1 for B and 3 for D; no button on this form uses slot 2.
        txtArrayA.Text = SelectArrayMathArrays(0)

    End Sub

    Private Sub cmdSelectArray2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectArray2.Click
        txtArrayB.Text = SelectArrayMathArrays(1)

    End Sub

    Private Sub cmdSelectArrayD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectArrayD.Click
        txtArrayD.Text = SelectArrayMathArrays(3)

    End Sub

    Private Sub cmdCalculateResult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCalculateResult.Click
        Me.Cursor = Cursors.WaitCursor

        ' SelectedIndex is -1 when no operation is selected, and that value is passed on
        ' unchanged.
        ArrayMathCalculate(lstArrayMathOps.SelectedIndex)

        Me.Cursor = Cursors.Default
    End Sub

    Public Sub UpDateMe()
        ' Moving the form one pixel right and back leaves its position unchanged but raises
        ' location-change events twice.
        Me.Left += 1
        Me.Left -= 1


    End Sub


    Private Sub cmdExportField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportField.Click
        'Exportiert eine 2D-Seiterverteilung in Format X, Y, X, D

        'Filename holen
        Dim Filename As String
        ' An empty name means the save dialog was cancelled, so nothing is exported.
        Filename = GetMeAFilenameForSaving("Select a file to store plane data")
        If Filename = "" Then Exit Sub

        'Bestimme gerade angeklickte Zeile und Spalte
        Dim F As Integer
        Dim EIdx As Integer
        F = dGridFields.SelectedCells(0).RowIndex
        EIdx = dGridEnergy.SelectedCells(0).RowIndex

        LastEIndex = EIdx
        LastFIndex = F


        Me.Cursor = Cursors.WaitCursor

        ' Uses the same single-energy versus energy-sum split as cmdShowPlane_Click, writing the
        ' plane to the chosen file instead of drawing it.
        If chkEnergySum.Checked = False Then
            'Einzelenergie
            If (EIdx >= 0) And (F >= 0) Then
                ExportPlane(F, EIdx, Filename)
            End If
        Else
            'Energiesumme
            If (F >= 0) Then
                'Erzeuge Energiesummenarray
                CreateEnergySumArray(F)

                'Exportiere Energiesummenarray
                ExportPlane(F, Project.EnergiesCount, Filename)
                LastEIndex = Project.EnergiesCount
            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub ExportLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportLine.Click
        'Filename holen
        Dim Filename As String
        ' The exported line is ResultSelectedLine, set only by a grid row click. The row chosen by
        ' clicking on the picture is passed to PlotLineProfile but is not stored.
        Filename = GetMeAFilenameForSaving("Select a file to store line profile")
        If Filename = "" Then Exit Sub

        'Bestimme gerade angeklickte Zeile und Spalte
        Dim F As Integer
        Dim EIdx As Integer
        F = dGridFields.SelectedCells(0).RowIndex
        EIdx = dGridEnergy.SelectedCells(0).RowIndex
        LastEIndex = EIdx
        LastFIndex = F

        Me.Cursor = Cursors.WaitCursor

        If chkEnergySum.Checked = False Then
            'Einzelenergie
            If (EIdx >= 0) And (F >= 0) Then
                ExportLineProfile(F, EIdx, ResultSelectedLine, Filename)
            End If
        Else
            'Energiesumme
            If (F >= 0) Then
                'Erzeuge Energiesummenarray
                CreateEnergySumArray(F)

                'Exportiere Linienprofil aus Energiesummenarray
                ExportLineProfile(F, Project.EnergiesCount, ResultSelectedLine, Filename)
                LastEIndex = Project.EnergiesCount
            End If
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub chkLogScale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLogScale.CheckedChanged

    End Sub

    ''' <summary>
    ''' Writes the whole 3D array behind the current selection; in sum mode the summed array is
    ''' rebuilt first and exported from slot EnergiesCount.
    ''' </summary>
    Private Sub cmdExportArray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExportArray.Click
        'Speichere das 3D-Array, welches zu den angezeigten Daten gehört

        'Filename holen
        Dim Filename As String
        Filename = GetMeAFilenameForSaving("Select a file to store array")
        If Filename = "" Then Exit Sub

        'Bestimme gerade angeklickte Zeile und Spalte
        Dim F As Integer
        Dim EIdx As Integer
        F = dGridFields.SelectedCells(0).RowIndex
        EIdx = dGridEnergy.SelectedCells(0).RowIndex
        LastEIndex = EIdx
        LastFIndex = F


        Me.Cursor = Cursors.WaitCursor

        If chkEnergySum.Checked = False Then
            'Einzelenergie
            If (EIdx >= 0) And (F >= 0) Then
                Export3DArray(F, EIdx, Filename)
            End If
        Else
            'Energiesumme
            If (F >= 0) Then
                'Erzeuge Energiesummenarray
                CreateEnergySumArray(F)

                'Exportiere Energiesummenarray
                Export3DArray(F, Project.EnergiesCount, Filename)
                LastEIndex = Project.EnergiesCount
            End If
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Every finished cell edit rewrites the full factor string from the grid into the project
    ''' configuration file, so the stored factors follow the grid after each edit.
    ''' </summary>
    Private Sub dGridEnergy_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridEnergy.CellEndEdit
        'Speichere die geänderten Faktoren in die Konfiguration
        SetConfigSetting("GUI_MultipleEnergyFactors", CreateEnergyFactorString(dGridEnergy), Project.ConfigFile)
    End Sub

    Private Sub lblMean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMean.Click

    End Sub


    Private Sub dGridFields_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridFields.CellContentClick

    End Sub

    Private Sub dGridFields_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridFields.CellContentDoubleClick

    End Sub


    Private Sub dGridFields_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dGridFields.DoubleClick
        ' Double-clicking a field row behaves exactly like pressing the show-plane button.
        Me.cmdShowPlane_Click(Me, e)
    End Sub

    Private Sub trackPlaneSelect_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackPlaneSelect.ValueChanged
        lblThird.Text = trackPlaneSelect.Value
        ' Unlike the Scroll handler, this also stores the slider value as the index of the fixed
        ' third axis.
        ResultSelectedThirdIndex = trackPlaneSelect.Value
    End Sub

    Private Sub cmdShowPlaneIn3DView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowPlaneIn3DView.Click
        If radXY.Checked = True Then
            ' UpdateBlockView takes one argument per axis: the slider value goes into the fixed
            ' axis slot and -1 into the other two.
            frmObjectBasedTarget.UpdateBlockView(-1, -1, trackPlaneSelect.Value)
        End If
        If radXZ.Checked = True Then
            frmObjectBasedTarget.UpdateBlockView(-1, trackPlaneSelect.Value, -1)
        End If
        If radYZ.Checked = True Then
            frmObjectBasedTarget.UpdateBlockView(trackPlaneSelect.Value, -1, -1)
        End If

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub frmAnalyzeResults_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Limits für Fenstergröße
        If Me.Width < FormMinWidth Then Me.Width = FormMinWidth
        If Me.Height < FormMinHeight Then Me.Height = FormMinHeight

        'Anpassen der Objektgröße 
        ResultImage.SetNewSize(picBoxResults.DisplayRectangle.Width, picBoxResults.DisplayRectangle.Height)

    End Sub

    Private Sub picBoxResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBoxResults.Click

    End Sub

    Private Sub picBoxResults_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBoxResults.MouseMove
        Dim APoint As PointF

        ' ResultPlaneHasBeenDisplayed guards the coordinate conversion, since LastFIndex and
        ' LastEIndex only mean something once a plane is drawn.
        If Not ResultPlaneHasBeenDisplayed Then Exit Sub


        ' Converts the mouse pixel position into plane coordinates in APoint, which ShowPointInfo
        ' then uses with the last recorded field and energy.
        ResultImage.ConvertTargetToCoords(e.Location, APoint)

        ShowPointInfo(APoint, lblPointInfo.Text, LastFIndex, LastEIndex)

    End Sub

    Private Sub picBoxResults_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBoxResults.MouseUp
        Dim APoint As PointF
        If Not ResultPlaneHasBeenDisplayed Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ' The Y coordinate of the clicked point is passed to PlotLineProfile as the line to plot.
        ' In sum mode the sum array is rebuilt from LastFIndex before plotting.
        ResultImage.ConvertTargetToCoords(e.Location, APoint)

        If chkEnergySum.Checked = False Then
            'Einzelenergie
            If (LastEIndex >= 0) And (LastFIndex >= 0) Then PlotLineProfile(LastFIndex, LastEIndex, APoint.Y, chkLogScale.Checked, chkZeroLine.Checked)
        Else
            'Energiesumme
            If (LastFIndex >= 0) Then
                'Erzeuge Energiesummenarray
                CreateEnergySumArray(LastFIndex)

                PlotLineProfile(LastFIndex, Project.EnergiesCount, APoint.Y, chkLogScale.Checked, chkZeroLine.Checked)
                LastEIndex = Project.EnergiesCount
            End If
        End If


        Me.Cursor = Cursors.Default
      
    End Sub

    Private Function GetColorMapOfSelectedArray() As class_SegmentedColorMap
        ' Colour maps are indexed by field and energy. In sum mode LastEIndex equals
        ' EnergiesCount, so the sum array has its own map.
        Return ResultColorMaps(LastFIndex, LastEIndex)

    End Function

    Private Sub lblUpperColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUpperColor.Click
        Dim tmpColorMap As class_SegmentedColorMap

        tmpColorMap = GetColorMapOfSelectedArray()

        ' The dialog opens on the map's last colour, and the chosen colour is written back through
        ' index -1. The scale is recoloured only on OK, but the plane is redrawn either way.
        colorDialog.Color = tmpColorMap.ColorLast
        If colorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            tmpColorMap.SetSingleColor(-1, colorDialog.Color)


            ColorizeScale(tmpColorMap, True, True)
        End If

        ResultDisplayPlane(LastFIndex, LastEIndex, ResultImage, chkLogScale.Checked)

    End Sub

    Private Sub lblLowerColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLowerColor.Click

    End Sub

    Private Sub picBoxHistogram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBoxHistogram.Click


    End Sub

    Private Sub picBoxHistogram_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBoxHistogram.MouseUp

    End Sub

    Private Sub cmdBMPSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBMPSave.Click
        ' Any error while saving, including the picture box having no image, jumps to the problem
        ' label and shows a message.
        On Error GoTo problem

        Dim saveFileDialog As New SaveFileDialog

        saveFileDialog.DefaultExt = "bmp"
        saveFileDialog.AddExtension = True
        saveFileDialog.Filter = "Bitmap (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg|PNG (*.png)|*.png|All files (*.*)|*.*"

        If saveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim ImageFormat = System.Drawing.Imaging.ImageFormat.Bmp

            ' FilterIndex is 1-based and follows the order of the filter string. Choosing "All
            ' files" (index 4) matches no case, so the Bmp default is kept.
            Select Case saveFileDialog.FilterIndex
                Case 1 'Bitmap
                    ImageFormat = System.Drawing.Imaging.ImageFormat.Bmp
                Case 2 'JPEG
                    ImageFormat = System.Drawing.Imaging.ImageFormat.Jpeg
                Case 3 'PNG
                    ImageFormat = System.Drawing.Imaging.ImageFormat.Png
            End Select


            Me.picBoxResults.Image.Save(saveFileDialog.FileName, ImageFormat)

        End If

        Exit Sub

problem:
        MsgBox("Error while saving bitmap", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly)
    End Sub

    Private Sub dGridEnergy_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dGridEnergy.CellContentClick

    End Sub

End Class
