' Provides a dialog that moves the selected, non-construction drawing objects by typed coordinates
' or nudge steps. On load it reads the bounding rectangle the canvas reports and shows its centre
' with Y negated, so up is positive. It then copies that centre into the New fields. Every move
' takes the difference between the New and current centres, translates the points, recomputes the
' centre and copies it back, so each later move is relative to where the objects now sit. Load
' also saves three menu check states and places the dialog at a position kept on the top form;
' closing restores the menus, stores the nudge sizes and dialog position, and redraws.
Namespace QuadaFen
Public Class MoveByDimensionForm

    ''' <summary>
    ''' Check states of the three menus, captured on load and put back on close, because load forces
    ''' stitch lines and stitch points off and path points on while the dialog is open.
    ''' </summary>
    Private StichLinesButtonState As Boolean
    Private StichPointsButtonState As Boolean
    Private PathPointsButtonState As Boolean
    ''' <summary>
    ''' Bounds refreshed by passing this to GetMaxRectangle; its centre feeds the Graphic text boxes
    ''' and its Left and Bottom edges drive the origin moves.
    ''' </summary>
    Private MyMaxRec As New RectangleF
    ''' <summary>
    ''' Offsets of the most recent MoveOjects call, handed back by MoveToXOrigin and MoveToYOrigin;
    ''' MoveOjectsByXandY on its own does not set them.
    ''' </summary>
    Public LastXOffset As Single
    Public LastYOffset As Single

    ''' <summary>
    ''' Saves the nudge sizes, restores the menus and remembers the dialog position for the next
    ''' open. Any exception is caught and discarded, so a failure partway leaves the later steps
    ''' undone.
    ''' </summary>
    Private Sub PatternForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            UpdateVariables()
            MyTopForm.StichLinesMenu.Checked = StichLinesButtonState
            MyTopForm.StichPointsMenu.Checked = StichPointsButtonState
            MyTopForm.PathPointsMenu.Checked = PathPointsButtonState
            MyTopForm.SelectingItems()
            MyNewCurrentDocument.MyCanvasControl.UpdateGrid = True
            ' Flags the same set the move loop translates: selected items that are not
            ' construction lines.
            For Each item As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If item.Selected And Not item.ConstructionLine Then
                    item.PathNeedsUpdate = True
                End If
            Next
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
            MyNewCurrentDocument.MyCanvasControl.UpdateObjectsNow()
            MyTopForm.MoveByDimensionDialogLeft = Me.Left
            MyTopForm.MoveByDimensionDialogTop = Me.Top
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The rectangle must be read before UpdateDialog formats its centre into the text boxes.
    ''' </summary>
    Private Sub PatternForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MyNewCurrentDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
            UpdateDialog()
            MyTopForm.DeselectToolBoxes()
            MyTopForm.InstructionStatusBar.Text = My.Resources.MoveByDimensionDialog
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = "MoveByDimension"
            StichLinesButtonState = MyTopForm.StichLinesMenu.Checked
            StichPointsButtonState = MyTopForm.StichPointsMenu.Checked
            PathPointsButtonState = MyTopForm.PathPointsMenu.Checked
            MyTopForm.StichLinesMenu.Checked = False
            MyTopForm.StichPointsMenu.Checked = False
            MyTopForm.PathPointsMenu.Checked = True
            Me.Left = MyTopForm.MoveByDimensionDialogLeft
            Me.Top = MyTopForm.MoveByDimensionDialogTop
            UpdateMyNewCurrentDocument()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Y is negated for display, so a canvas centre at -50 shows as 50; MoveOjects undoes this by
    ''' subtracting in the opposite order from X.
    ''' </summary>
    Public Sub UpdateDialog()
        GraphicXTextBox.Text = Format((MyMaxRec.Left + MyMaxRec.Right) / 2, "0")
        GraphicYTextBox.Text = Format(-(MyMaxRec.Top + MyMaxRec.Bottom) / 2, "0")
        SetNewTold()
        XNudgeTextBox.Text = AppSettings.MoveByDimension.NudgeX
        YNudgeTextBox.Text = AppSettings.MoveByDimension.NudgeY
    End Sub
    ''' <summary>
    ''' Val yields 0 for text that does not start with a number, so non-numeric input stores a zero
    ''' nudge.
    ''' </summary>
    Public Sub UpdateVariables()
        AppSettings.MoveByDimension.NudgeX = Val(XNudgeTextBox.Text)
        AppSettings.MoveByDimension.NudgeY = Val(YNudgeTextBox.Text)
    End Sub
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Turns the New and Graphic fields into canvas offsets. X: Graphic 100, New 150 gives +50. Y
    ''' is reversed because the display is negated: Graphic 70, New 50 gives +20, moving the canvas
    ''' centre from -70 to -50, which then shows as 50.
    ''' </summary>
    Public Sub MoveOjects()
        Dim XOffset As Single = (Val(NewXTextBox.Text) - Val(GraphicXTextBox.Text))
        Dim YOffset As Single = (Val(GraphicYTextBox.Text) - Val(NewYTextBox.Text))

        LastXOffset = XOffset
        LastYOffset = YOffset

        MoveOjectsByXandY(XOffset, YOffset)

    End Sub

    ''' <summary>
    ''' Public entry that takes raw canvas offsets. Path, jump anchor and child path points all move
    ''' by the same amount, so they stay aligned with each other.
    ''' </summary>
    Public Sub MoveOjectsByXandY(ByVal XOffset As Single, ByVal YOffset As Single)
        ' loops thru the selected objects and translate them
        For Each item As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            If item.Selected And Not item.ConstructionLine Then
                item.PathPoints = Misc.TranslatePoints(item.PathPoints.ToArray, XOffset, YOffset)
                item.JumpAnchorPoints = Misc.TranslatePoints(item.JumpAnchorPoints.ToArray, XOffset, YOffset)
                For Each achildpoint As GraphicOject In item.ChildGraphic
                    achildpoint.PathPoints = Misc.TranslatePoints(achildpoint.PathPoints.ToArray, XOffset, YOffset)
                Next
                item.PathNeedsUpdate = True
            End If
        Next
        ' The undo buffer is updated after the points change; the centre is then recomputed and
        ' copied into the New fields, so an unchanged dialog yields a zero offset next time.
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        MyNewCurrentDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
        GraphicXTextBox.Text = Format((MyMaxRec.Left + MyMaxRec.Right) / 2, "0")
        GraphicYTextBox.Text = Format(-(MyMaxRec.Top + MyMaxRec.Bottom) / 2, "0")
        SetNewTold()

    End Sub

    Private Sub UpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
        MoveOjects()
    End Sub
    Private Sub ZoomInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomInButton.Click
        MyTopForm.ZoomIn()
    End Sub
    Private Sub ZoomOutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOutButton.Click
        MyTopForm.ZoomOut()
    End Sub
    Private Sub PanUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanUpButton.Click
        ' Each pan press shifts the canvas start by 100 in one axis and redraws; the objects
        ' themselves are not moved.
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += -100
        UpdateMyNewCurrentDocument()
    End Sub
    Private Sub PanDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanDownButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 100
        UpdateMyNewCurrentDocument()
    End Sub
    Private Sub PanRightButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanRightButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 100
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateMyNewCurrentDocument()
    End Sub
    Private Sub PanLeftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PanLeftButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += -100
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateMyNewCurrentDocument()
    End Sub
    ''' <summary>
    ''' Flags every object, not only the selection, then redraws the objects with the grid.
    ''' </summary>
    Public Sub UpdateMyNewCurrentDocument()
        For Each item In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            item.PathNeedsUpdate = True
        Next
        MyNewCurrentDocument.MyCanvasControl.UpdateGrid = True
        MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
    End Sub
    ''' <summary>
    ''' After this copy, MoveOjects with untouched fields computes an offset of zero.
    ''' </summary>
    Public Sub SetNewTold()
        NewXTextBox.Text = GraphicXTextBox.Text
        NewYTextBox.Text = GraphicYTextBox.Text
    End Sub
    Private Sub NudgeRightButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeRightButton.Click
        ' Nudges change the New field by the nudge size and move at once; up adds to Y because
        ' displayed Y grows upward.
        NewXTextBox.Text = Val(NewXTextBox.Text) + Val(XNudgeTextBox.Text)
        MoveOjects()
    End Sub
    Private Sub NudgeRightDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeRightDownButton.Click
        NewXTextBox.Text = Val(NewXTextBox.Text) + Val(XNudgeTextBox.Text)
        NewYTextBox.Text = Val(NewYTextBox.Text) - Val(YNudgeTextBox.Text)
        MoveOjects()
    End Sub
    Private Sub NudgeDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeDownButton.Click
        NewYTextBox.Text = Val(NewYTextBox.Text) - Val(YNudgeTextBox.Text)
        MoveOjects()
    End Sub
    Private Sub NudgeLeftDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeLeftDownButton.Click
        NewXTextBox.Text = Val(NewXTextBox.Text) - Val(XNudgeTextBox.Text)
        NewYTextBox.Text = Val(NewYTextBox.Text) - Val(YNudgeTextBox.Text)
        MoveOjects()
    End Sub
    Private Sub NudgeLeftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeLeftButton.Click
        NewXTextBox.Text = Val(NewXTextBox.Text) - Val(XNudgeTextBox.Text)
        MoveOjects()
    End Sub
    Private Sub NudgeLeftUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeLeftUpButton.Click
        NewXTextBox.Text = Val(NewXTextBox.Text) - Val(XNudgeTextBox.Text)
        NewYTextBox.Text = Val(NewYTextBox.Text) + Val(YNudgeTextBox.Text)
        MoveOjects()
    End Sub
    Private Sub NudgeUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeUpButton.Click
        NewYTextBox.Text = Val(NewYTextBox.Text) + Val(YNudgeTextBox.Text)
        MoveOjects()
    End Sub
    Private Sub NudgeRightUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeRightUpButton.Click
        NewXTextBox.Text = Val(NewXTextBox.Text) + Val(XNudgeTextBox.Text)
        NewYTextBox.Text = Val(NewYTextBox.Text) + Val(YNudgeTextBox.Text)
        MoveOjects()
    End Sub
    Private Sub CopyCurrentToNewButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyCurrentToNewButton.Click
        ' Setting New to 0,0 moves the centre of the rectangle onto the origin.
        NewXTextBox.Text = 0
        NewYTextBox.Text = 0
        MoveOjects()
    End Sub
    Private Sub NudgeToXOriginButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeXToOriginButton.Click
        Dim MyLastXValue As Single = 0
        MoveToXOrigin(MyLastXValue)
    End Sub
    ''' <summary>
    ''' New X is set so the offset equals -Left: Left 30, Right 130 shows centre 80, New becomes 50,
    ''' the offset is -30, and the left edge lands on 0. New Y equals Graphic Y, so there is no
    ''' vertical move. The offset is returned through MyLastXValue.
    ''' </summary>
    Public Sub MoveToXOrigin(ByRef MyLastXValue As Single)
        MyNewCurrentDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
        NewXTextBox.Text = Val(GraphicXTextBox.Text) - MyMaxRec.Left
        NewYTextBox.Text = GraphicYTextBox.Text
        MoveOjects()
        MyLastXValue = LastXOffset
    End Sub
    Private Sub NudgeToYOriginButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeYToOriginButton.Click
        Dim MyLastYValue As Single = 0
        MoveToYOrigin(MyLastYValue)
    End Sub
    ''' <summary>
    ''' New Y is set so the offset equals -Bottom: Top -120, Bottom -20 shows centre 70, New becomes
    ''' 50, the offset is +20, and Bottom becomes 0, putting the lowest edge on screen on the X
    ''' axis.
    ''' </summary>
    Public Sub MoveToYOrigin(ByRef MyLastYValue As Single)
        MyNewCurrentDocument.MyCanvasControl.GetMaxRectangle(MyMaxRec)
        NewXTextBox.Text = GraphicXTextBox.Text
        NewYTextBox.Text = Val(GraphicYTextBox.Text) + MyMaxRec.Bottom
        MoveOjects()
        MyLastYValue = LastYOffset
    End Sub
    ''' <summary>
    ''' Repaints the canvas each time the dialog is moved.
    ''' </summary>
    Private Sub MoveByDimensionForm_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move
        UpdateMyNewCurrentDocument()
    End Sub
End Class
End Namespace
