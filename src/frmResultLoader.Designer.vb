<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResultLoader
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dGridAvailableFiles = New System.Windows.Forms.DataGridView()
        Me.Index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ArrayType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Material = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Element = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Energy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblProject = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdLoadSelectedResults = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dGridAvailableFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 404.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dGridAvailableFiles, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblProject, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdLoadSelectedResults, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(404, 329)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'dGridAvailableFiles
        '
        Me.dGridAvailableFiles.AllowUserToAddRows = False
        Me.dGridAvailableFiles.AllowUserToOrderColumns = True
        Me.dGridAvailableFiles.AllowUserToResizeColumns = False
        Me.dGridAvailableFiles.AllowUserToResizeRows = False
        Me.dGridAvailableFiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dGridAvailableFiles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Index, Me.ArrayType, Me.Material, Me.Element, Me.Energy, Me.FileName})
        Me.dGridAvailableFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dGridAvailableFiles.Location = New System.Drawing.Point(3, 58)
        Me.dGridAvailableFiles.Name = "dGridAvailableFiles"
        Me.dGridAvailableFiles.RowHeadersVisible = False
        Me.dGridAvailableFiles.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGridAvailableFiles.Size = New System.Drawing.Size(398, 240)
        Me.dGridAvailableFiles.TabIndex = 0
        '
        'Index
        '
        Me.Index.HeaderText = "InitialIndex"
        Me.Index.Name = "Index"
        Me.Index.Visible = False
        '
        'ArrayType
        '
        Me.ArrayType.HeaderText = "Data"
        Me.ArrayType.Name = "ArrayType"
        Me.ArrayType.Width = 55
        '
        'Material
        '
        Me.Material.HeaderText = "Material"
        Me.Material.Name = "Material"
        Me.Material.Width = 69
        '
        'Element
        '
        Me.Element.HeaderText = "Element"
        Me.Element.Name = "Element"
        Me.Element.Width = 70
        '
        'Energy
        '
        Me.Energy.HeaderText = "Energy"
        Me.Energy.Name = "Energy"
        Me.Energy.Width = 65
        '
        'FileName
        '
        Me.FileName.HeaderText = "Filename"
        Me.FileName.Name = "FileName"
        Me.FileName.Width = 74
        '
        'lblProject
        '
        Me.lblProject.AutoSize = True
        Me.lblProject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblProject.Location = New System.Drawing.Point(3, 0)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.Size = New System.Drawing.Size(398, 20)
        Me.lblProject.TabIndex = 3
        Me.lblProject.Text = "Project: currently opened project"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.cmdUpdate, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 23)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(398, 29)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdUpdate.Location = New System.Drawing.Point(202, 3)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(193, 23)
        Me.cmdUpdate.TabIndex = 3
        Me.cmdUpdate.Text = "Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(193, 29)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Available result arrays:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdLoadSelectedResults
        '
        Me.cmdLoadSelectedResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdLoadSelectedResults.Location = New System.Drawing.Point(3, 304)
        Me.cmdLoadSelectedResults.MaximumSize = New System.Drawing.Size(0, 80)
        Me.cmdLoadSelectedResults.Name = "cmdLoadSelectedResults"
        Me.cmdLoadSelectedResults.Size = New System.Drawing.Size(398, 22)
        Me.cmdLoadSelectedResults.TabIndex = 5
        Me.cmdLoadSelectedResults.Text = "Load and show selected results"
        Me.cmdLoadSelectedResults.UseVisualStyleBackColor = True
        '
        'frmResultLoader
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 329)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MinimumSize = New System.Drawing.Size(285, 331)
        Me.Name = "frmResultLoader"
        Me.ShowInTaskbar = False
        Me.Text = "Select and load results:"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.dGridAvailableFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dGridAvailableFiles As System.Windows.Forms.DataGridView
    Friend WithEvents lblProject As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdLoadSelectedResults As System.Windows.Forms.Button
    Friend WithEvents Index As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ArrayType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Material As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Element As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Energy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FileName As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
