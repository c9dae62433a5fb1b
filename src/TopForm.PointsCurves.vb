' These partial-form handlers put the shared canvas into named interaction modes for editing
' points and curves: aligning, mirroring, rotating, joining, splitting, spacing, panning, text and
' images. They also manage selection and a copied list of stitch points. Most mode starters follow
' one sequence: clear other tool states with DeselectToolBoxes, check the triggering menu item,
' reset the canvas's MultiStepIndex and MultiStepGroupGUID so a multi-click operation begins at
' its first step, set CurrentMode to a mode string, show the first-step instruction and redraw.
' CopyStichesMenu fills the shared MyCurrentStichObject list, and the paste handler gives each
' selected object its own copy of it. Every handler swallows exceptions, so a failure part way
' leaves whatever state was already set.
Imports System.IO

Namespace QuadaFen
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts the Y point-alignment mode. It uses the common sequence of clearing other tools,
    ''' checking its own menu item, resetting the multi-step state, setting the mode string, showing
    ''' step one's instruction and redrawing.
    ''' </summary>
    Public Sub AlignPointY()
        Try
            DeselectToolBoxes()
            AlignPointYMenu.Checked = True
            ' Set on every point and curve mode here, and not for Pan, Text or Image.
            IsOverHighlightedActive = True
            ' Resetting the step index and group GUID together discards any half-finished
            ' multi-click operation, so the new mode always begins at step one.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            ' CurrentMode is a plain string, so the compiler does not check a rename here against
            ' any place that compares it.
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignPointInY"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.AlignPointInYStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Undo runs against the current document's canvas. Any exception, for example when no document
    ''' is open, is swallowed and nothing is reported.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoMenu.Click
        Try
            StartUp.MyNewCurrentDocument.MyCanvasControl.UndoOperation()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ReversePointOrderButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReversePointOrderMenu.Click
        ReversePointOrder()
    End Sub

    ''' <summary>
    ''' Checks both the menu item and its tablet counterpart so the two stay in step. Unlike the
    ''' alignment modes, this one does not redraw after switching.
    ''' </summary>
    Public Sub ReversePointOrder()
        Try
            DeselectToolBoxes()
            ReversePointOrderMenu.Checked = True
            ReverserPointOrderTabletMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "ReversePointOrder"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.ReversePointOrder
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RedoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoMenu.Click
        Try
            StartUp.MyNewCurrentDocument.MyCanvasControl.RedoOperation()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub JoinCurvesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JoinCurvesMenu.Click
        JoinCurves()
    End Sub

    ''' <summary>
    ''' Like ReversePointOrder, this checks both the menu entry and the tablet button. It then
    ''' redraws so the highlighting reflects the new mode.
    ''' </summary>
    Public Sub JoinCurves()
        Try
            DeselectToolBoxes()
            JoinCurvesMenu.Checked = True
            JoinCurvesTabletButton.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "JoinCurves"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.JoinCurvesStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AlignCurvesXButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignCurvesXMenu.Click
        AlignCurvesX()
    End Sub

    ''' <summary>
    ''' Same sequence as AlignPointY. Only the checked menu item, the mode string and the
    ''' instruction text differ.
    ''' </summary>
    Public Sub AlignCurvesX()
        Try
            DeselectToolBoxes()
            AlignCurvesXMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignCurveInX"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.AlignCurveInXStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AlignCurvesYButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignCurvesYMenu.Click
        AlignCurvesY()
    End Sub

    Public Sub AlignCurvesY()
        Try
            DeselectToolBoxes()
            AlignCurvesYMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignCurveInY"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.AlignCurveInYStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fixed 90-degree rotation, reusing the generic "Rotate" mode. The preset angle lives in the
    ''' application defaults, not on the canvas.
    ''' </summary>
    Private Sub Rotate90Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rotate90Menu.Click
        Try
            DeselectToolBoxes()
            Rotate90Menu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Rotate"
            ' The stored angle is the negative of what the user sees. For example, -90 is stored
            ' and the text box below shows -(-90) = 90, so the box and the stored value stay
            ' consistent with RotateAtThisAngle.
            StartUp.AppSettings.Defaults.RotationAngle = -90
            ' A numeric value is assigned to a Text property, which relies on implicit conversion
            ' to a string.
            RotateAngleTextBox.Text = -StartUp.AppSettings.Defaults.RotationAngle
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.Rotate
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Identical to the 90-degree handler except for the angle. The stored value is -180 and the
    ''' box shows 180.
    ''' </summary>
    Private Sub Rotate180ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Rotate180Menu.Click
        Try
            DeselectToolBoxes()
            Rotate180Menu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Rotate"
            StartUp.AppSettings.Defaults.RotationAngle = -180
            RotateAngleTextBox.Text = -StartUp.AppSettings.Defaults.RotationAngle
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.Rotate
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The stored value is -270 and the box shows 270. No redraw is requested, matching the other
    ''' rotation presets.
    ''' </summary>
    Private Sub Rotate270ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles Rotate270Menu.Click
        Try
            DeselectToolBoxes()
            Rotate270Menu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Rotate"
            StartUp.AppSettings.Defaults.RotationAngle = -270
            RotateAngleTextBox.Text = -StartUp.AppSettings.Defaults.RotationAngle
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.Rotate
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ClickHereWhenDoneButton_Click(sender As System.Object, e As System.EventArgs) Handles RotateClickHereWhenDoneButton.Click
        RotateAtThisAngle()
    End Sub

    ''' <summary>
    ''' Rotates by whatever the user typed. The angle is read from the text box last, after the mode
    ''' is set.
    ''' </summary>
    Public Sub RotateAtThisAngle()
        Try
            DeselectToolBoxes()
            RotateAtThisAngleMenu.Checked = True
            RotateClickHereWhenDoneButton.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Rotate"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.Rotate
            ' Val reads the leading number and ignores the rest, and it returns 0 if there is
            ' none. For example, "45" stores -45, "12.5deg" stores -12.5 and "abc" stores 0. The
            ' sign flip keeps this consistent with the presets.
            StartUp.AppSettings.Defaults.RotationAngle = -Val(RotateAngleTextBox.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MirrorPointInXButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MirrorPointInXMenu.Click
        MirrorPointInX()
    End Sub

    ''' <summary>
    ''' Mirror mode on X. It follows the common sequence and redraws so highlighting applies
    ''' immediately.
    ''' </summary>
    Public Sub MirrorPointInX()
        Try
            DeselectToolBoxes()
            MirrorPointInXMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "MirrorPointInX"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.MirrorPointInXStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MirrorPointInYButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MirrorPointInYMenu.Click
        MirrorPointInY()
    End Sub

    ''' <summary>
    ''' Mirror mode on Y, differing from MirrorPointInX only in the menu item, mode string and
    ''' instruction.
    ''' </summary>
    Public Sub MirrorPointInY()
        Try
            DeselectToolBoxes()
            MirrorPointInYMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "MirrorPointInY"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.MirrorPointInYStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AlignCurvesXYButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignCurvesXYMenu.Click
        AlignCurvesXYGraphic()
    End Sub

    ''' <summary>
    ''' Combined X and Y curve alignment, set up the same way as the single-axis alignment modes.
    ''' </summary>
    Public Sub AlignCurvesXYGraphic()
        Try
            DeselectToolBoxes()
            AlignCurvesXYMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignCurveInXY"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.AlignCurveInXYStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SplitCurvesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplitCurvesMenu.Click
        SplitCurves()
    End Sub

    ''' <summary>
    ''' Also checks the tablet button. The first instruction shown is the percentage prompt rather
    ''' than a numbered step.
    ''' </summary>
    Public Sub SplitCurves()
        Try
            DeselectToolBoxes()
            SplitCurvesMenu.Checked = True
            SplitCurvesTabletButton.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "SplitCurves"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.SplitCurvesPercentage
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Leaves the 3D view first, then flips the grid check state, which is what the redraw reads to
    ''' decide whether grid lines appear.
    ''' </summary>
    Private Sub GridLinesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridLinesMenu.Click
        Unset3DView()
        If GridLinesMenu.Checked Then
            GridLinesMenu.Checked = False
        Else
            GridLinesMenu.Checked = True
        End If
        ' The redraw is guarded separately, so the check state changes even if no canvas is
        ' available to draw.
        Try
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gives every selected object the copied stitch points. Each object receives its own new list,
    ''' so later changes to MyCurrentStichObject, such as its Clear in the copy handler, do not
    ''' reach objects already pasted.
    ''' </summary>
    Private Sub PasteStichesToStichObjectMenu_Click(sender As System.Object, e As System.EventArgs) Handles PasteStichesToStichObjectMenu.Click
        Try
            SelectingItems()
            For Each tempGraphObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If tempGraphObject.Selected Then
                    ' When nothing has been copied, selected objects have their stitch points set
                    ' to Nothing rather than left as they were.
                    tempGraphObject.StichObjectPoints = If(MyCurrentStichObject Is Nothing, Nothing, New List(Of PointF)(MyCurrentStichObject))
                End If
            Next
        Catch ex As Exception

        End Try
        ' This undo snapshot sits outside the Try, so it runs even if the loop failed part way and
        ' is not guarded itself.
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Copies the stitch line points of all selected objects into the shared clipboard list.
    ''' Selected objects are deselected as they are copied.
    ''' </summary>
    Private Sub CopyStichesMenu_Click(sender As System.Object, e As System.EventArgs) Handles CopyStichesMenu.Click
        Dim TempPointF As PointF
        Try
            SelectingItems()
            ' Every object's path is flagged and the canvas redrawn before any points are read.
            ' The points copied below are therefore those present after this redraw.
            For StichCount = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1 Step 1
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).PathNeedsUpdate = True
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
            ' The existing list is cleared in place rather than replaced. Earlier pastes are
            ' unaffected because the paste handler copies the list.
            If MyCurrentStichObject Is Nothing Then MyCurrentStichObject = New List(Of PointF)() Else MyCurrentStichObject.Clear()
            For StichCount = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1 Step 1
                If StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).Selected Then
                    ' Deselecting during the copy means a second copy right away finds nothing
                    ' selected and leaves the list empty.
                    StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).Selected = False
                    For StichPointCount = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).StichLinePoints.Count - 1 Step 1
                        ' Points from several selected objects are concatenated in collection
                        ' order. For example, objects with 3 and 4 stitch points give a clipboard
                        ' of 7 points.
                        TempPointF = New PointF(StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).StichLinePoints(StichPointCount).X, StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).StichLinePoints(StichPointCount).Y)
                        MyCurrentStichObject.Add(TempPointF)
                    Next StichPointCount
                End If
            Next StichCount
            ' Repaints once at the end so the deselection made in the loop becomes visible.
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateGraphicsNow()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SelectAllMenu.Click
        SelectAll()
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Selects every object except construction lines and flags their paths so the selection
    ''' highlight is redrawn.
    ''' </summary>
    Public Sub SelectAll()
        Try
            For StichCount = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1 Step 1
                If Not StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).ConstructionLine Then
                    StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).Selected = True
                    StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).PathNeedsUpdate = True
                End If
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the clipboard from the first selected object's stitch points and ignores any later
    ''' selected ones. With nothing selected the clipboard is left unchanged. If that object's
    ''' points are Nothing, the clipboard becomes Nothing.
    ''' </summary>
    Private Sub CopyStichesFromStichObjectMenu_Click(sender As System.Object, e As System.EventArgs)
        Try
            For StichCount = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1 Step 1
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).PathNeedsUpdate = True
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
            For StichCount = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1 Step 1
                If StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).Selected Then
                    Dim sourcePoints As List(Of PointF) = StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).StichObjectPoints
                    ' A new list is taken so later edits to the clipboard do not alter the
                    ' object's own points.
                    MyCurrentStichObject = If(sourcePoints Is Nothing, Nothing, New List(Of PointF)(sourcePoints))
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets the Text mode before opening the dialog. ShowDialog is modal, so SelectingItems runs
    ''' only after the dialog closes.
    ''' </summary>
    Private Sub TextButton_Click(sender As System.Object, e As System.EventArgs) Handles TextMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.TextStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Text"
            TextForm.ShowDialog()
            SelectingItems()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Creates the graph object before asking for a file. A cancelled dialog therefore still leaves
    ''' that new object as the current one, but without an image or the Image mode.
    ''' </summary>
    Private Sub ImageButton_Click(sender As System.Object, e As System.EventArgs) Handles ImageMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
            Dim tempOpenFileDialog = New OpenFileDialog()
            tempOpenFileDialog.Title = "Open image files"
            tempOpenFileDialog.Filter = "Bmp files (*.bmp)|*.bmp|Jpeg files (*.jpg)|*.jpg|PNG files (*.png)|*.png"
            If tempOpenFileDialog.ShowDialog() = DialogResult.OK Then
                If Not tempOpenFileDialog.FileName = "" Then
                    ' If the file cannot be read as an image, this constructor throws to the outer
                    ' handler, so the instruction and mode below are not set.
                    Using checkimage = New Bitmap(tempOpenFileDialog.FileName)
                        Try
                            ' Re-encoding to PNG in memory and building the kept Bitmap from that
                            ' stream detaches it from the file bitmap, which the Using block
                            ' disposes. The stream is left open, since a GDI+ Bitmap made from a
                            ' stream needs that stream afterwards.
                            Dim newStream = New IO.MemoryStream()
                            newStream.SetLength(0)
                            checkimage.Save(newStream, Imaging.ImageFormat.Png)
                            ' Rewinds to the start, with 0 as SeekOrigin.Begin. Without this the
                            ' Bitmap constructor would read from the end of the just-written data.
                            newStream.Seek(0, 0)
                            StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Image = New Bitmap(newStream)
                            StartUp.MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.ShowImage = True
                        Catch ex As Exception
                        End Try
                    End Using
                End If
                ' Runs whenever the dialog returned OK, even if the inner re-encode failed and no
                ' image was attached.
                StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.ImageStep1
                StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Image"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PanButton_Click(sender As System.Object, e As System.EventArgs) Handles PanMenu.Click
        PanCanvas()
    End Sub

    ''' <summary>
    ''' Pan mode turns MoveActivated off rather than using the highlight flag or resetting the
    ''' multi-step state, since panning has no steps.
    ''' </summary>
    Public Sub PanCanvas()
        Try
            DeselectToolBoxes()
            PanMenu.Checked = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Pan"
            StartUp.MyNewCurrentDocument.MyCanvasControl.MoveActivated = False
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.PanStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears tool states before deselecting, then lets SelectingItems react to the now empty
    ''' selection.
    ''' </summary>
    Private Sub UnselectAllMenu_Click(sender As System.Object, e As System.EventArgs) Handles UnselectAllMenu.Click
        DeselectToolBoxes()
        UnselectAll()
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Unlike SelectAll, this clears the selection on construction lines too. Each object's path is
    ''' flagged so the removed highlight is redrawn.
    ''' </summary>
    Public Sub UnselectAll()
        Try
            For StichCount = 0 To StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1 Step 1
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).Selected = False
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(StichCount).PathNeedsUpdate = True
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MakePointsHorizontalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakePointsHorizontalMenu.Click
        MakePointsHorizontal()
    End Sub

    Public Sub MakePointsHorizontal()
        Try
            DeselectToolBoxes()
            MakePointsHorizontalMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignPointHorizontally"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.AlignPointHorizontallyStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MakePointsVerticalButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakePointsVerticalMenu.Click
        MakePointsVertical()
    End Sub

    Public Sub MakePointsVertical()
        Try
            DeselectToolBoxes()
            MakePointsVerticalMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignPointVertically"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.AlignPointVerticallyStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Equal vertical spacing checks both this submenu item and its parent menu. It also empties
    ''' MultiPointIndexes so points collected for an earlier spacing operation are not reused.
    ''' </summary>
    Private Sub VerticalToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpaceSelectedPointsVerticalMenu.Click
        Try
            DeselectToolBoxes()
            IsOverHighlightedActive = True
            SpaceSelectedPointsVerticalMenu.Checked = True
            SpaceSelectedPointsMenu.Checked = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiPointIndexes.Clear()
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "SpacePointsEquallyVertically"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.SpacePointsEquallyVerticallyStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Horizontal counterpart of the vertical spacing handler. Here the collected point indexes are
    ''' cleared after the mode is set, but still before the redraw.
    ''' </summary>
    Private Sub HorizontalToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpaceSelectPointsHorizontalMenu.Click
        Try
            DeselectToolBoxes()
            SpaceSelectPointsHorizontalMenu.Checked = True
            SpaceSelectedPointsMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "SpacePointsEquallyHorizontally"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.SpacePointsEquallyHorizontallyStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiPointIndexes.Clear()
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
