<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResultDisplayToolBox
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.panMore = New System.Windows.Forms.Panel()
        Me.cmdCreateLineProfile = New System.Windows.Forms.Button()
        Me.openMore = New System.Windows.Forms.PictureBox()
        Me.lblPanMore = New System.Windows.Forms.Label()
        Me.panArrayProperties = New System.Windows.Forms.Panel()
        Me.chkAutoRedraw = New System.Windows.Forms.CheckBox()
        Me.cmdDisplayPlane = New System.Windows.Forms.Button()
        Me.dGridArrayProps = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Display = New System.Windows.Forms.GroupBox()
        Me.cmdShowPlaneIn3DView = New System.Windows.Forms.Button()
        Me.lblThird = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.trackPlaneSelect = New System.Windows.Forms.TrackBar()
        Me.radYZ = New System.Windows.Forms.RadioButton()
        Me.radXZ = New System.Windows.Forms.RadioButton()
        Me.radXY = New System.Windows.Forms.RadioButton()
        Me.openDataArray = New System.Windows.Forms.PictureBox()
        Me.lblDataArray = New System.Windows.Forms.Label()
        Me.panScaling = New System.Windows.Forms.Panel()
        Me.cmdCustomScale = New System.Windows.Forms.Button()
        Me.openScaling = New System.Windows.Forms.PictureBox()
        Me.picBoxHistogram = New System.Windows.Forms.PictureBox()
        Me.lblUpperColor = New System.Windows.Forms.Label()
        Me.chkLogScale = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblMax = New System.Windows.Forms.Label()
        Me.lblLowerColor = New System.Windows.Forms.Label()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.lblScaling = New System.Windows.Forms.Label()
        Me.panPointInfo = New System.Windows.Forms.Panel()
        Me.lblPointData = New System.Windows.Forms.Label()
        Me.openPointInfo = New System.Windows.Forms.PictureBox()
        Me.lblPointInfo = New System.Windows.Forms.Label()
        Me.colorDialog = New System.Windows.Forms.ColorDialog()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.panMore.SuspendLayout()
        CType(Me.openMore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panArrayProperties.SuspendLayout()
        CType(Me.dGridArrayProps, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Display.SuspendLayout()
        CType(Me.trackPlaneSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.openDataArray, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panScaling.SuspendLayout()
        CType(Me.openScaling, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxHistogram, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPointInfo.SuspendLayout()
        CType(Me.openPointInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Outset
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.panMore, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.panArrayProperties, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.panScaling, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.panPointInfo, 0, 2)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 1)
        Me.TableLayoutPanel1.MinimumSize = New System.Drawing.Size(223, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(227, 498)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'panMore
        '
        Me.panMore.Controls.Add(Me.cmdCreateLineProfile)
        Me.panMore.Controls.Add(Me.openMore)
        Me.panMore.Controls.Add(Me.lblPanMore)
        Me.panMore.Location = New System.Drawing.Point(5, 444)
        Me.panMore.Name = "panMore"
        Me.panMore.Size = New System.Drawing.Size(217, 49)
        Me.panMore.TabIndex = 6
        '
        'cmdCreateLineProfile
        '
        Me.cmdCreateLineProfile.Location = New System.Drawing.Point(0, 23)
        Me.cmdCreateLineProfile.Name = "cmdCreateLineProfile"
        Me.cmdCreateLineProfile.Size = New System.Drawing.Size(217, 26)
        Me.cmdCreateLineProfile.TabIndex = 45
        Me.cmdCreateLineProfile.Text = "Create line profile"
        Me.cmdCreateLineProfile.UseVisualStyleBackColor = True
        '
        'openMore
        '
        Me.openMore.Image = My.Resources.Resources.small_updown_red
        Me.openMore.Location = New System.Drawing.Point(206, -1)
        Me.openMore.Name = "openMore"
        Me.openMore.Size = New System.Drawing.Size(13, 14)
        Me.openMore.TabIndex = 44
        Me.openMore.TabStop = False
        '
        'lblPanMore
        '
        Me.lblPanMore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPanMore.Location = New System.Drawing.Point(0, 0)
        Me.lblPanMore.Name = "lblPanMore"
        Me.lblPanMore.Size = New System.Drawing.Size(217, 49)
        Me.lblPanMore.TabIndex = 43
        Me.lblPanMore.Text = "Extras:"
        '
        'panArrayProperties
        '
        Me.panArrayProperties.Controls.Add(Me.chkAutoRedraw)
        Me.panArrayProperties.Controls.Add(Me.cmdDisplayPlane)
        Me.panArrayProperties.Controls.Add(Me.dGridArrayProps)
        Me.panArrayProperties.Controls.Add(Me.Display)
        Me.panArrayProperties.Controls.Add(Me.openDataArray)
        Me.panArrayProperties.Controls.Add(Me.lblDataArray)
        Me.panArrayProperties.Location = New System.Drawing.Point(5, 5)
        Me.panArrayProperties.Name = "panArrayProperties"
        Me.panArrayProperties.Size = New System.Drawing.Size(217, 189)
        Me.panArrayProperties.TabIndex = 3
        '
        'chkAutoRedraw
        '
        Me.chkAutoRedraw.Location = New System.Drawing.Point(146, 148)
        Me.chkAutoRedraw.Name = "chkAutoRedraw"
        Me.chkAutoRedraw.Size = New System.Drawing.Size(65, 41)
        Me.chkAutoRedraw.TabIndex = 16
        Me.chkAutoRedraw.Text = "Auto redraw"
        Me.chkAutoRedraw.UseVisualStyleBackColor = True
        '
        'cmdDisplayPlane
        '
        Me.cmdDisplayPlane.Location = New System.Drawing.Point(146, 105)
        Me.cmdDisplayPlane.Name = "cmdDisplayPlane"
        Me.cmdDisplayPlane.Size = New System.Drawing.Size(69, 37)
        Me.cmdDisplayPlane.TabIndex = 15
        Me.cmdDisplayPlane.Text = "Display plane"
        Me.cmdDisplayPlane.UseVisualStyleBackColor = True
        '
        'dGridArrayProps
        '
        Me.dGridArrayProps.AllowUserToAddRows = False
        Me.dGridArrayProps.AllowUserToDeleteRows = False
        Me.dGridArrayProps.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dGridArrayProps.BackgroundColor = System.Drawing.SystemColors.ButtonFace
        Me.dGridArrayProps.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dGridArrayProps.ColumnHeadersVisible = False
        Me.dGridArrayProps.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dGridArrayProps.DefaultCellStyle = DataGridViewCellStyle1
        Me.dGridArrayProps.Location = New System.Drawing.Point(0, 18)
        Me.dGridArrayProps.Name = "dGridArrayProps"
        Me.dGridArrayProps.ReadOnly = True
        Me.dGridArrayProps.RowHeadersVisible = False
        Me.dGridArrayProps.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dGridArrayProps.Size = New System.Drawing.Size(217, 78)
        Me.dGridArrayProps.TabIndex = 14
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column1.HeaderText = "Property"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 5
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column2.HeaderText = "Value"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 5
        '
        'Display
        '
        Me.Display.Controls.Add(Me.cmdShowPlaneIn3DView)
        Me.Display.Controls.Add(Me.lblThird)
        Me.Display.Controls.Add(Me.Label7)
        Me.Display.Controls.Add(Me.trackPlaneSelect)
        Me.Display.Controls.Add(Me.radYZ)
        Me.Display.Controls.Add(Me.radXZ)
        Me.Display.Controls.Add(Me.radXY)
        Me.Display.Location = New System.Drawing.Point(3, 99)
        Me.Display.Name = "Display"
        Me.Display.Size = New System.Drawing.Size(137, 86)
        Me.Display.TabIndex = 13
        Me.Display.TabStop = False
        Me.Display.Text = "Select plane"
        '
        'cmdShowPlaneIn3DView
        '
        Me.cmdShowPlaneIn3DView.Location = New System.Drawing.Point(51, 60)
        Me.cmdShowPlaneIn3DView.Name = "cmdShowPlaneIn3DView"
        Me.cmdShowPlaneIn3DView.Size = New System.Drawing.Size(81, 21)
        Me.cmdShowPlaneIn3DView.TabIndex = 6
        Me.cmdShowPlaneIn3DView.Text = "Show in 3D"
        Me.cmdShowPlaneIn3DView.UseVisualStyleBackColor = True
        Me.cmdShowPlaneIn3DView.Visible = False
        '
        'lblThird
        '
        Me.lblThird.Location = New System.Drawing.Point(106, 32)
        Me.lblThird.Name = "lblThird"
        Me.lblThird.Size = New System.Drawing.Size(22, 23)
        Me.lblThird.TabIndex = 5
        Me.lblThird.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(50, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Third dimension:"
        '
        'trackPlaneSelect
        '
        Me.trackPlaneSelect.Location = New System.Drawing.Point(51, 32)
        Me.trackPlaneSelect.Name = "trackPlaneSelect"
        Me.trackPlaneSelect.Size = New System.Drawing.Size(59, 42)
        Me.trackPlaneSelect.TabIndex = 3
        '
        'radYZ
        '
        Me.radYZ.AutoSize = True
        Me.radYZ.Location = New System.Drawing.Point(6, 65)
        Me.radYZ.Name = "radYZ"
        Me.radYZ.Size = New System.Drawing.Size(42, 17)
        Me.radYZ.TabIndex = 2
        Me.radYZ.Text = "Y-Z"
        Me.radYZ.UseVisualStyleBackColor = True
        '
        'radXZ
        '
        Me.radXZ.AutoSize = True
        Me.radXZ.Location = New System.Drawing.Point(6, 42)
        Me.radXZ.Name = "radXZ"
        Me.radXZ.Size = New System.Drawing.Size(42, 17)
        Me.radXZ.TabIndex = 1
        Me.radXZ.Text = "X-Z"
        Me.radXZ.UseVisualStyleBackColor = True
        '
        'radXY
        '
        Me.radXY.AutoSize = True
        Me.radXY.Location = New System.Drawing.Point(6, 19)
        Me.radXY.Name = "radXY"
        Me.radXY.Size = New System.Drawing.Size(42, 17)
        Me.radXY.TabIndex = 0
        Me.radXY.Text = "X-Y"
        Me.radXY.UseVisualStyleBackColor = True
        '
        'openDataArray
        '
        Me.openDataArray.Image = My.Resources.Resources.small_updown_red
        Me.openDataArray.Location = New System.Drawing.Point(206, 0)
        Me.openDataArray.Name = "openDataArray"
        Me.openDataArray.Size = New System.Drawing.Size(13, 14)
        Me.openDataArray.TabIndex = 1
        Me.openDataArray.TabStop = False
        '
        'lblDataArray
        '
        Me.lblDataArray.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDataArray.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataArray.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblDataArray.Location = New System.Drawing.Point(0, 0)
        Me.lblDataArray.Name = "lblDataArray"
        Me.lblDataArray.Size = New System.Drawing.Size(217, 189)
        Me.lblDataArray.TabIndex = 0
        Me.lblDataArray.Text = "Data array:"
        '
        'panScaling
        '
        Me.panScaling.Controls.Add(Me.cmdCustomScale)
        Me.panScaling.Controls.Add(Me.openScaling)
        Me.panScaling.Controls.Add(Me.picBoxHistogram)
        Me.panScaling.Controls.Add(Me.lblUpperColor)
        Me.panScaling.Controls.Add(Me.chkLogScale)
        Me.panScaling.Controls.Add(Me.Label3)
        Me.panScaling.Controls.Add(Me.lblMax)
        Me.panScaling.Controls.Add(Me.lblLowerColor)
        Me.panScaling.Controls.Add(Me.lblMin)
        Me.panScaling.Controls.Add(Me.lblScaling)
        Me.panScaling.Location = New System.Drawing.Point(5, 202)
        Me.panScaling.Name = "panScaling"
        Me.panScaling.Size = New System.Drawing.Size(217, 133)
        Me.panScaling.TabIndex = 4
        '
        'cmdCustomScale
        '
        Me.cmdCustomScale.Location = New System.Drawing.Point(100, 111)
        Me.cmdCustomScale.Name = "cmdCustomScale"
        Me.cmdCustomScale.Size = New System.Drawing.Size(117, 22)
        Me.cmdCustomScale.TabIndex = 43
        Me.cmdCustomScale.Text = "Custom color scale..."
        Me.cmdCustomScale.UseVisualStyleBackColor = True
        '
        'openScaling
        '
        Me.openScaling.Image = My.Resources.Resources.small_updown_red
        Me.openScaling.Location = New System.Drawing.Point(206, -1)
        Me.openScaling.Name = "openScaling"
        Me.openScaling.Size = New System.Drawing.Size(13, 14)
        Me.openScaling.TabIndex = 41
        Me.openScaling.TabStop = False
        '
        'picBoxHistogram
        '
        Me.picBoxHistogram.BackColor = System.Drawing.Color.White
        Me.picBoxHistogram.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBoxHistogram.Location = New System.Drawing.Point(11, 31)
        Me.picBoxHistogram.Name = "picBoxHistogram"
        Me.picBoxHistogram.Size = New System.Drawing.Size(194, 62)
        Me.picBoxHistogram.TabIndex = 40
        Me.picBoxHistogram.TabStop = False
        '
        'lblUpperColor
        '
        Me.lblUpperColor.BackColor = System.Drawing.Color.White
        Me.lblUpperColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUpperColor.Location = New System.Drawing.Point(206, 31)
        Me.lblUpperColor.Name = "lblUpperColor"
        Me.lblUpperColor.Size = New System.Drawing.Size(8, 62)
        Me.lblUpperColor.TabIndex = 38
        '
        'chkLogScale
        '
        Me.chkLogScale.AutoSize = True
        Me.chkLogScale.Location = New System.Drawing.Point(4, 111)
        Me.chkLogScale.Name = "chkLogScale"
        Me.chkLogScale.Size = New System.Drawing.Size(90, 17)
        Me.chkLogScale.TabIndex = 37
        Me.chkLogScale.Text = "Use log scale"
        Me.chkLogScale.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Color scale:"
        '
        'lblMax
        '
        Me.lblMax.Location = New System.Drawing.Point(155, 93)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(60, 19)
        Me.lblMax.TabIndex = 36
        Me.lblMax.Text = "max"
        Me.lblMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLowerColor
        '
        Me.lblLowerColor.BackColor = System.Drawing.Color.Black
        Me.lblLowerColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblLowerColor.Location = New System.Drawing.Point(3, 31)
        Me.lblLowerColor.Name = "lblLowerColor"
        Me.lblLowerColor.Size = New System.Drawing.Size(7, 62)
        Me.lblLowerColor.TabIndex = 39
        '
        'lblMin
        '
        Me.lblMin.Location = New System.Drawing.Point(3, 91)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(71, 22)
        Me.lblMin.TabIndex = 35
        Me.lblMin.Text = "min"
        Me.lblMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblScaling
        '
        Me.lblScaling.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblScaling.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScaling.Location = New System.Drawing.Point(0, 0)
        Me.lblScaling.Name = "lblScaling"
        Me.lblScaling.Size = New System.Drawing.Size(217, 133)
        Me.lblScaling.TabIndex = 42
        Me.lblScaling.Text = "Scaling and color:"
        '
        'panPointInfo
        '
        Me.panPointInfo.Controls.Add(Me.lblPointData)
        Me.panPointInfo.Controls.Add(Me.openPointInfo)
        Me.panPointInfo.Controls.Add(Me.lblPointInfo)
        Me.panPointInfo.Location = New System.Drawing.Point(5, 343)
        Me.panPointInfo.Name = "panPointInfo"
        Me.panPointInfo.Size = New System.Drawing.Size(217, 93)
        Me.panPointInfo.TabIndex = 5
        '
        'lblPointData
        '
        Me.lblPointData.Location = New System.Drawing.Point(2, 21)
        Me.lblPointData.Name = "lblPointData"
        Me.lblPointData.Size = New System.Drawing.Size(215, 72)
        Me.lblPointData.TabIndex = 45
        '
        'openPointInfo
        '
        Me.openPointInfo.Image = My.Resources.Resources.small_updown_red
        Me.openPointInfo.Location = New System.Drawing.Point(206, -1)
        Me.openPointInfo.Name = "openPointInfo"
        Me.openPointInfo.Size = New System.Drawing.Size(13, 14)
        Me.openPointInfo.TabIndex = 44
        Me.openPointInfo.TabStop = False
        '
        'lblPointInfo
        '
        Me.lblPointInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPointInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblPointInfo.Name = "lblPointInfo"
        Me.lblPointInfo.Size = New System.Drawing.Size(217, 25)
        Me.lblPointInfo.TabIndex = 43
        Me.lblPointInfo.Text = "Point information:"
        '
        'frmResultDisplayToolBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(226, 531)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "frmResultDisplayToolBox"
        Me.Text = "Result display properties"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.panMore.ResumeLayout(False)
        CType(Me.openMore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panArrayProperties.ResumeLayout(False)
        CType(Me.dGridArrayProps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Display.ResumeLayout(False)
        Me.Display.PerformLayout()
        CType(Me.trackPlaneSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.openDataArray, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panScaling.ResumeLayout(False)
        Me.panScaling.PerformLayout()
        CType(Me.openScaling, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxHistogram, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPointInfo.ResumeLayout(False)
        CType(Me.openPointInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panArrayProperties As System.Windows.Forms.Panel
    Friend WithEvents panScaling As System.Windows.Forms.Panel
    Friend WithEvents panPointInfo As System.Windows.Forms.Panel
    Friend WithEvents picBoxHistogram As System.Windows.Forms.PictureBox
    Friend WithEvents lblUpperColor As System.Windows.Forms.Label
    Friend WithEvents chkLogScale As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblMax As System.Windows.Forms.Label
    Friend WithEvents lblLowerColor As System.Windows.Forms.Label
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents colorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents lblDataArray As System.Windows.Forms.Label
    Friend WithEvents openDataArray As System.Windows.Forms.PictureBox
    Friend WithEvents openScaling As System.Windows.Forms.PictureBox
    Friend WithEvents lblScaling As System.Windows.Forms.Label
    Friend WithEvents openPointInfo As System.Windows.Forms.PictureBox
    Friend WithEvents lblPointInfo As System.Windows.Forms.Label
    Friend WithEvents Display As System.Windows.Forms.GroupBox
    Friend WithEvents cmdShowPlaneIn3DView As System.Windows.Forms.Button
    Friend WithEvents lblThird As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents trackPlaneSelect As System.Windows.Forms.TrackBar
    Friend WithEvents radYZ As System.Windows.Forms.RadioButton
    Friend WithEvents radXZ As System.Windows.Forms.RadioButton
    Friend WithEvents radXY As System.Windows.Forms.RadioButton
    Friend WithEvents dGridArrayProps As System.Windows.Forms.DataGridView
    Friend WithEvents panMore As System.Windows.Forms.Panel
    Friend WithEvents openMore As System.Windows.Forms.PictureBox
    Friend WithEvents lblPanMore As System.Windows.Forms.Label
    Friend WithEvents cmdCreateLineProfile As System.Windows.Forms.Button
    Friend WithEvents cmdDisplayPlane As System.Windows.Forms.Button
    Friend WithEvents lblPointData As System.Windows.Forms.Label
    Friend WithEvents chkAutoRedraw As System.Windows.Forms.CheckBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdCustomScale As System.Windows.Forms.Button
End Class
