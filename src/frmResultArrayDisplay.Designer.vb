<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResultArrayDisplay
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResultArrayDisplay))
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel()
        Me.contextMenuPic = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ReplotPlaneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReloadDataFromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArrayMathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddLineDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArraySelectPrototypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveLineDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowLineInPlotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetZoomTo100ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateLineProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveImageAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurrentPlaneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Complete3dArrayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.picDisplay = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.contextMenuPic.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.picDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BottomToolStripPanel
        '
        Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BottomToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'TopToolStripPanel
        '
        Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TopToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'RightToolStripPanel
        '
        Me.RightToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.RightToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'LeftToolStripPanel
        '
        Me.LeftToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LeftToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'ContentPanel
        '
        Me.ContentPanel.Size = New System.Drawing.Size(452, 402)
        '
        'contextMenuPic
        '
        Me.contextMenuPic.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReplotPlaneToolStripMenuItem, Me.PropertiesToolStripMenuItem, Me.RToolStripMenuItem, Me.ReloadDataFromFileToolStripMenuItem, Me.ArrayMathToolStripMenuItem, Me.AddLineDataToolStripMenuItem, Me.RemoveLineDataToolStripMenuItem, Me.ShowLineInPlotToolStripMenuItem, Me.ToolStripSeparator2, Me.ResetZoomTo100ToolStripMenuItem, Me.CreateLineProfileToolStripMenuItem, Me.ToolStripSeparator1, Me.SaveImageAsToolStripMenuItem, Me.ExportDataToolStripMenuItem})
        Me.contextMenuPic.Name = "contextMenu"
        Me.contextMenuPic.Size = New System.Drawing.Size(197, 280)
        '
        'ReplotPlaneToolStripMenuItem
        '
        Me.ReplotPlaneToolStripMenuItem.Name = "ReplotPlaneToolStripMenuItem"
        Me.ReplotPlaneToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ReplotPlaneToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ReplotPlaneToolStripMenuItem.Tag = ""
        Me.ReplotPlaneToolStripMenuItem.Text = "Replot plane"
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.PropertiesToolStripMenuItem.Text = "&Properties..."
        '
        'RToolStripMenuItem
        '
        Me.RToolStripMenuItem.Name = "RToolStripMenuItem"
        Me.RToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.RToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.RToolStripMenuItem.Text = "&Rename..."
        '
        'ReloadDataFromFileToolStripMenuItem
        '
        Me.ReloadDataFromFileToolStripMenuItem.Name = "ReloadDataFromFileToolStripMenuItem"
        Me.ReloadDataFromFileToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.ReloadDataFromFileToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ReloadDataFromFileToolStripMenuItem.Text = "Rel&oad data from file"
        '
        'ArrayMathToolStripMenuItem
        '
        Me.ArrayMathToolStripMenuItem.Name = "ArrayMathToolStripMenuItem"
        Me.ArrayMathToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ArrayMathToolStripMenuItem.Text = "&Array math..."
        '
        'AddLineDataToolStripMenuItem
        '
        Me.AddLineDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArraySelectPrototypeToolStripMenuItem})
        Me.AddLineDataToolStripMenuItem.Name = "AddLineDataToolStripMenuItem"
        Me.AddLineDataToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.AddLineDataToolStripMenuItem.Text = "A&dd line data"
        Me.AddLineDataToolStripMenuItem.Visible = False
        '
        'ArraySelectPrototypeToolStripMenuItem
        '
        Me.ArraySelectPrototypeToolStripMenuItem.Name = "ArraySelectPrototypeToolStripMenuItem"
        Me.ArraySelectPrototypeToolStripMenuItem.Size = New System.Drawing.Size(185, 22)
        Me.ArraySelectPrototypeToolStripMenuItem.Text = "&0 ArraySelectPrototype"
        Me.ArraySelectPrototypeToolStripMenuItem.Visible = False
        '
        'RemoveLineDataToolStripMenuItem
        '
        Me.RemoveLineDataToolStripMenuItem.Name = "RemoveLineDataToolStripMenuItem"
        Me.RemoveLineDataToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.RemoveLineDataToolStripMenuItem.Text = "Re&move line data"
        '
        'ShowLineInPlotToolStripMenuItem
        '
        Me.ShowLineInPlotToolStripMenuItem.Name = "ShowLineInPlotToolStripMenuItem"
        Me.ShowLineInPlotToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ShowLineInPlotToolStripMenuItem.Text = "Sho&w line in plot..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(193, 6)
        '
        'ResetZoomTo100ToolStripMenuItem
        '
        Me.ResetZoomTo100ToolStripMenuItem.Name = "ResetZoomTo100ToolStripMenuItem"
        Me.ResetZoomTo100ToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.ResetZoomTo100ToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ResetZoomTo100ToolStripMenuItem.Text = "Reset &zoom"
        '
        'CreateLineProfileToolStripMenuItem
        '
        Me.CreateLineProfileToolStripMenuItem.Name = "CreateLineProfileToolStripMenuItem"
        Me.CreateLineProfileToolStripMenuItem.ShortcutKeyDisplayString = "SHIFT"
        Me.CreateLineProfileToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.CreateLineProfileToolStripMenuItem.Text = "Create &line profile"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(193, 6)
        '
        'SaveImageAsToolStripMenuItem
        '
        Me.SaveImageAsToolStripMenuItem.Name = "SaveImageAsToolStripMenuItem"
        Me.SaveImageAsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveImageAsToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.SaveImageAsToolStripMenuItem.Text = "&Save image as..."
        '
        'ExportDataToolStripMenuItem
        '
        Me.ExportDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentPlaneToolStripMenuItem, Me.LineToolStripMenuItem, Me.Complete3dArrayToolStripMenuItem})
        Me.ExportDataToolStripMenuItem.Name = "ExportDataToolStripMenuItem"
        Me.ExportDataToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.ExportDataToolStripMenuItem.Text = "&Export"
        '
        'CurrentPlaneToolStripMenuItem
        '
        Me.CurrentPlaneToolStripMenuItem.Name = "CurrentPlaneToolStripMenuItem"
        Me.CurrentPlaneToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.CurrentPlaneToolStripMenuItem.Text = "Current &plane..."
        '
        'LineToolStripMenuItem
        '
        Me.LineToolStripMenuItem.Name = "LineToolStripMenuItem"
        Me.LineToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.LineToolStripMenuItem.Text = "&Line..."
        '
        'Complete3dArrayToolStripMenuItem
        '
        Me.Complete3dArrayToolStripMenuItem.Name = "Complete3dArrayToolStripMenuItem"
        Me.Complete3dArrayToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.Complete3dArrayToolStripMenuItem.Text = "&Complete 3d array..."
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.picDisplay, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 487.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(526, 487)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'picDisplay
        '
        Me.picDisplay.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.picDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picDisplay.Location = New System.Drawing.Point(3, 3)
        Me.picDisplay.Name = "picDisplay"
        Me.picDisplay.Size = New System.Drawing.Size(520, 481)
        Me.picDisplay.TabIndex = 0
        Me.picDisplay.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picDisplay, resources.GetString("picDisplay.ToolTip"))
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 20000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Hint:"
        '
        'frmResultArrayDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 487)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmResultArrayDisplay"
        Me.Text = "frmResultArrayDisplay"
        Me.contextMenuPic.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.picDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents TopToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents RightToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents LeftToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents ContentPanel As System.Windows.Forms.ToolStripContentPanel
    Friend WithEvents picDisplay As System.Windows.Forms.PictureBox
    Friend WithEvents contextMenuPic As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SaveImageAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArrayMathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CurrentPlaneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Complete3dArrayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplotPlaneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ResetZoomTo100ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CreateLineProfileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddLineDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArraySelectPrototypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveLineDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowLineInPlotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReloadDataFromFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
