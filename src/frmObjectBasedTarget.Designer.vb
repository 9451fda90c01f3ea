<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmObjectBasedTarget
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cmdShowObjects = New System.Windows.Forms.Button()
        Me.chkDrawIonBeam = New System.Windows.Forms.CheckBox()
        Me.chkDrawGrid = New System.Windows.Forms.CheckBox()
        Me.lblCamPosZ = New System.Windows.Forms.Label()
        Me.lblCamPosY = New System.Windows.Forms.Label()
        Me.lblCamPosX = New System.Windows.Forms.Label()
        Me.chkAutoUpdateObjectView = New System.Windows.Forms.CheckBox()
        Me.trackCameraDist = New System.Windows.Forms.TrackBar()
        Me.trackCameraScale = New System.Windows.Forms.TrackBar()
        Me.trackCameraAzi = New System.Windows.Forms.TrackBar()
        Me.trackCameraHeight = New System.Windows.Forms.TrackBar()
        Me.picObject3dView = New System.Windows.Forms.PictureBox()
        Me.cmdCreateTargetGrid = New System.Windows.Forms.Button()
        Me.gridObjectProperties = New System.Windows.Forms.DataGridView()
        Me.PropertyName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PropertyVal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDuplicate = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.lstObjectList = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdCreateVac = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.cmdPastePlane = New System.Windows.Forms.Button()
        Me.cmdCopyPlane = New System.Windows.Forms.Button()
        Me.cmdLoadStructureFile = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.radMultiCell = New System.Windows.Forms.RadioButton()
        Me.radSingleCell = New System.Windows.Forms.RadioButton()
        Me.lblOrdinate = New System.Windows.Forms.Label()
        Me.lblAbszisse = New System.Windows.Forms.Label()
        Me.dGridStructure = New System.Windows.Forms.DataGridView()
        Me.Display = New System.Windows.Forms.GroupBox()
        Me.cmdShowPlane = New System.Windows.Forms.Button()
        Me.lblThird = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.trackPlaneSelect = New System.Windows.Forms.TrackBar()
        Me.radYZ = New System.Windows.Forms.RadioButton()
        Me.radXZ = New System.Windows.Forms.RadioButton()
        Me.radXY = New System.Windows.Forms.RadioButton()
        Me.dgridMaterials = New System.Windows.Forms.DataGridView()
        Me.colColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMaterial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.chkBlockDrawIonBeam = New System.Windows.Forms.CheckBox()
        Me.chkCellEdges = New System.Windows.Forms.CheckBox()
        Me.chkBlocksDrawGrid = New System.Windows.Forms.CheckBox()
        Me.chkBLocksAutoRedraw = New System.Windows.Forms.CheckBox()
        Me.trackBlockDistance = New System.Windows.Forms.TrackBar()
        Me.trackBlockScaling = New System.Windows.Forms.TrackBar()
        Me.trackBlockAzi = New System.Windows.Forms.TrackBar()
        Me.trackBlocksHeightAngle = New System.Windows.Forms.TrackBar()
        Me.cmdDrawBlocks = New System.Windows.Forms.Button()
        Me.pic3dBlockView = New System.Windows.Forms.PictureBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.ToolTipText = New System.Windows.Forms.ToolTip(Me.components)
        Me.contextmenuObjectTypeSelect = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BlockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CylinderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SphereToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TriangularPrismToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegularNprismToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CancelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.trackCameraDist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackCameraScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackCameraAzi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackCameraHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picObject3dView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridObjectProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dGridStructure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Display.SuspendLayout()
        CType(Me.trackPlaneSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgridMaterials, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.trackBlockDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBlockScaling, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBlockAzi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBlocksHeightAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic3dBlockView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contextmenuObjectTypeSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(0, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(632, 422)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.picObject3dView)
        Me.TabPage1.Controls.Add(Me.cmdShowObjects)
        Me.TabPage1.Controls.Add(Me.chkDrawIonBeam)
        Me.TabPage1.Controls.Add(Me.chkDrawGrid)
        Me.TabPage1.Controls.Add(Me.lblCamPosZ)
        Me.TabPage1.Controls.Add(Me.lblCamPosY)
        Me.TabPage1.Controls.Add(Me.lblCamPosX)
        Me.TabPage1.Controls.Add(Me.chkAutoUpdateObjectView)
        Me.TabPage1.Controls.Add(Me.trackCameraDist)
        Me.TabPage1.Controls.Add(Me.trackCameraScale)
        Me.TabPage1.Controls.Add(Me.trackCameraAzi)
        Me.TabPage1.Controls.Add(Me.trackCameraHeight)
        Me.TabPage1.Controls.Add(Me.cmdCreateTargetGrid)
        Me.TabPage1.Controls.Add(Me.gridObjectProperties)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.cmdDown)
        Me.TabPage1.Controls.Add(Me.cmdUp)
        Me.TabPage1.Controls.Add(Me.cmdAdd)
        Me.TabPage1.Controls.Add(Me.cmdDuplicate)
        Me.TabPage1.Controls.Add(Me.cmdRemove)
        Me.TabPage1.Controls.Add(Me.lstObjectList)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.cmdCreateVac)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(624, 396)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Objects"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cmdShowObjects
        '
        Me.cmdShowObjects.Location = New System.Drawing.Point(261, 3)
        Me.cmdShowObjects.Name = "cmdShowObjects"
        Me.cmdShowObjects.Size = New System.Drawing.Size(87, 23)
        Me.cmdShowObjects.TabIndex = 11
        Me.cmdShowObjects.Text = "Draw"
        Me.cmdShowObjects.UseVisualStyleBackColor = True
        '
        'chkDrawIonBeam
        '
        Me.chkDrawIonBeam.AutoSize = True
        Me.chkDrawIonBeam.Location = New System.Drawing.Point(524, 6)
        Me.chkDrawIonBeam.Name = "chkDrawIonBeam"
        Me.chkDrawIonBeam.Size = New System.Drawing.Size(70, 17)
        Me.chkDrawIonBeam.TabIndex = 23
        Me.chkDrawIonBeam.Text = "Ion beam"
        Me.chkDrawIonBeam.UseVisualStyleBackColor = True
        '
        'chkDrawGrid
        '
        Me.chkDrawGrid.AutoSize = True
        Me.chkDrawGrid.Location = New System.Drawing.Point(447, 6)
        Me.chkDrawGrid.Name = "chkDrawGrid"
        Me.chkDrawGrid.Size = New System.Drawing.Size(71, 17)
        Me.chkDrawGrid.TabIndex = 22
        Me.chkDrawGrid.Text = "Draw gird"
        Me.chkDrawGrid.UseVisualStyleBackColor = True
        '
        'lblCamPosZ
        '
        Me.lblCamPosZ.AutoSize = True
        Me.lblCamPosZ.Location = New System.Drawing.Point(585, 84)
        Me.lblCamPosZ.Name = "lblCamPosZ"
        Me.lblCamPosZ.Size = New System.Drawing.Size(39, 13)
        Me.lblCamPosZ.TabIndex = 20
        Me.lblCamPosZ.Text = "Label4"
        Me.lblCamPosZ.Visible = False
        '
        'lblCamPosY
        '
        Me.lblCamPosY.AutoSize = True
        Me.lblCamPosY.Location = New System.Drawing.Point(585, 55)
        Me.lblCamPosY.Name = "lblCamPosY"
        Me.lblCamPosY.Size = New System.Drawing.Size(39, 13)
        Me.lblCamPosY.TabIndex = 19
        Me.lblCamPosY.Text = "Label4"
        Me.lblCamPosY.Visible = False
        '
        'lblCamPosX
        '
        Me.lblCamPosX.AutoSize = True
        Me.lblCamPosX.Location = New System.Drawing.Point(585, 26)
        Me.lblCamPosX.Name = "lblCamPosX"
        Me.lblCamPosX.Size = New System.Drawing.Size(39, 13)
        Me.lblCamPosX.TabIndex = 18
        Me.lblCamPosX.Text = "Label4"
        Me.lblCamPosX.Visible = False
        '
        'chkAutoUpdateObjectView
        '
        Me.chkAutoUpdateObjectView.AutoSize = True
        Me.chkAutoUpdateObjectView.Location = New System.Drawing.Point(354, 6)
        Me.chkAutoUpdateObjectView.Name = "chkAutoUpdateObjectView"
        Me.chkAutoUpdateObjectView.Size = New System.Drawing.Size(83, 17)
        Me.chkAutoUpdateObjectView.TabIndex = 17
        Me.chkAutoUpdateObjectView.Text = "Auto redraw"
        Me.chkAutoUpdateObjectView.UseVisualStyleBackColor = True
        '
        'trackCameraDist
        '
        Me.trackCameraDist.Location = New System.Drawing.Point(406, 24)
        Me.trackCameraDist.Maximum = 100
        Me.trackCameraDist.Name = "trackCameraDist"
        Me.trackCameraDist.Size = New System.Drawing.Size(79, 32)
        Me.trackCameraDist.TabIndex = 16
        Me.trackCameraDist.TickFrequency = 10
        Me.ToolTipText.SetToolTip(Me.trackCameraDist, "Extrude")
        Me.trackCameraDist.Value = 20
        '
        'trackCameraScale
        '
        Me.trackCameraScale.Location = New System.Drawing.Point(480, 24)
        Me.trackCameraScale.Maximum = 100
        Me.trackCameraScale.Name = "trackCameraScale"
        Me.trackCameraScale.Size = New System.Drawing.Size(80, 32)
        Me.trackCameraScale.TabIndex = 15
        Me.trackCameraScale.TickFrequency = 10
        Me.ToolTipText.SetToolTip(Me.trackCameraScale, "Zoom")
        Me.trackCameraScale.Value = 10
        '
        'trackCameraAzi
        '
        Me.trackCameraAzi.Location = New System.Drawing.Point(333, 24)
        Me.trackCameraAzi.Maximum = 100
        Me.trackCameraAzi.Name = "trackCameraAzi"
        Me.trackCameraAzi.Size = New System.Drawing.Size(80, 32)
        Me.trackCameraAzi.TabIndex = 14
        Me.trackCameraAzi.TickFrequency = 10
        Me.ToolTipText.SetToolTip(Me.trackCameraAzi, "Rotate")
        Me.trackCameraAzi.Value = 8
        '
        'trackCameraHeight
        '
        Me.trackCameraHeight.Location = New System.Drawing.Point(260, 24)
        Me.trackCameraHeight.Maximum = 100
        Me.trackCameraHeight.Name = "trackCameraHeight"
        Me.trackCameraHeight.Size = New System.Drawing.Size(80, 32)
        Me.trackCameraHeight.TabIndex = 13
        Me.trackCameraHeight.TickFrequency = 10
        Me.ToolTipText.SetToolTip(Me.trackCameraHeight, "View")
        Me.trackCameraHeight.Value = 15
        '
        'picObject3dView
        '
        Me.picObject3dView.BackColor = System.Drawing.Color.White
        Me.picObject3dView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picObject3dView.Location = New System.Drawing.Point(257, 62)
        Me.picObject3dView.Name = "picObject3dView"
        Me.picObject3dView.Size = New System.Drawing.Size(322, 328)
        Me.picObject3dView.TabIndex = 10
        Me.picObject3dView.TabStop = False
        Me.ToolTipText.SetToolTip(Me.picObject3dView, "When right mouse key pressed:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "move left/right: zoom" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "move up/down: extrude")
        '
        'cmdCreateTargetGrid
        '
        Me.cmdCreateTargetGrid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCreateTargetGrid.Location = New System.Drawing.Point(6, 366)
        Me.cmdCreateTargetGrid.Name = "cmdCreateTargetGrid"
        Me.cmdCreateTargetGrid.Size = New System.Drawing.Size(249, 24)
        Me.cmdCreateTargetGrid.TabIndex = 9
        Me.cmdCreateTargetGrid.Text = "Create target grid structure from objects"
        Me.cmdCreateTargetGrid.UseVisualStyleBackColor = True
        '
        'gridObjectProperties
        '
        Me.gridObjectProperties.AllowUserToAddRows = False
        Me.gridObjectProperties.AllowUserToDeleteRows = False
        Me.gridObjectProperties.AllowUserToOrderColumns = True
        Me.gridObjectProperties.AllowUserToResizeRows = False
        Me.gridObjectProperties.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.gridObjectProperties.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridObjectProperties.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PropertyName, Me.PropertyVal})
        Me.gridObjectProperties.Location = New System.Drawing.Point(6, 193)
        Me.gridObjectProperties.MultiSelect = False
        Me.gridObjectProperties.Name = "gridObjectProperties"
        Me.gridObjectProperties.RowHeadersVisible = False
        Me.gridObjectProperties.RowTemplate.Height = 18
        Me.gridObjectProperties.Size = New System.Drawing.Size(249, 167)
        Me.gridObjectProperties.TabIndex = 8
        '
        'PropertyName
        '
        Me.PropertyName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.PropertyName.HeaderText = "Property"
        Me.PropertyName.Name = "PropertyName"
        Me.PropertyName.ReadOnly = True
        Me.PropertyName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PropertyVal
        '
        Me.PropertyVal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.PropertyVal.HeaderText = "Value [nm] or [deg]"
        Me.PropertyVal.Name = "PropertyVal"
        Me.PropertyVal.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 177)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Properties of selected object:"
        '
        'cmdDown
        '
        Me.cmdDown.Image = My.Resources.Resources.small_down
        Me.cmdDown.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDown.Location = New System.Drawing.Point(182, 146)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(73, 22)
        Me.cmdDown.TabIndex = 6
        Me.cmdDown.Text = "Move"
        Me.cmdDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'cmdUp
        '
        Me.cmdUp.Image = My.Resources.Resources.small_up
        Me.cmdUp.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdUp.Location = New System.Drawing.Point(182, 122)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(73, 22)
        Me.cmdUp.TabIndex = 5
        Me.cmdUp.Text = "Move"
        Me.cmdUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Image = My.Resources.Resources.small_add
        Me.cmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAdd.Location = New System.Drawing.Point(182, 26)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(73, 22)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdDuplicate
        '
        Me.cmdDuplicate.Image = My.Resources.Resources.small_duplicate
        Me.cmdDuplicate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdDuplicate.Location = New System.Drawing.Point(182, 74)
        Me.cmdDuplicate.Name = "cmdDuplicate"
        Me.cmdDuplicate.Size = New System.Drawing.Size(73, 22)
        Me.cmdDuplicate.TabIndex = 3
        Me.cmdDuplicate.Text = "Duplicate"
        Me.cmdDuplicate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDuplicate.UseVisualStyleBackColor = True
        '
        'cmdRemove
        '
        Me.cmdRemove.Image = My.Resources.Resources.small_delete
        Me.cmdRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdRemove.Location = New System.Drawing.Point(182, 50)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(73, 22)
        Me.cmdRemove.TabIndex = 2
        Me.cmdRemove.Text = "Remove"
        Me.cmdRemove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'lstObjectList
        '
        Me.lstObjectList.FormattingEnabled = True
        Me.lstObjectList.Location = New System.Drawing.Point(6, 26)
        Me.lstObjectList.Name = "lstObjectList"
        Me.lstObjectList.Size = New System.Drawing.Size(170, 139)
        Me.lstObjectList.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "List of objects:"
        '
        'cmdCreateVac
        '
        Me.cmdCreateVac.Location = New System.Drawing.Point(182, 98)
        Me.cmdCreateVac.Name = "cmdCreateVac"
        Me.cmdCreateVac.Size = New System.Drawing.Size(73, 22)
        Me.cmdCreateVac.TabIndex = 25
        Me.cmdCreateVac.Text = "Vacuum"
        Me.cmdCreateVac.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTipText.SetToolTip(Me.cmdCreateVac, "Clicking here creates a new object (a block)," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "which fills the complete simulati" &
                "on volume. If one" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of the materials is vacuum, then this block will be" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set to vacuum.")
        Me.cmdCreateVac.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cmdPastePlane)
        Me.TabPage3.Controls.Add(Me.cmdCopyPlane)
        Me.TabPage3.Controls.Add(Me.cmdLoadStructureFile)
        Me.TabPage3.Controls.Add(Me.Panel1)
        Me.TabPage3.Controls.Add(Me.lblOrdinate)
        Me.TabPage3.Controls.Add(Me.lblAbszisse)
        Me.TabPage3.Controls.Add(Me.dGridStructure)
        Me.TabPage3.Controls.Add(Me.Display)
        Me.TabPage3.Controls.Add(Me.dgridMaterials)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(624, 396)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Grid edit"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'cmdPastePlane
        '
        Me.cmdPastePlane.Location = New System.Drawing.Point(483, 354)
        Me.cmdPastePlane.Name = "cmdPastePlane"
        Me.cmdPastePlane.Size = New System.Drawing.Size(97, 25)
        Me.cmdPastePlane.TabIndex = 28
        Me.cmdPastePlane.Text = "Paste plane"
        Me.cmdPastePlane.UseVisualStyleBackColor = True
        '
        'cmdCopyPlane
        '
        Me.cmdCopyPlane.Location = New System.Drawing.Point(382, 354)
        Me.cmdCopyPlane.Name = "cmdCopyPlane"
        Me.cmdCopyPlane.Size = New System.Drawing.Size(97, 25)
        Me.cmdCopyPlane.TabIndex = 29
        Me.cmdCopyPlane.Text = "Copy plane"
        Me.cmdCopyPlane.UseVisualStyleBackColor = True
        '
        'cmdLoadStructureFile
        '
        Me.cmdLoadStructureFile.Location = New System.Drawing.Point(420, 3)
        Me.cmdLoadStructureFile.Name = "cmdLoadStructureFile"
        Me.cmdLoadStructureFile.Size = New System.Drawing.Size(159, 22)
        Me.cmdLoadStructureFile.TabIndex = 20
        Me.cmdLoadStructureFile.Text = "Load existing structure file ..."
        Me.cmdLoadStructureFile.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radMultiCell)
        Me.Panel1.Controls.Add(Me.radSingleCell)
        Me.Panel1.Location = New System.Drawing.Point(3, 320)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(197, 49)
        Me.Panel1.TabIndex = 27
        '
        'radMultiCell
        '
        Me.radMultiCell.AutoSize = True
        Me.radMultiCell.Location = New System.Drawing.Point(5, 26)
        Me.radMultiCell.Name = "radMultiCell"
        Me.radMultiCell.Size = New System.Drawing.Size(165, 17)
        Me.radMultiCell.TabIndex = 1
        Me.radMultiCell.Text = "Select cell region, set material"
        Me.radMultiCell.UseVisualStyleBackColor = True
        '
        'radSingleCell
        '
        Me.radSingleCell.AutoSize = True
        Me.radSingleCell.Location = New System.Drawing.Point(5, 3)
        Me.radSingleCell.Name = "radSingleCell"
        Me.radSingleCell.Size = New System.Drawing.Size(168, 17)
        Me.radSingleCell.TabIndex = 0
        Me.radSingleCell.Text = "Select material, set single cells"
        Me.radSingleCell.UseVisualStyleBackColor = True
        '
        'lblOrdinate
        '
        Me.lblOrdinate.Location = New System.Drawing.Point(204, 334)
        Me.lblOrdinate.Name = "lblOrdinate"
        Me.lblOrdinate.Size = New System.Drawing.Size(14, 20)
        Me.lblOrdinate.TabIndex = 26
        Me.lblOrdinate.Text = "y"
        '
        'lblAbszisse
        '
        Me.lblAbszisse.AutoSize = True
        Me.lblAbszisse.Location = New System.Drawing.Point(221, 354)
        Me.lblAbszisse.Name = "lblAbszisse"
        Me.lblAbszisse.Size = New System.Drawing.Size(27, 13)
        Me.lblAbszisse.TabIndex = 25
        Me.lblAbszisse.Text = "x -->"
        '
        'dGridStructure
        '
        Me.dGridStructure.AllowUserToAddRows = False
        Me.dGridStructure.AllowUserToDeleteRows = False
        Me.dGridStructure.AllowUserToResizeColumns = False
        Me.dGridStructure.AllowUserToResizeRows = False
        Me.dGridStructure.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dGridStructure.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dGridStructure.ColumnHeadersVisible = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dGridStructure.DefaultCellStyle = DataGridViewCellStyle1
        Me.dGridStructure.Location = New System.Drawing.Point(224, 28)
        Me.dGridStructure.MultiSelect = False
        Me.dGridStructure.Name = "dGridStructure"
        Me.dGridStructure.RowHeadersVisible = False
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Black
        Me.dGridStructure.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dGridStructure.Size = New System.Drawing.Size(355, 323)
        Me.dGridStructure.TabIndex = 22
        '
        'Display
        '
        Me.Display.Controls.Add(Me.cmdShowPlane)
        Me.Display.Controls.Add(Me.lblThird)
        Me.Display.Controls.Add(Me.Label7)
        Me.Display.Controls.Add(Me.trackPlaneSelect)
        Me.Display.Controls.Add(Me.radYZ)
        Me.Display.Controls.Add(Me.radXZ)
        Me.Display.Controls.Add(Me.radXY)
        Me.Display.Location = New System.Drawing.Point(3, 6)
        Me.Display.Name = "Display"
        Me.Display.Size = New System.Drawing.Size(199, 97)
        Me.Display.TabIndex = 21
        Me.Display.TabStop = False
        Me.Display.Text = "Select plane"
        '
        'cmdShowPlane
        '
        Me.cmdShowPlane.Location = New System.Drawing.Point(76, 64)
        Me.cmdShowPlane.Name = "cmdShowPlane"
        Me.cmdShowPlane.Size = New System.Drawing.Size(103, 27)
        Me.cmdShowPlane.TabIndex = 6
        Me.cmdShowPlane.Text = "Show"
        Me.cmdShowPlane.UseVisualStyleBackColor = True
        '
        'lblThird
        '
        Me.lblThird.Location = New System.Drawing.Point(158, 29)
        Me.lblThird.Name = "lblThird"
        Me.lblThird.Size = New System.Drawing.Size(32, 26)
        Me.lblThird.TabIndex = 5
        Me.lblThird.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(73, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Third dimension:"
        '
        'trackPlaneSelect
        '
        Me.trackPlaneSelect.Location = New System.Drawing.Point(76, 32)
        Me.trackPlaneSelect.Name = "trackPlaneSelect"
        Me.trackPlaneSelect.Size = New System.Drawing.Size(76, 32)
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
        'dgridMaterials
        '
        Me.dgridMaterials.AllowUserToAddRows = False
        Me.dgridMaterials.AllowUserToDeleteRows = False
        Me.dgridMaterials.AllowUserToOrderColumns = True
        Me.dgridMaterials.AllowUserToResizeColumns = False
        Me.dgridMaterials.AllowUserToResizeRows = False
        Me.dgridMaterials.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgridMaterials.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridMaterials.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colColor, Me.colMaterial})
        Me.dgridMaterials.Location = New System.Drawing.Point(2, 122)
        Me.dgridMaterials.MultiSelect = False
        Me.dgridMaterials.Name = "dgridMaterials"
        Me.dgridMaterials.ReadOnly = True
        Me.dgridMaterials.RowHeadersVisible = False
        Me.dgridMaterials.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgridMaterials.Size = New System.Drawing.Size(199, 193)
        Me.dgridMaterials.TabIndex = 24
        '
        'colColor
        '
        Me.colColor.FillWeight = 20.0!
        Me.colColor.HeaderText = "Color"
        Me.colColor.Name = "colColor"
        Me.colColor.ReadOnly = True
        Me.colColor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colMaterial
        '
        Me.colMaterial.HeaderText = "Material"
        Me.colMaterial.Name = "colMaterial"
        Me.colMaterial.ReadOnly = True
        Me.colMaterial.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Materials:"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.pic3dBlockView)
        Me.TabPage4.Controls.Add(Me.chkBlockDrawIonBeam)
        Me.TabPage4.Controls.Add(Me.chkCellEdges)
        Me.TabPage4.Controls.Add(Me.chkBlocksDrawGrid)
        Me.TabPage4.Controls.Add(Me.chkBLocksAutoRedraw)
        Me.TabPage4.Controls.Add(Me.trackBlockDistance)
        Me.TabPage4.Controls.Add(Me.trackBlockScaling)
        Me.TabPage4.Controls.Add(Me.trackBlockAzi)
        Me.TabPage4.Controls.Add(Me.trackBlocksHeightAngle)
        Me.TabPage4.Controls.Add(Me.cmdDrawBlocks)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(624, 396)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "3D grid view"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'chkBlockDrawIonBeam
        '
        Me.chkBlockDrawIonBeam.AutoSize = True
        Me.chkBlockDrawIonBeam.Location = New System.Drawing.Point(8, 104)
        Me.chkBlockDrawIonBeam.Name = "chkBlockDrawIonBeam"
        Me.chkBlockDrawIonBeam.Size = New System.Drawing.Size(70, 17)
        Me.chkBlockDrawIonBeam.TabIndex = 31
        Me.chkBlockDrawIonBeam.Text = "Ion beam"
        Me.chkBlockDrawIonBeam.UseVisualStyleBackColor = True
        '
        'chkCellEdges
        '
        Me.chkCellEdges.AutoSize = True
        Me.chkCellEdges.Location = New System.Drawing.Point(8, 81)
        Me.chkCellEdges.Name = "chkCellEdges"
        Me.chkCellEdges.Size = New System.Drawing.Size(75, 17)
        Me.chkCellEdges.TabIndex = 30
        Me.chkCellEdges.Text = "Cell edges"
        Me.chkCellEdges.UseVisualStyleBackColor = True
        '
        'chkBlocksDrawGrid
        '
        Me.chkBlocksDrawGrid.AutoSize = True
        Me.chkBlocksDrawGrid.Location = New System.Drawing.Point(8, 58)
        Me.chkBlocksDrawGrid.Name = "chkBlocksDrawGrid"
        Me.chkBlocksDrawGrid.Size = New System.Drawing.Size(71, 17)
        Me.chkBlocksDrawGrid.TabIndex = 29
        Me.chkBlocksDrawGrid.Text = "Draw grid"
        Me.chkBlocksDrawGrid.UseVisualStyleBackColor = True
        '
        'chkBLocksAutoRedraw
        '
        Me.chkBLocksAutoRedraw.AutoSize = True
        Me.chkBLocksAutoRedraw.Location = New System.Drawing.Point(8, 35)
        Me.chkBLocksAutoRedraw.Name = "chkBLocksAutoRedraw"
        Me.chkBLocksAutoRedraw.Size = New System.Drawing.Size(83, 17)
        Me.chkBLocksAutoRedraw.TabIndex = 28
        Me.chkBLocksAutoRedraw.Text = "Auto redraw"
        Me.chkBLocksAutoRedraw.UseVisualStyleBackColor = True
        '
        'trackBlockDistance
        '
        Me.trackBlockDistance.Location = New System.Drawing.Point(8, 203)
        Me.trackBlockDistance.Maximum = 100
        Me.trackBlockDistance.Name = "trackBlockDistance"
        Me.trackBlockDistance.Size = New System.Drawing.Size(83, 32)
        Me.trackBlockDistance.TabIndex = 27
        Me.trackBlockDistance.TickFrequency = 10
        Me.ToolTipText.SetToolTip(Me.trackBlockDistance, "Extrusion")
        Me.trackBlockDistance.Value = 20
        '
        'trackBlockScaling
        '
        Me.trackBlockScaling.Location = New System.Drawing.Point(8, 241)
        Me.trackBlockScaling.Maximum = 100
        Me.trackBlockScaling.Name = "trackBlockScaling"
        Me.trackBlockScaling.Size = New System.Drawing.Size(83, 32)
        Me.trackBlockScaling.TabIndex = 26
        Me.trackBlockScaling.TickFrequency = 10
        Me.ToolTipText.SetToolTip(Me.trackBlockScaling, "Zoom")
        Me.trackBlockScaling.Value = 10
        '
        'trackBlockAzi
        '
        Me.trackBlockAzi.Location = New System.Drawing.Point(8, 165)
        Me.trackBlockAzi.Maximum = 100
        Me.trackBlockAzi.Name = "trackBlockAzi"
        Me.trackBlockAzi.Size = New System.Drawing.Size(83, 32)
        Me.trackBlockAzi.TabIndex = 25
        Me.trackBlockAzi.TickFrequency = 10
        Me.ToolTipText.SetToolTip(Me.trackBlockAzi, "Rotate")
        Me.trackBlockAzi.Value = 13
        '
        'trackBlocksHeightAngle
        '
        Me.trackBlocksHeightAngle.Location = New System.Drawing.Point(8, 127)
        Me.trackBlocksHeightAngle.Maximum = 100
        Me.trackBlocksHeightAngle.Name = "trackBlocksHeightAngle"
        Me.trackBlocksHeightAngle.Size = New System.Drawing.Size(83, 32)
        Me.trackBlocksHeightAngle.TabIndex = 24
        Me.trackBlocksHeightAngle.TickFrequency = 10
        Me.ToolTipText.SetToolTip(Me.trackBlocksHeightAngle, "View")
        Me.trackBlocksHeightAngle.Value = 25
        '
        'cmdDrawBlocks
        '
        Me.cmdDrawBlocks.Location = New System.Drawing.Point(8, 6)
        Me.cmdDrawBlocks.Name = "cmdDrawBlocks"
        Me.cmdDrawBlocks.Size = New System.Drawing.Size(83, 23)
        Me.cmdDrawBlocks.TabIndex = 23
        Me.cmdDrawBlocks.Text = "Draw"
        Me.cmdDrawBlocks.UseVisualStyleBackColor = True
        '
        'pic3dBlockView
        '
        Me.pic3dBlockView.BackColor = System.Drawing.Color.White
        Me.pic3dBlockView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pic3dBlockView.Location = New System.Drawing.Point(97, 6)
        Me.pic3dBlockView.Name = "pic3dBlockView"
        Me.pic3dBlockView.Size = New System.Drawing.Size(521, 384)
        Me.pic3dBlockView.TabIndex = 1
        Me.pic3dBlockView.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(528, 428)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(104, 24)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(0, 428)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(522, 23)
        Me.ProgressBar.TabIndex = 2
        Me.ProgressBar.Visible = False
        '
        'ToolTipText
        '
        Me.ToolTipText.AutomaticDelay = 100
        Me.ToolTipText.AutoPopDelay = 10000
        Me.ToolTipText.InitialDelay = 100
        Me.ToolTipText.IsBalloon = True
        Me.ToolTipText.ReshowDelay = 20
        Me.ToolTipText.ShowAlways = True
        Me.ToolTipText.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTipText.ToolTipTitle = "Hint:"
        '
        'contextmenuObjectTypeSelect
        '
        Me.contextmenuObjectTypeSelect.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlockToolStripMenuItem, Me.CylinderToolStripMenuItem, Me.SphereToolStripMenuItem, Me.TriangularPrismToolStripMenuItem, Me.RegularNprismToolStripMenuItem, Me.ToolStripSeparator1, Me.CancelToolStripMenuItem})
        Me.contextmenuObjectTypeSelect.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.contextmenuObjectTypeSelect.Name = "contextmenuObjectTypeSelect"
        Me.contextmenuObjectTypeSelect.Size = New System.Drawing.Size(152, 142)
        '
        'BlockToolStripMenuItem
        '
        Me.BlockToolStripMenuItem.Image = My.Resources.Resources.object_block
        Me.BlockToolStripMenuItem.Name = "BlockToolStripMenuItem"
        Me.BlockToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.BlockToolStripMenuItem.Text = "&Block"
        '
        'CylinderToolStripMenuItem
        '
        Me.CylinderToolStripMenuItem.Image = My.Resources.Resources.object_cylinder
        Me.CylinderToolStripMenuItem.Name = "CylinderToolStripMenuItem"
        Me.CylinderToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.CylinderToolStripMenuItem.Text = "&Cylinder"
        '
        'SphereToolStripMenuItem
        '
        Me.SphereToolStripMenuItem.Image = My.Resources.Resources.object_sphere
        Me.SphereToolStripMenuItem.Name = "SphereToolStripMenuItem"
        Me.SphereToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SphereToolStripMenuItem.Text = "&Sphere"
        '
        'TriangularPrismToolStripMenuItem
        '
        Me.TriangularPrismToolStripMenuItem.Image = My.Resources.Resources.object_triprism
        Me.TriangularPrismToolStripMenuItem.Name = "TriangularPrismToolStripMenuItem"
        Me.TriangularPrismToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.TriangularPrismToolStripMenuItem.Text = "&Triangular prism"
        '
        'RegularNprismToolStripMenuItem
        '
        Me.RegularNprismToolStripMenuItem.Image = My.Resources.Resources.object_regprism3
        Me.RegularNprismToolStripMenuItem.Name = "RegularNprismToolStripMenuItem"
        Me.RegularNprismToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.RegularNprismToolStripMenuItem.Text = "&Regular n-prism"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(148, 6)
        '
        'CancelToolStripMenuItem
        '
        Me.CancelToolStripMenuItem.Name = "CancelToolStripMenuItem"
        Me.CancelToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.CancelToolStripMenuItem.Text = "Cancel"
        '
        'frmObjectBasedTarget
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 454)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.TabControl1)
        Me.MinimizeBox = False
        Me.Name = "frmObjectBasedTarget"
        Me.Text = "Define Target Structure"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.trackCameraDist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackCameraScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackCameraAzi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackCameraHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picObject3dView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridObjectProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dGridStructure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Display.ResumeLayout(False)
        Me.Display.PerformLayout()
        CType(Me.trackPlaneSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgridMaterials, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.trackBlockDistance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBlockScaling, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBlockAzi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBlocksHeightAngle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic3dBlockView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextmenuObjectTypeSelect.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents lstObjectList As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdDuplicate As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDown As System.Windows.Forms.Button
    Friend WithEvents cmdUp As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gridObjectProperties As System.Windows.Forms.DataGridView
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCreateTargetGrid As System.Windows.Forms.Button
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cmdPastePlane As System.Windows.Forms.Button
    Friend WithEvents cmdCopyPlane As System.Windows.Forms.Button
    Friend WithEvents cmdLoadStructureFile As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents radMultiCell As System.Windows.Forms.RadioButton
    Friend WithEvents radSingleCell As System.Windows.Forms.RadioButton
    Friend WithEvents lblOrdinate As System.Windows.Forms.Label
    Friend WithEvents lblAbszisse As System.Windows.Forms.Label
    Friend WithEvents dGridStructure As System.Windows.Forms.DataGridView
    Friend WithEvents Display As System.Windows.Forms.GroupBox
    Friend WithEvents cmdShowPlane As System.Windows.Forms.Button
    Friend WithEvents lblThird As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents trackPlaneSelect As System.Windows.Forms.TrackBar
    Friend WithEvents radYZ As System.Windows.Forms.RadioButton
    Friend WithEvents radXZ As System.Windows.Forms.RadioButton
    Friend WithEvents radXY As System.Windows.Forms.RadioButton
    Friend WithEvents dgridMaterials As System.Windows.Forms.DataGridView
    Friend WithEvents colColor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMaterial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents picObject3dView As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents pic3dBlockView As System.Windows.Forms.PictureBox
    Friend WithEvents cmdShowObjects As System.Windows.Forms.Button
    Friend WithEvents trackCameraAzi As System.Windows.Forms.TrackBar
    Friend WithEvents trackCameraHeight As System.Windows.Forms.TrackBar
    Friend WithEvents trackCameraDist As System.Windows.Forms.TrackBar
    Friend WithEvents trackCameraScale As System.Windows.Forms.TrackBar
    Friend WithEvents chkAutoUpdateObjectView As System.Windows.Forms.CheckBox
    Friend WithEvents lblCamPosZ As System.Windows.Forms.Label
    Friend WithEvents lblCamPosY As System.Windows.Forms.Label
    Friend WithEvents lblCamPosX As System.Windows.Forms.Label
    Friend WithEvents chkDrawGrid As System.Windows.Forms.CheckBox
    Friend WithEvents chkBlocksDrawGrid As System.Windows.Forms.CheckBox
    Friend WithEvents chkBLocksAutoRedraw As System.Windows.Forms.CheckBox
    Friend WithEvents trackBlockDistance As System.Windows.Forms.TrackBar
    Friend WithEvents trackBlockScaling As System.Windows.Forms.TrackBar
    Friend WithEvents trackBlockAzi As System.Windows.Forms.TrackBar
    Friend WithEvents trackBlocksHeightAngle As System.Windows.Forms.TrackBar
    Friend WithEvents cmdDrawBlocks As System.Windows.Forms.Button
    Friend WithEvents chkCellEdges As System.Windows.Forms.CheckBox
    Friend WithEvents chkDrawIonBeam As System.Windows.Forms.CheckBox
    Friend WithEvents chkBlockDrawIonBeam As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTipText As System.Windows.Forms.ToolTip
    Friend WithEvents PropertyName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PropertyVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdCreateVac As System.Windows.Forms.Button
    Friend WithEvents contextmenuObjectTypeSelect As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents BlockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CylinderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SphereToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TriangularPrismToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CancelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegularNprismToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
