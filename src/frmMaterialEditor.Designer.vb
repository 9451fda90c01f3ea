<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaterialEditor
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMaterialName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgridElements = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDensity = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdAddElement = New System.Windows.Forms.Button()
        Me.cmdRemoveElement = New System.Windows.Forms.Button()
        Me.txtAtomicDensity = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkIsVacuum = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.colSelect = New System.Windows.Forms.ColorDialog()
        Me.Symbol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Element = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Z = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Mass = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fraction = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Displacement = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Lattice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Surface = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Replacement = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgridElements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(539, 335)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(73, 22)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(461, 335)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 22)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Name of material:"
        '
        'txtMaterialName
        '
        Me.txtMaterialName.Location = New System.Drawing.Point(126, 2)
        Me.txtMaterialName.Name = "txtMaterialName"
        Me.txtMaterialName.Size = New System.Drawing.Size(486, 20)
        Me.txtMaterialName.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Description / comment:"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(126, 24)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(486, 20)
        Me.txtDescription.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Elements in material:"
        '
        'dgridElements
        '
        Me.dgridElements.AllowUserToAddRows = False
        Me.dgridElements.AllowUserToResizeRows = False
        Me.dgridElements.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridElements.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Symbol, Me.Element, Me.Z, Me.Mass, Me.Fraction, Me.Displacement, Me.Lattice, Me.Surface, Me.Replacement})
        Me.dgridElements.Location = New System.Drawing.Point(6, 132)
        Me.dgridElements.Name = "dgridElements"
        Me.dgridElements.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgridElements.RowHeadersVisible = False
        Me.dgridElements.RowHeadersWidth = 20
        Me.dgridElements.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgridElements.Size = New System.Drawing.Size(537, 186)
        Me.dgridElements.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 328)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(371, 40)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Note: mass in amu, displacement, lattice and surface binding energies in eV, frac" & _
            "tion (stoichiometry will be normalized). Double-click to change element."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Density:"
        '
        'txtDensity
        '
        Me.txtDensity.Location = New System.Drawing.Point(126, 46)
        Me.txtDensity.Name = "txtDensity"
        Me.txtDensity.Size = New System.Drawing.Size(100, 20)
        Me.txtDensity.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(232, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "[g/cm^3]"
        '
        'cmdAddElement
        '
        Me.cmdAddElement.Location = New System.Drawing.Point(553, 132)
        Me.cmdAddElement.Name = "cmdAddElement"
        Me.cmdAddElement.Size = New System.Drawing.Size(59, 25)
        Me.cmdAddElement.TabIndex = 12
        Me.cmdAddElement.Text = "Add"
        Me.cmdAddElement.UseVisualStyleBackColor = True
        '
        'cmdRemoveElement
        '
        Me.cmdRemoveElement.Location = New System.Drawing.Point(553, 163)
        Me.cmdRemoveElement.Name = "cmdRemoveElement"
        Me.cmdRemoveElement.Size = New System.Drawing.Size(59, 25)
        Me.cmdRemoveElement.TabIndex = 13
        Me.cmdRemoveElement.Text = "Remove"
        Me.cmdRemoveElement.UseVisualStyleBackColor = True
        '
        'txtAtomicDensity
        '
        Me.txtAtomicDensity.BackColor = System.Drawing.SystemColors.Control
        Me.txtAtomicDensity.Location = New System.Drawing.Point(334, 46)
        Me.txtAtomicDensity.Name = "txtAtomicDensity"
        Me.txtAtomicDensity.Size = New System.Drawing.Size(81, 20)
        Me.txtAtomicDensity.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(421, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "[at./cm^3]"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkIsVacuum
        '
        Me.chkIsVacuum.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIsVacuum.Location = New System.Drawing.Point(1, 67)
        Me.chkIsVacuum.Name = "chkIsVacuum"
        Me.chkIsVacuum.Size = New System.Drawing.Size(139, 21)
        Me.chkIsVacuum.TabIndex = 16
        Me.chkIsVacuum.Text = "Material is vacuum"
        Me.chkIsVacuum.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 92)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Color:"
        '
        'lblColor
        '
        Me.lblColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColor.Location = New System.Drawing.Point(126, 88)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(36, 20)
        Me.lblColor.TabIndex = 19
        '
        'Symbol
        '
        Me.Symbol.HeaderText = "Sym"
        Me.Symbol.Name = "Symbol"
        Me.Symbol.ReadOnly = True
        Me.Symbol.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Symbol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Symbol.Width = 30
        '
        'Element
        '
        Me.Element.HeaderText = "Element"
        Me.Element.Name = "Element"
        Me.Element.ReadOnly = True
        Me.Element.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Z
        '
        Me.Z.HeaderText = "Z"
        Me.Z.Name = "Z"
        Me.Z.ReadOnly = True
        Me.Z.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Z.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Z.Width = 40
        '
        'Mass
        '
        Me.Mass.HeaderText = "Mass"
        Me.Mass.Name = "Mass"
        Me.Mass.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Mass.Width = 60
        '
        'Fraction
        '
        Me.Fraction.HeaderText = "Fraction"
        Me.Fraction.Name = "Fraction"
        Me.Fraction.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Fraction.Width = 60
        '
        'Displacement
        '
        Me.Displacement.HeaderText = "Disp"
        Me.Displacement.Name = "Displacement"
        Me.Displacement.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Displacement.Width = 60
        '
        'Lattice
        '
        Me.Lattice.HeaderText = "Latt"
        Me.Lattice.Name = "Lattice"
        Me.Lattice.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Lattice.Width = 60
        '
        'Surface
        '
        Me.Surface.HeaderText = "Surf"
        Me.Surface.Name = "Surface"
        Me.Surface.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Surface.Width = 60
        '
        'Replacement
        '
        Me.Replacement.HeaderText = "Repl"
        Me.Replacement.Name = "Replacement"
        Me.Replacement.Width = 60
        '
        'frmMaterialEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(621, 369)
        Me.Controls.Add(Me.lblColor)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.chkIsVacuum)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtAtomicDensity)
        Me.Controls.Add(Me.cmdRemoveElement)
        Me.Controls.Add(Me.cmdAddElement)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtDensity)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dgridElements)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtMaterialName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmMaterialEditor"
        Me.ShowInTaskbar = False
        Me.Text = "Edit Material"
        CType(Me.dgridElements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMaterialName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dgridElements As System.Windows.Forms.DataGridView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDensity As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdAddElement As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveElement As System.Windows.Forms.Button
    Friend WithEvents txtAtomicDensity As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkIsVacuum As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblColor As System.Windows.Forms.Label
    Friend WithEvents colSelect As System.Windows.Forms.ColorDialog
    Friend WithEvents Symbol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Element As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Z As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Mass As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fraction As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Displacement As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Lattice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Surface As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Replacement As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
