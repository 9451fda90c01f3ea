<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaterials
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdAddMaterial = New System.Windows.Forms.Button
        Me.cmdDeleteMaterial = New System.Windows.Forms.Button
        Me.cmdAddMaterialFromDatabase = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.cmdStoreMaterialToDatabase = New System.Windows.Forms.Button
        Me.cmdEditMaterial = New System.Windows.Forms.Button
        Me.listMaterials = New System.Windows.Forms.ListBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdAddMaterial
        '
        Me.cmdAddMaterial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdAddMaterial.Image = Global.WindowsApplication1.My.Resources.Resources.small_add
        Me.cmdAddMaterial.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddMaterial.Location = New System.Drawing.Point(3, 3)
        Me.cmdAddMaterial.Name = "cmdAddMaterial"
        Me.cmdAddMaterial.Size = New System.Drawing.Size(172, 27)
        Me.cmdAddMaterial.TabIndex = 2
        Me.cmdAddMaterial.Text = "Add &new material"
        Me.cmdAddMaterial.UseVisualStyleBackColor = True
        '
        'cmdDeleteMaterial
        '
        Me.cmdDeleteMaterial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdDeleteMaterial.Image = Global.WindowsApplication1.My.Resources.Resources.small_delete
        Me.cmdDeleteMaterial.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDeleteMaterial.Location = New System.Drawing.Point(3, 36)
        Me.cmdDeleteMaterial.Name = "cmdDeleteMaterial"
        Me.cmdDeleteMaterial.Size = New System.Drawing.Size(172, 27)
        Me.cmdDeleteMaterial.TabIndex = 3
        Me.cmdDeleteMaterial.Text = "&Delete selected material"
        Me.cmdDeleteMaterial.UseVisualStyleBackColor = True
        '
        'cmdAddMaterialFromDatabase
        '
        Me.cmdAddMaterialFromDatabase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdAddMaterialFromDatabase.Location = New System.Drawing.Point(3, 181)
        Me.cmdAddMaterialFromDatabase.Name = "cmdAddMaterialFromDatabase"
        Me.cmdAddMaterialFromDatabase.Size = New System.Drawing.Size(172, 27)
        Me.cmdAddMaterialFromDatabase.TabIndex = 7
        Me.cmdAddMaterialFromDatabase.Text = "&Add mat from database ->"
        Me.cmdAddMaterialFromDatabase.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button4.Image = Global.WindowsApplication1.My.Resources.Resources.small_up
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(3, 102)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(172, 27)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "Move &up"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button5.Image = Global.WindowsApplication1.My.Resources.Resources.small_down
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(3, 135)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(172, 27)
        Me.Button5.TabIndex = 6
        Me.Button5.Text = "Move d&own"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'cmdStoreMaterialToDatabase
        '
        Me.cmdStoreMaterialToDatabase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdStoreMaterialToDatabase.Location = New System.Drawing.Point(3, 214)
        Me.cmdStoreMaterialToDatabase.Name = "cmdStoreMaterialToDatabase"
        Me.cmdStoreMaterialToDatabase.Size = New System.Drawing.Size(172, 28)
        Me.cmdStoreMaterialToDatabase.TabIndex = 8
        Me.cmdStoreMaterialToDatabase.Text = "Add selected mat. to database..."
        Me.cmdStoreMaterialToDatabase.UseVisualStyleBackColor = True
        '
        'cmdEditMaterial
        '
        Me.cmdEditMaterial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdEditMaterial.Location = New System.Drawing.Point(3, 69)
        Me.cmdEditMaterial.Name = "cmdEditMaterial"
        Me.cmdEditMaterial.Size = New System.Drawing.Size(172, 27)
        Me.cmdEditMaterial.TabIndex = 4
        Me.cmdEditMaterial.Text = "&Edit selected material ..."
        Me.cmdEditMaterial.UseVisualStyleBackColor = True
        '
        'listMaterials
        '
        Me.listMaterials.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listMaterials.FormattingEnabled = True
        Me.listMaterials.Location = New System.Drawing.Point(0, 0)
        Me.listMaterials.Name = "listMaterials"
        Me.listMaterials.Size = New System.Drawing.Size(200, 238)
        Me.listMaterials.TabIndex = 9
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.listMaterials)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AutoScroll = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(382, 245)
        Me.SplitContainer1.SplitterDistance = 200
        Me.SplitContainer1.TabIndex = 10
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAddMaterial, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdStoreMaterialToDatabase, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdEditMaterial, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdAddMaterialFromDatabase, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Button5, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdDeleteMaterial, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Button4, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.51356!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.51357!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.51357!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.51357!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.51357!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 5.405426!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.51357!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.51319!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(178, 245)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'frmMaterials
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(382, 245)
        Me.Controls.Add(Me.SplitContainer1)
        Me.MaximizeBox = False
        Me.Name = "frmMaterials"
        Me.Text = "Materials in target:"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdAddMaterial As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteMaterial As System.Windows.Forms.Button
    Friend WithEvents cmdAddMaterialFromDatabase As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents cmdStoreMaterialToDatabase As System.Windows.Forms.Button
    Friend WithEvents cmdEditMaterial As System.Windows.Forms.Button
    Friend WithEvents listMaterials As System.Windows.Forms.ListBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
