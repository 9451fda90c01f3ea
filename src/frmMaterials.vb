''' <summary>
''' Manages the target's list of materials: it adds, edits, deletes and reorders them, and copies
''' materials to and from a material database. Editing goes through the modal frmMaterialEditor:
''' DisplayMaterialData loads a material into it before ShowDialog, and AcceptNewMaterialData reads
''' the values back only on OK. MaterialsInTarget with MatInTargetCounter, and MatDataBase with
''' MatDBCounter, are state held outside this form. The code treats a list position as the matching
''' array index, so every change is followed by RefreshMaterialList to keep the two aligned.
''' </summary>
Public Class frmMaterials

    Private Sub frmMaterials_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding the form keeps this instance alive, so it can be shown
        ' again later.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmMaterials_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshMaterialList()
    End Sub

    Private Sub cmdAddMaterialFromDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddMaterialFromDatabase.Click
        ' The menu opens beside the button: the x offset is the button's width and the y offset is
        ' 0.
        MatDBContextMenu.Show(Me.cmdAddMaterialFromDatabase, cmdAddMaterialFromDatabase.Width, 0)
    End Sub

    ''' <summary>
    ''' This form never creates the menu, so it must be assigned before the database button is
    ''' clicked. MatDBClickHandler relies on its items being in the same order as the MatDataBase
    ''' entries.
    ''' </summary>
    Public MatDBContextMenu As ContextMenuStrip

    Private Sub cmdAddMaterial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddMaterial.Click
        AddNewTargetMaterial("New material")
        ' The code takes the new material to be in the last slot. With 3 materials it reads index
        ' 3 after adding.
        DisplayMaterialData(MaterialsInTarget(MatInTargetCounter - 1))
        If frmMaterialEditor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            AcceptNewMaterialData(MaterialsInTarget(MatInTargetCounter - 1))
        Else
            ' Cancelling removes the placeholder, so the target list ends up as it was before the
            ' click.
            DeleteMaterial(MatInTargetCounter - 1)
        End If
        RefreshMaterialList()
    End Sub

    Private Sub cmdDeleteMaterial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteMaterial.Click
        If listMaterials.SelectedIndex >= 0 Then
            With listMaterials
                DeleteMaterial(.SelectedIndex)
                RefreshMaterialList()
            End With
        End If
    End Sub


    Private Sub cmdEditMaterial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditMaterial.Click
        If listMaterials.SelectedIndex >= 0 Then
            DisplayMaterialData(MaterialsInTarget(listMaterials.SelectedIndex))
            If frmMaterialEditor.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The list is not refreshed between the two reads, so SelectedIndex still points
                ' to the material that was edited.
                AcceptNewMaterialData(MaterialsInTarget(listMaterials.SelectedIndex))
                RefreshMaterialList()
            End If
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        '' Move material up
        Dim idx1 As Integer
        idx1 = listMaterials.SelectedIndex
        If idx1 > 0 Then
            SwitchMaterials(MaterialsInTarget(idx1), MaterialsInTarget(idx1 - 1))
            RefreshMaterialList()
            ' Keeping the moved item selected lets repeated clicks keep moving it. For example,
            ' item 2 moves to 1 and stays selected.
            listMaterials.SelectedIndex = idx1 - 1
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        '' Move material down
        Dim idx1 As Integer
        idx1 = listMaterials.SelectedIndex
        ' The last item cannot move down: with 4 items, index 3 is rejected.
        If idx1 >= 0 And idx1 < listMaterials.Items.Count - 1 Then
            SwitchMaterials(MaterialsInTarget(idx1), MaterialsInTarget(idx1 + 1))
            RefreshMaterialList()
            listMaterials.SelectedIndex = idx1 + 1
        End If
    End Sub

    Private Sub cmdStoreMaterialToDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStoreMaterialToDatabase.Click
        ' Any error jumps to L0 and ends the handler without a message.
        On Error GoTo L0
        Dim CurrentSelection As Integer
        CurrentSelection = listMaterials.SelectedIndex
        If CurrentSelection < 0 Then Exit Sub
        If MatDataBase Is Nothing Then
            If MsgBox("Material data base does not exist: " & vbCrLf & _
                      Settings.MaterialDataBaseFileName & vbCrLf & _
                      "Do you want to create a new empty database?" _
                      , MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                CreateNewEmptyMatDB()
            Else
                Exit Sub
            End If
        End If
        If MsgBox("Do you want to add the currently selected material '" & MaterialsInTarget(CurrentSelection).Name & _
               "' to the material database?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' A Count of at most MatDBCounter means there is no free slot. ReDim Preserve to
            ' MatDBCounter then gives length MatDBCounter + 1, which is exactly one more slot.
            If MatDataBase.Count <= MatDBCounter Then
                ReDim Preserve MatDataBase(MatDBCounter)
            End If
            CopyMaterial(MaterialsInTarget(CurrentSelection), MatDataBase(MatDBCounter))
            MatDBCounter += 1
            ' The whole database is written to file after each single addition.
            StoreMaterialsToFile(Settings.MaterialDataBaseFileName, MatDataBase, MatDBCounter, False)
        End If
        'Refresh the database context menu
        MaterialCreateContextMenu(MatDBContextMenu, MatDataBase, AddressOf MatDBClickHandler, MatDBCounter - 1)
L0:
    End Sub

    Sub MatDBClickHandler(ByVal Sender As Object, ByVal E As System.EventArgs)
        Dim I As Integer
        I = 0
        Do While I < MatDBContextMenu.Items.Count And MatDBContextMenu.Items(I) IsNot Sender
            I += 1
        Loop
        AddNewTargetMaterial("New material")
        CopyMaterial(MatDataBase(I), MaterialsInTarget(MatInTargetCounter - 1))
        RefreshMaterialList()
        Return
    End Sub

    Private Sub listMaterials_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listMaterials.DoubleClick
        If Me.listMaterials.SelectedIndex > -1 Then
            ' Double-clicking reuses the edit handler, which checks the selection again itself.
            cmdEditMaterial_Click(Me, e)
        End If
    End Sub
End Class
