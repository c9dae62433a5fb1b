' Implements the main form's clipboard for canvas graphic objects, along with zoom, delete,
' drawing-mode, palette and MDI window commands. CopyGraphics fills the shared
' MyCutCopyPasteGraphic list from the current document's objects. Paste later adds CopyClass
' results of that list back into MyGraphicObjects, with shifted points, fresh group GUIDs and new
' IDs. PasteStitches instead builds one new object from MyCurrentStichObject. Most commands work
' through MyNewCurrentDocument.MyCanvasControl. ZoomIn, ZoomOut and DeleteGraphObjects each reach
' Unset3DView, which stops 3D playback before the canvas is redrawn.
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Namespace QuadaFen
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the clipboard with every selected object after SelectingItems runs. Each copied
    ''' object is deselected, and the canvas is redrawn once at the end.
    ''' </summary>
    Public Sub CopyGraphics()
        Try
            SelectingItems()
            MyCutCopyPasteGraphic.Clear()
            For I As Integer = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
                If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).Selected = True Then
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I).Selected = False
                    Dim StartTime As Long = GetTickCount()
                    MyCutCopyPasteGraphic.Add(CopyClass(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(I)))
                    ' PasteOffset goes back to zero whenever something new is copied.
                    PasteOffset = 0
                End If
            Next
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Copies one object by list index and leaves selection and drawing untouched. An out-of-range
    ''' index is caught after the clipboard was cleared, which leaves the clipboard empty.
    ''' </summary>
    Public Sub CopyGraphics(GraphicID As Integer)
        Try
            MyCutCopyPasteGraphic.Clear()
            MyCutCopyPasteGraphic.Add(CopyClass(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(GraphicID)))
            PasteOffset = 0
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Adds the clipboard objects to the canvas, shifted by the given offsets and left selected.
    ''' Any exception removes the objects pasted so far and shows the message.
    ''' </summary>
    Public Sub Paste(PasteOffsetX As Single, PasteOffsetY As Single)
        Dim PastedObjects As New List(Of GraphicOject)
        Try

            'create new GUIDs and translate all the points...
            Dim NewGUIDs As New List(Of Guid)
            Dim OldGUIDs As New List(Of Guid)
            For Each ItemAdded As GraphicOject In MyCutCopyPasteGraphic
                If ItemAdded.GroupGUID <> Guid.Empty Then
                    ' The flag stays True only when this group GUID is not yet in OldGUIDs, so
                    ' each distinct group gets exactly one new GUID. Example: groups A, A, B give
                    ' OldGUIDs [A, B] with two new GUIDs.
                    Dim Found As Boolean = True
                    For Each item In OldGUIDs
                        If item = ItemAdded.GroupGUID Then
                            Found = False
                            Exit For
                        End If
                    Next
                    If Found Then
                        OldGUIDs.Add(ItemAdded.GroupGUID)
                        NewGUIDs.Add(Guid.NewGuid)
                    End If
                End If
            Next
            If MyCutCopyPasteGraphic.Count > 0 Then
                For Each ItemAdded As GraphicOject In MyCutCopyPasteGraphic
                    ' A CopyClass result is added instead of the clipboard item itself, and later
                    ' steps edit it through MyGraphicObjects.Last.
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(CopyClass(ItemAdded))
                    PastedObjects.Add(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last)
                    ' These components are rebuilt on the copy and on two levels of children.
                    ' A failure here ends the paste and removes the items added so far.
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.InitializeNonSerialiableComponents()
                    For Each ChildGraphicItem In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ChildGraphic
                        ChildGraphicItem.InitializeNonSerialiableComponents()
                        For Each ChildSubGraphicItem In ChildGraphicItem.ChildGraphic
                            ChildSubGraphicItem.InitializeNonSerialiableComponents()
                        Next
                    Next
                    ' The top-level PathPoints and JumpAnchorPoints are translated without a count
                    ' or Nothing check. Children are checked first.
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints = TranslatePoints(CType(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints.ToArray.Clone, PointF()), PasteOffsetX, PasteOffsetY)
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.JumpAnchorPoints = TranslatePoints(CType(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.JumpAnchorPoints.ToArray.Clone, PointF()), PasteOffsetX, PasteOffsetY)
                    For Each GraphicObj In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ChildGraphic
                        If GraphicObj.PathPoints.Count > 0 Then
                            GraphicObj.PathPoints = TranslatePoints(CType(GraphicObj.PathPoints.ToArray.Clone, PointF()), PasteOffsetX, PasteOffsetY)
                        End If
                        If Not IsNothing(GraphicObj.JumpAnchorPoints) Then
                            If GraphicObj.JumpAnchorPoints.Count > 0 Then
                                GraphicObj.JumpAnchorPoints = TranslatePoints(CType(GraphicObj.JumpAnchorPoints.ToArray.Clone, PointF()), PasteOffsetX, PasteOffsetY)
                            End If
                        End If
                        ' Grandchild points are shifted only when the top-level item's stitch type
                        ' is neither "Lettering" nor "Object". For those two types, only the first
                        ' child level moves.
                        If ItemAdded.TypeOfStichLine <> "Lettering" And ItemAdded.TypeOfStichLine <> "Object" Then
                            For Each ChildSubGraphicItem In GraphicObj.ChildGraphic
                                If ChildSubGraphicItem.PathPoints.Count > 0 Then
                                    ChildSubGraphicItem.PathPoints = TranslatePoints(CType(ChildSubGraphicItem.PathPoints.ToArray.Clone, PointF()), PasteOffsetX, PasteOffsetY)
                                End If
                            Next
                        End If
                    Next
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.Selected = True

                    ' The group GUID is swapped through the mapping built above. Ungrouped items
                    ' keep Guid.Empty.
                    If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.GroupGUID <> Guid.Empty Then
                        For I = 0 To OldGUIDs.Count - 1
                            If OldGUIDs(I) = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.GroupGUID Then
                                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.GroupGUID = NewGUIDs(I)
                            End If
                        Next
                    End If
                    ' The ID comes from LastItemClicked, which is then advanced by one. Example:
                    ' LastItemClicked 5 gives ID 6.01 and leaves the counter at 6. The list is
                    ' re-sorted after each insert.
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ID = MyNewCurrentDocument.MyCanvasControl.LastItemClicked + 1.01
                    MyNewCurrentDocument.MyCanvasControl.LastItemClicked += 1
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Sort()
                Next
            End If
        Catch ex As Exception
            For Each PastedObject In PastedObjects
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Remove(PastedObject)
            Next
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the current stitch points into a new "AsDrawnSingle" object, shifted by the given
    ''' offsets and recorded in the undo buffer.
    ''' </summary>
    Public Sub PasteStitches(PasteOffsetX As Single, PasteOffsetY As Single)
        Try
            Dim NewGraphicObject As New GraphicOject
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(NewGraphicObject)
            ' The object is initialized and reset to defaults before its points and properties are
            ' set, so the assignments below are not overwritten.
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.InitializeNonSerialiableComponents()
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.SetToDefaults()

            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints = CopyClass(MyCurrentStichObject)
            ' Translation runs on a separate array through a GDI+ Matrix. The matrix is disposed
            ' right after use, and the result is stored back as a list.
            Dim OutPoints() As PointF = CopyClass(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints.ToArray)
            Dim MyMatrix As New Matrix
            MyMatrix.Translate(PasteOffsetX, PasteOffsetY)
            MyMatrix.TransformPoints(OutPoints)
            MyMatrix.Dispose()
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints = CopyClass(OutPoints.ToList)
            ' Each point gets one "EndPoint" type and one NodeSnapsClass, so PointTypes and
            ' NodeSnaps end up with entries matching PathPoints.
            For I = 0 To MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PathPoints.Count - 1
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.PointTypes.Add("EndPoint")
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.NodeSnaps.Add(New NodeSnapsClass)
            Next
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.Selected = True
            ' Colour index 1 and stitch length 30 are fixed for pasted stitches.
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ColorNumber = 1
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.Color = getColorFromIndex(1)
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.TypeOfStichLine = "AsDrawnSingle"
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.StichLength = 30
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The toolbar's visibility follows the menu item's Checked state.
    ''' </summary>
    Private Sub ToolBarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolBarToolStripMenuItem.Click
        ToolStrip.Visible = ToolBarToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' The status bar's visibility follows the menu item's Checked state.
    ''' </summary>
    Private Sub StatusBarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StatusBarToolStripMenuItem.Click
        StatusStrip.Visible = StatusBarToolStripMenuItem.Checked
    End Sub


    Private Sub CascadeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CascadeToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    ''' <summary>
    ''' MdiChildren returns an array, so closing forms inside the loop does not change the sequence
    ''' being iterated.
    ''' </summary>
    Private Sub CloseAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' Close all child forms of the parent.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub TopForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        EndProgram()
    End Sub

    ''' <summary>
    ''' The welcome screen is modal. MyTopForm is assigned, the window maximized and Main run only
    ''' after that dialog closes.
    ''' </summary>
    Private Sub TopForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MyWelcomeScreen = New WelcomeScreen
        MyWelcomeScreen.ShowDialog()
        MyTopForm = Me
        MyTopForm.WindowState = FormWindowState.Maximized
        Main()
    End Sub

    ''' <summary>
    ''' Rebuilds the palette grid as fixed 20-pixel cells sized to the panel's current width. The
    ''' panel is hidden while the styles are replaced.
    ''' </summary>
    Public Sub RedrawColorPalette()
        Try
            TableLayoutPanel1.Visible = False
            ' CInt rounds the column count. Example: width 205 gives 10.25, so 10 columns.
            Dim ColumnCount As Integer = CInt(TableLayoutPanel1.Width / 20)
            TableLayoutPanel1.ColumnCount = ColumnCount
            TableLayoutPanel1.ColumnStyles.Clear()
            For I = 0 To TableLayoutPanel1.ColumnCount - 1
                TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 20))
            Next

            TableLayoutPanel1.RowStyles.Clear()
            ' The row count is kept; only row heights are reset to 20.
            For I = 0 To TableLayoutPanel1.RowCount - 1
                TableLayoutPanel1.RowStyles.Add(New RowStyle(SizeType.Absolute, 20))
            Next
            TableLayoutPanel1.Visible = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButtonMenu.Click
        DeleteGraphObjects()
    End Sub

    ''' <summary>
    ''' Leaves 3D view, clears the multi-step state, removes every selected object, then records an
    ''' undo step.
    ''' </summary>
    Public Sub DeleteGraphObjects()
        Unset3DView()
        Try
            MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty

            ' The loop runs from the end so that RemoveAt does not shift indices that are still to
            ' be visited.
            For I As Integer = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1 To 0 Step -1
                If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Item(I).Selected Then
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.RemoveAt(I)
                End If
            Next
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub me_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Dim delta As Integer = e.Delta
        UpdateMouseWheel(delta)
    End Sub
    ''' <summary>
    ''' A negative wheel delta zooms out. Zero or positive zooms in.
    ''' </summary>
    Public Sub UpdateMouseWheel(MyDelta As Integer)
        Try
            If MyDelta < 0 Then
                ZoomOut()
            Else
                ZoomIn()
            End If
        Catch EX As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Scales zoom by 0.9 and moves the canvas origin in proportion to its distance from the
    ''' control's centre. Example: width 800, CanvasStartX 100, zoom 1 to 0.9 gives (400 - 100) *
    ''' (1/0.9 - 1) = 33.3, so the new start is 133.3.
    ''' </summary>
    Public Sub ZoomOut()
        Try
            Dim oldzoomvalue = MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue
            MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue *= 0.9
            Dim ScreenDelta As Single
            ScreenDelta = ((MyNewCurrentDocument.MyCanvasControl.Width / 2) - MyNewCurrentDocument.MyCanvasControl.CanvasStartX) * ((oldzoomvalue / MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue) - 1)
            MyNewCurrentDocument.MyCanvasControl.CanvasStartX = MyNewCurrentDocument.MyCanvasControl.CanvasStartX + ScreenDelta

            ScreenDelta = ((MyNewCurrentDocument.MyCanvasControl.Height / 2) - MyNewCurrentDocument.MyCanvasControl.CanvasStartY) * ((oldzoomvalue / MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue) - 1)
            MyNewCurrentDocument.MyCanvasControl.CanvasStartY = MyNewCurrentDocument.MyCanvasControl.CanvasStartY + ScreenDelta
            ' The box shows zoom times the calibration value, rounded to a whole number.
            Me.ZoomTextBox.Text = Format(MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue * AppSettings.CalibrationValue, "0")
            UpdateZoom()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Redraws the canvas after leaving 3D view, and skips the redraw when no document is open.
    ''' </summary>
    Public Sub UpdateZoom()
        Try
            Unset3DView()
            If Not IsNothing(MyNewCurrentDocument) Then
                MyNewCurrentDocument.MyCanvasControl.UpdateGraphicsNow()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless the 3D button is checked. Otherwise it unchecks it, stops the movie
    ''' state and redraws the plain objects.
    ''' </summary>
    Public Sub Unset3DView()
        If ThreeDButton.Checked Then
            ThreeDButton.Checked = False
            MyNewCurrentDocument.MyCanvasControl.MovieState = "Stop"
            MyNewCurrentDocument.MyCanvasControl.PlayingMovieNow = False
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors ZoomOut with a factor of 1.1. Example: width 800, CanvasStartX 100, zoom 1 to 1.1
    ''' gives (400 - 100) * (1/1.1 - 1) = -27.3, so the new start is 72.7.
    ''' </summary>
    Public Sub ZoomIn()

        Try
            Dim oldzoomvalue = MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue
            MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue *= 1.1
            Dim ScreenDelta As Single
            ScreenDelta = ((MyNewCurrentDocument.MyCanvasControl.Width / 2) - MyNewCurrentDocument.MyCanvasControl.CanvasStartX) * ((oldzoomvalue / MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue) - 1)
            MyNewCurrentDocument.MyCanvasControl.CanvasStartX = MyNewCurrentDocument.MyCanvasControl.CanvasStartX + ScreenDelta

            ScreenDelta = ((MyNewCurrentDocument.MyCanvasControl.Height / 2) - MyNewCurrentDocument.MyCanvasControl.CanvasStartY) * ((oldzoomvalue / MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue) - 1)
            MyNewCurrentDocument.MyCanvasControl.CanvasStartY = MyNewCurrentDocument.MyCanvasControl.CanvasStartY + ScreenDelta
            Me.ZoomTextBox.Text = Format(MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue * AppSettings.CalibrationValue, "0")
            UpdateZoom()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ZoomOutMenu.Click
        ZoomOut()
    End Sub

    Private Sub ZoomInButton_Click(sender As Object, e As EventArgs) Handles ZoomInMenu.Click
        ZoomIn()
    End Sub
    Private Sub LineButton_Click(sender As Object, e As EventArgs) Handles LineMenu.Click
        LineButtonMode()
    End Sub
    ''' <summary>
    ''' Switches the canvas to line creation.
    ''' </summary>
    Public Sub LineButtonMode()
        Try
            ' A new object is started only when not already in "Creating" mode, so pressing the
            ' button mid-drawing keeps the current object. An unfinished column is committed
            ' first.
            If MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "Creating" Then
                If MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CreatingColumn" Then
                    MyTopForm.DoneDrawingAddGraphicToList()
                End If
                MyTopForm.UnselectAll()
                MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
            End If

            DeselectToolBoxes()
            LineMenu.Checked = True
            MyTopForm.InstructionStatusBar.Text = My.Resources.LineCreateStep1
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Creating"
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CurveButton_Click(sender As Object, e As EventArgs) Handles CurveMenu.Click
        CurveButtonMode()
    End Sub

    ''' <summary>
    ''' Switches the canvas to curve creation. Entering from another mode clears the column points
    ''' and resets the Bezier point index before a new object is created.
    ''' </summary>
    Public Sub CurveButtonMode()
        Try
            If MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "Creating" Then
                If MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CreatingColumn" Then
                    MyTopForm.DoneDrawingAddGraphicToList()

                End If
                MyTopForm.UnselectAll()
                MyNewCurrentDocument.MyCanvasControl.ColumnPoints0.Clear()
                MyNewCurrentDocument.MyCanvasControl.CurrentBiezerPoint0 = 0
                MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
            End If
            ' The prompt follows the Bezier point index: 0 or 3 ask for the first step, and 1 or 2
            ' for the second. Any other value leaves the status text unchanged.
            Select Case MyNewCurrentDocument.MyCanvasControl.CurrentBiezerPoint0
                Case 0, 3
                    MyTopForm.InstructionStatusBar.Text = My.Resources.CurveCreateStep1
                Case 1, 2
                    MyTopForm.InstructionStatusBar.Text = My.Resources.CurveCreateStep2
            End Select

            DeselectToolBoxes()
            CurveMenu.Checked = True
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Creating"
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
