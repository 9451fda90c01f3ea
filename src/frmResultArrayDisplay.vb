' Shows one result array's image in a picture box and turns keyboard and mouse input into zoom,
' zoom-out, line-profile and composition-step navigation on the hosting array object. A small
' click-state machine drives this: a modifier key pressed in the Normal state arms a mode,
' MouseDown records the start pixel and advances the state, MouseMove paints a red rubber band
' over a copy of the current image, and MouseUp applies the result through HostArray and returns
' to Normal. Releasing any key also resets the state to Normal and then dispatches function-key
' shortcuts, which call the same handlers as the context menu. Closing the window removes the
' array by its index.
Imports System.ComponentModel

Public Class frmResultArrayDisplay

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' The array this window displays. Most handlers exit early while it is Nothing, but FormClosed
    ''' and GotFocus dereference it without that check.
    ''' </summary>
    Public HostArray As class_ResultArray
    ''' <summary>
    ''' One dialog shared by the three export items; each sets its own title and options before
    ''' showing it.
    ''' </summary>
    Dim SD As New SaveFileDialog 'dialog for export
    ''' <summary>
    ''' Reused drawing surface; every reassignment disposes the previous one first. In
    ''' LineProfileInit it wraps picDisplay.Image, and while dragging it wraps tempBMP.
    ''' </summary>
    Public g As Graphics
    ''' <summary>
    ''' Holds the array's current rendered bitmap while it is copied onto tempBMP as the background
    ''' of the rubber band.
    ''' </summary>
    Public tempImage As Image
    ''' <summary>
    ''' Scratch bitmap shown in picDisplay during a drag. MouseDown replaces it with one the size of
    ''' the picture box client area, and a finished line profile shrinks it back to 1x1.
    ''' </summary>
    Public tempBMP As New Bitmap(1, 1)

    ''' <summary>
    ''' Cursors built from embedded resource icons; being Shared, all windows of this type use the
    ''' same instances.
    ''' </summary>
    Public Shared Cursor_Zoom_In As New System.Windows.Forms.Cursor(My.Resources.cursor_zoom_in.GetHicon)
    Public Shared Cursor_Zoom_Out As New System.Windows.Forms.Cursor(My.Resources.cursor_zoom_out.GetHicon)
    Public Shared Cursor_LineProfile1 As New System.Windows.Forms.Cursor(My.Resources.cursor_line_profile_start.GetHicon)
    Public Shared Cursor_LineProfile2 As New System.Windows.Forms.Cursor(My.Resources.cursor_line_profile_end.GetHicon)

    ''' <summary>
    ''' ZoomEnded and LineProfileEnd are only held briefly inside MouseUp before it resets to
    ''' Normal.
    ''' </summary>
    Enum ClickStates
        Normal = 0
        ZoomInit = 1
        ZoomStarted = 2
        ZoomEnded = 3
        ZoomOutInit = 4
        ZoomOutStart = 5
        LineProfileInit = 6
        LineProfileStarted = 7
        LineProfileEnd = 8
    End Enum

    Private ClickState As ClickStates = ClickStates.Normal
    ''' <summary>
    ''' Picture-box pixel where the current drag began, in display coordinates rather than data
    ''' coordinates.
    ''' </summary>
    Private ClickPos1 As PointF

    ''' <summary>
    ''' Stores the state and picks its cursor. States without a case (Normal, ZoomEnded,
    ''' ZoomOutStart, LineProfileEnd) get the default cursor. MouseMove calls this with the
    ''' unchanged state on every move, which re-applies the cursor.
    ''' </summary>
    Public Sub SetClickState(ByVal CS As ClickStates)
        ClickState = CS
        Select Case CS
            Case ClickStates.ZoomInit
                Me.Cursor = Cursor_Zoom_In
            Case ClickStates.ZoomStarted
                Me.Cursor = Cursors.Hand
            Case ClickStates.ZoomOutInit
                Me.Cursor = Cursor_Zoom_Out
            Case ClickStates.LineProfileInit
                Me.Cursor = Cursor_LineProfile1
                'prepare drawing
                If Not IsNothing(g) Then g.Dispose()
                ' This needs picDisplay.Image to hold an image already, so line-profile mode
                ' should only be armed after something has been drawn.
                g = Graphics.FromImage(picDisplay.Image)
                g.CompositingMode = Drawing2D.CompositingMode.SourceOver
                g.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
            Case ClickStates.LineProfileStarted
                Me.Cursor = Cursor_LineProfile2
            Case Else
                Me.Cursor = Cursors.Default
        End Select
    End Sub

    ''' <summary>
    ''' HostArray must be set here, because it is used without a Nothing check.
    ''' </summary>
    Private Sub frmResultArrayDisplay_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        class_ResultArray.RemoveResultArray(HostArray.myIndex)
    End Sub

    Private Sub frmResultArrayDisplay_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Whenever the window gains focus, the toolbox is refreshed with this array's data.
        HostArray.DisplayDataInToolBox(False)
    End Sub

    ''' <summary>
    ''' Right click opens the context menu at the pointer. A left click in the Normal state plots a
    ''' quick profile, but only when the setting is on and a plane has already been displayed.
    ''' </summary>
    Private Sub picDisplay_MouseClick(sender As Object, e As MouseEventArgs) Handles picDisplay.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            contextMenuPic.Show(picDisplay, e.Location)
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            If ClickState = ClickStates.Normal Then
                If modSettings.Settings.PlotSimpleLineProfileOnClick Then
                    If IsNothing(HostArray) Then Exit Sub
                    If Not HostArray.ResultPlaneHasBeenDisplayed Then Exit Sub
                    Me.Cursor = Cursors.WaitCursor
                    Dim pt As PointF
                    ' Converts the clicked pixel into data coordinates, filling pt. Only pt.Y is
                    ' used, so the profile runs along the clicked row.
                    HostArray.ResultImage.ConvertTargetToCoords(CType(e.Location, PointF), pt)
                    HostArray.PlotLineProfile(pt.Y, modSettings.Settings.ShowZeroLineOnSimpleProfiles)
                    Me.Cursor = Cursors.Default
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Ctrl arms zoom-in, Alt (Keys.Menu) arms zoom-out and Shift arms a line profile. Each is
    ''' accepted only from Normal, so key auto-repeat cannot restart a drag that is already under
    ''' way.
    ''' </summary>
    Private Sub frmResultArrayDisplay_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.ControlKey Then 'zoom in
            If ClickState = ClickStates.Normal Then SetClickState(ClickStates.ZoomInit)
        ElseIf e.KeyCode = Keys.Menu Then
            If ClickState = ClickStates.Normal Then SetClickState(ClickStates.ZoomOutInit)
        ElseIf e.KeyCode = Keys.ShiftKey Then
            If ClickState = ClickStates.Normal Then
                If Not IsNothing(HostArray) Then
                    ' A line profile can start only for normal or dynamic composition arrays.
                    If HostArray.DataType = class_ResultArray.DataTypes.DT_Normal Or HostArray.DataType = class_ResultArray.DataTypes.DT_DynamicComposition Then 'works only for a certian number of data types
                        SetClickState(ClickStates.LineProfileInit)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub frmResultArrayDisplay_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        ' Defaults to one composition step. Alt makes it 5 and Ctrl makes it 20; Ctrl wins when
        ' both are held because it is checked second.
        Dim stepsize As Integer = 1
        ' Releasing any key, including the modifier that armed a mode, cancels that mode or an
        ' unfinished drag before any shortcut runs.
        SetClickState(ClickStates.Normal)
        If Not IsNothing(HostArray) Then
            Select Case e.KeyCode
                Case Keys.F2 'rename
                    ' Shortcuts call the menu handlers directly, passing the key arguments as
                    ' plain EventArgs.
                    Call RToolStripMenuItem_Click(Me, e)
                Case Keys.F3 'zoomreset
                    Call ResetZoomTo100ToolStripMenuItem_Click(Me, e)
                Case Keys.F4 'properties
                    Call PropertiesToolStripMenuItem_Click(Me, e)
                Case Keys.F5 'replotPlane
                    Call ReplotPlaneToolStripMenuItem_Click(Me, e)
                Case Keys.F6 'reload data
                    Call ReloadDataFromFileToolStripMenuItem_Click(Me, e)
                Case Keys.S 'save
                    If e.Control Then
                        Call SaveImageAsToolStripMenuItem_Click(Me, e)
                    End If
                Case Keys.Right 'composition navigation forward
                    If TypeOf HostArray Is class_ResultArray_DynamicComposition Then
                        If e.Alt Then stepsize = 5
                        If e.Control Then stepsize = 20
                        With CType(HostArray, class_ResultArray_DynamicComposition)
                            ' The requested step is not clamped here. For example, Ctrl+Left on
                            ' step 3 asks for step -17.
                            .SelectCompositionStep(.SelectedCompositionStep + stepsize)
                        End With
                    End If
                Case Keys.Left 'composition navigation backward
                    If TypeOf HostArray Is class_ResultArray_DynamicComposition Then
                        If e.Alt Then stepsize = 5
                        If e.Control Then stepsize = 20
                        With CType(HostArray, class_ResultArray_DynamicComposition)
                            .SelectCompositionStep(.SelectedCompositionStep - stepsize)
                        End With
                    End If
                Case Keys.Home 'show first CS
                    If TypeOf HostArray Is class_ResultArray_DynamicComposition Then
                        With CType(HostArray, class_ResultArray_DynamicComposition)
                            ' Home selects step 1 and End selects CompositionStepCount, so steps
                            ' are numbered from 1.
                            .SelectCompositionStep(1)
                        End With
                    End If
                Case Keys.End 'show last CS
                    If TypeOf HostArray Is class_ResultArray_DynamicComposition Then
                        With CType(HostArray, class_ResultArray_DynamicComposition)
                            .SelectCompositionStep(.CompositionStepCount)
                        End With
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Reuses KeyUp with synthesized arrow keys. Wheel up (positive delta) goes back a step and
    ''' wheel down goes forward. The synthesized keys carry no modifiers, so the step size is always
    ''' 1, and any armed click mode is reset to Normal. DoEvents lets the new step paint before the
    ''' next notch is handled.
    ''' </summary>
    Private Sub frmResultArrayDisplay_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        If e.Delta > 0 Then
            Call frmResultArrayDisplay_KeyUp(Me, New KeyEventArgs(Keys.Left)) 'previous CS
            Application.DoEvents()
        ElseIf e.Delta < 0 Then
            Call frmResultArrayDisplay_KeyUp(Me, New KeyEventArgs(Keys.Right)) 'next CS
            Application.DoEvents()
        End If
    End Sub

    Public Sub frmResultArrayDisplay_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If IsNothing(HostArray) Then Exit Sub
        ' Passes the new client size to the image before redrawing, so the display fills the
        ' resized window.
        HostArray.ResultImage.SetNewSize(picDisplay.ClientRectangle.Width, picDisplay.ClientRectangle.Height)
        HostArray.DoAutoRedraw()
    End Sub

    Private Sub picDisplay_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picDisplay.MouseMove
        'Se tase aici codul prin care sa se afiseze datele 
        'folositoare: [x, y, z] pentru bitmap;
        '             [x, y, z, key, c, position in phasearray] pentru phasearray
        Dim pt As PointF
        ' Point info updates on every move, but only after a plane has been displayed, since the
        ' conversion relies on it.
        If IsNothing(HostArray) Then Exit Sub
        If Not HostArray.ResultPlaneHasBeenDisplayed Then Exit Sub
        HostArray.ResultImage.ConvertTargetToCoords(CType(e.Location, PointF), pt)
        Call HostArray.ShowPointInfo(pt, HostArray.ToolBoxWindow.lblPointData.Text)
        If ClickState = ClickStates.LineProfileStarted Then
            If Not IsNothing(g) Then g.Dispose()
            ' Each move rebuilds the overlay from scratch: the array bitmap is copied onto tempBMP
            ' and a fresh line is drawn, so earlier frames do not pile up.
            g = Graphics.FromImage(tempBMP)
            tempImage = HostArray.ResultImage.BMP
            g.DrawImage(tempImage, 0, 0)
            g.DrawLine(Pens.Red, ClickPos1, CType(e.Location, PointF))
            'draw image
            picDisplay.Image = tempBMP
        ElseIf ClickState = ClickStates.ZoomStarted Then
            'zoom frame draw
            If Not IsNothing(g) Then g.Dispose()
            g = Graphics.FromImage(tempBMP)
            tempImage = HostArray.ResultImage.BMP
            g.DrawImage(tempImage, 0, 0)
            ' These four lines form an axis-aligned rectangle between ClickPos1 and the pointer,
            ' which works for a drag in any direction.
            g.DrawLine(Pens.Red, ClickPos1.X, ClickPos1.Y, ClickPos1.X, e.Location.Y) '/
            g.DrawLine(Pens.Red, ClickPos1.X, ClickPos1.Y, e.Location.X, ClickPos1.Y) '-
            g.DrawLine(Pens.Red, e.Location.X, ClickPos1.Y, e.Location.X, e.Location.Y)
            g.DrawLine(Pens.Red, ClickPos1.X, e.Location.Y, e.Location.X, e.Location.Y)
            'draw image
            picDisplay.Image = tempBMP
        End If
        SetClickState(ClickState)
    End Sub

    Private Sub contextMenuPic_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles contextMenuPic.Opening

    End Sub

    Private Sub SaveImageAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveImageAsToolStripMenuItem.Click
        If IsNothing(HostArray) Then Exit Sub
        HostArray.SaveBMP()
    End Sub

    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
        If IsNothing(HostArray) Then Exit Sub
        HostArray.ToolBoxWindow.MdiParent = frmMain
        HostArray.ToolBoxWindow.Show()
        HostArray.ToolBoxWindow.Select()
    End Sub

    Private Sub RToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RToolStripMenuItem.Click
        If IsNothing(HostArray) Then Exit Sub
        HostArray.RenameArray()
    End Sub

    Private Sub ArrayMathToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrayMathToolStripMenuItem.Click
        frmToolBoxArrayMath.MdiParent = frmMain
        frmToolBoxArrayMath.Show()
        frmToolBoxArrayMath.Select()
    End Sub

    Private Sub Complete3dArrayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Complete3dArrayToolStripMenuItem.Click

        If IsNothing(HostArray) Then Exit Sub
        SD.OverwritePrompt = True
        SD.CheckFileExists = False
        SD.Title = "Select filename for exporting result array"
        If SD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            HostArray.Export3DArray(SD.FileName)
        End If
    End Sub

    Private Sub CurrentPlaneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrentPlaneToolStripMenuItem.Click
        If IsNothing(HostArray) Then Exit Sub
        SD.OverwritePrompt = True
        SD.CheckFileExists = False
        SD.Title = "Select filename for exporting plane"
        If SD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            HostArray.ExportPlane(SD.FileName)
        End If
    End Sub

    Private Sub LineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineToolStripMenuItem.Click
        If IsNothing(HostArray) Then Exit Sub
        SD.OverwritePrompt = True
        SD.CheckFileExists = False
        SD.Title = "Select filename for exporting line"
        If SD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            HostArray.ExportLineProfile(SD.FileName)
        End If
    End Sub

    Private Sub ReplotPlaneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplotPlaneToolStripMenuItem.Click
        If IsNothing(HostArray) Then Exit Sub
        Call HostArray.DisplayPlane()
        Call HostArray.UpdateResultArrayDisplayWindow()
    End Sub

    Private Sub ResetZoomTo100ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetZoomTo100ToolStripMenuItem.Click
        If IsNothing(HostArray) Then Exit Sub
        HostArray.ResultImage.ZoomReset()
        HostArray.DoAutoRedraw()
    End Sub

    Private Sub picDisplay_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picDisplay.MouseDown
        ' Only the left button starts a drag. Zoom-in and line-profile get a new tempBMP sized to
        ' the picture box, so the overlay lines up with the display pixel for pixel. Zoom-out
        ' draws no overlay, so it needs none.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        If ClickState = ClickStates.ZoomInit Then
            ClickPos1.X = e.Location.X
            ClickPos1.Y = e.Location.Y
            SetClickState(ClickStates.ZoomStarted)
            tempBMP = New Bitmap(picDisplay.ClientSize.Width, picDisplay.ClientSize.Height)
        ElseIf ClickState = ClickStates.ZoomOutInit Then
            ClickPos1.X = e.Location.X
            ClickPos1.Y = e.Location.Y
            SetClickState(ClickStates.ZoomOutStart)
        ElseIf ClickState = ClickStates.LineProfileInit Then
            ClickPos1.X = e.Location.X
            ClickPos1.Y = e.Location.Y
            SetClickState(ClickStates.LineProfileStarted)
            tempBMP = New Bitmap(picDisplay.ClientSize.Width, picDisplay.ClientSize.Height)
        End If
    End Sub

    Private Sub picDisplay_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picDisplay.MouseUp
        If ClickState = ClickStates.ZoomStarted Then
            Dim tl As PointF
            Dim br As PointF
            ' Each branch passes through an End state and finishes in Normal, even when HostArray
            ' is missing or no plane is shown yet.
            SetClickState(ClickStates.ZoomEnded)

            'Apply changes to zoom configuration
            If Not IsNothing(HostArray) Then
                If HostArray.ResultPlaneHasBeenDisplayed Then
                    ' Both corners are converted from pixels to data coordinates, then handed to
                    ' ZoomSetByDataPoints in drag order. Dragging up or left therefore passes the
                    ' corners swapped relative to their names.
                    HostArray.ResultImage.ConvertTargetToCoords(ClickPos1, tl)
                    HostArray.ResultImage.ConvertTargetToCoords(CType(e.Location, PointF), br)
                    HostArray.ResultImage.ZoomSetByDataPoints(tl, br)
                    HostArray.DoAutoRedraw()
                End If
            End If
            SetClickState(ClickStates.Normal)
        ElseIf ClickState = ClickStates.ZoomOutStart Then
            SetClickState(ClickStates.ZoomEnded)

            'Apply changes to zoom configuration
            If Not IsNothing(HostArray) Then
                If HostArray.ResultPlaneHasBeenDisplayed Then
                    ' Zooming out is a full reset, so where the button was released does not
                    ' matter.
                    HostArray.ResultImage.ZoomReset()
                    HostArray.DoAutoRedraw()
                End If
            End If
            SetClickState(ClickStates.Normal)
        ElseIf ClickState = ClickStates.LineProfileStarted Then
            SetClickState(ClickStates.LineProfileEnd)

            If Not IsNothing(HostArray) Then
                ' The profile is created only when the array is class_ResultArray_NormalData. For
                ' other types the release just returns the form to Normal.
                If TypeOf HostArray Is class_ResultArray_NormalData Then
                    If HostArray.ResultPlaneHasBeenDisplayed Then
                        'draw a line
                        Dim LinePen As New Pen(Color.Red, 2)
                        ' The line is drawn permanently onto the result image in pixel coordinates
                        ' with a 2-pixel red pen, and the pen is disposed straight afterwards.
                        HostArray.ResultImage.DrawLineDirect(ClickPos1, CType(e.Location, PointF), LinePen)
                        LinePen.Dispose()
                        'update whole display
                        HostArray.UpdateResultArrayDisplayWindow()
                        'show dialog
                        class_ResultArray.CreateNewLineProfile(ClickPos1, CType(e.Location, PointF), HostArray, True, HostArray.myIndex)
                        'clean temp image and buffer
                        tempBMP = New Bitmap(1, 1)
                        tempImage = tempBMP
                        GC.Collect()
                    End If
                End If
            End If
            SetClickState(ClickStates.Normal)
        End If
    End Sub

    Private Sub CreateLineProfileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateLineProfileToolStripMenuItem.Click
        ' The menu item arms line-profile mode without the data-type check that the Shift key
        ' applies.
        SetClickState(ClickStates.LineProfileInit)
    End Sub

    Private Sub AddLineDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddLineDataToolStripMenuItem.Click
        If IsNothing(HostArray) Then Exit Sub
    End Sub

    Private Sub ReloadDataFromFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReloadDataFromFileToolStripMenuItem.Click
        If Not IsNothing(HostArray) Then
            ' Reloads the array from its stored file name and data type, then redraws it with the
            ' current zoom.
            HostArray.LoadArray(HostArray.FileName, HostArray.DataType, False, 1.0, False)
            HostArray.DoAutoRedraw()
        End If
    End Sub

    'fix for bug: cursor keys cannot be used as shortcuts
    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Up and Down are also claimed as input keys, although KeyUp only acts on Left and Right.
        ' Without this override, Windows Forms would use the arrow keys for focus navigation and
        ' they would never reach the key handlers.
        Select Case keyData
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                Return True
            Case Else
                Return MyBase.IsInputKey(keyData)
        End Select
    End Function

    Private Sub picDisplay_Click(sender As Object, e As EventArgs) Handles picDisplay.Click

    End Sub

  
End Class
