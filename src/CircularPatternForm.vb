' Repeats the copied graphics around a center point to build a circular pattern. On load it copies
' the selection, unless it is returning from center picking. It then reads the bounding rectangle
' of the copied graphics, fills the fields from the shared circular pattern settings and stores
' the three display menu states. UpdateVariables writes the fields back and derives one geometry
' from the other: the center from radius and start angle in Arc mode, or radius and start angle
' from the center in Center mode. PatternOjects adds rotated copies to the canvas, Preview and OK
' call it, and closing restores the menu states and the dialog position.
Namespace QuadaFen
Public Class CircularPatternForm
    ''' <summary>
    ''' Set after Preview has added the pattern, so OK skips generating it again and the copies are
    ''' not added twice.
    ''' </summary>
    Private GraphicsCreated As Boolean = False
    ''' <summary>
    ''' Menu check states captured on load and restored on close, because Preview forces path points
    ''' on and stitch lines and points off.
    ''' </summary>
    Private StichLinesButtonState As Boolean
    Private StichPointsButtonState As Boolean
    Private PathPointsButtonState As Boolean
    ''' <summary>
    ''' Bounding rectangle of the copied graphics; its center becomes GraphicX and GraphicY, with Y
    ''' shown negated.
    ''' </summary>
    Private MyMaxRec As RectangleF = New RectangleF
    Private Sub PatternForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Saves the fields into settings first, so the next opening of the dialog starts from
            ' the last values.
            UpdateVariables()
            StartUp.MyTopForm.StichLinesMenu.Checked = StichLinesButtonState
            StartUp.MyTopForm.StichPointsMenu.Checked = StichPointsButtonState
            StartUp.MyTopForm.PathPointsMenu.Checked = PathPointsButtonState
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateGrid = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
            StartUp.MyTopForm.CircularPatternDialogLeft = Me.Left
            StartUp.MyTopForm.CircularPatternDialogTop = Me.Top
            ' When closed by ChooseCenterButton the canvas must stay in center-pick mode, so
            ' selection mode is not restored.
            If StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "CircularPatternSelectCenter" Then
                StartUp.MyTopForm.SelectingItems()
            End If
        Catch exception As Exception
        End Try
    End Sub
    Private Sub PatternForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' On return from center picking, the earlier opening already filled the copy buffer,
            ' so it is not copied again.
            If StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "CircularPatternSelectCenter" Then
                StartUp.MyTopForm.CopyGraphics()
            End If
            StartUp.MyTopForm.DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CircularPatternMode"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.CircularPatternMode
            ' Must run before UpdateDialog, which derives the graphic center from MyMaxRec.
            StartUp.MyNewCurrentDocument.MyCanvasControl.GetCopyPasteGraphicMaxRectangle(MyMaxRec)
            UpdateDialog()
            StichLinesButtonState = StartUp.MyTopForm.StichLinesMenu.Checked
            StichPointsButtonState = StartUp.MyTopForm.StichPointsMenu.Checked
            PathPointsButtonState = StartUp.MyTopForm.PathPointsMenu.Checked
            Me.Left = StartUp.MyTopForm.CircularPatternDialogLeft
            Me.Top = StartUp.MyTopForm.CircularPatternDialogTop
        Catch exception As Exception
        End Try
    End Sub
    Public Sub UpdateDialog()
        ' Example: Left 100 and Right 300 give X 200; Top 50 and Bottom 150 give Y -100, since the
        ' dialog's Y is the negated canvas Y.
        GraphicXTextBox.Text = Format((MyMaxRec.Left + MyMaxRec.Right) / 2, "0")
        GraphicYTextBox.Text = Format(-(MyMaxRec.Top + MyMaxRec.Bottom) / 2, "0")
        RadiusTextBox.Text = StartUp.AppSettings.CircularPattern.Radius
        StartAngleTextBox.Text = StartUp.AppSettings.CircularPattern.StartAngle
        XTextBox.Text = StartUp.AppSettings.CircularPattern.X
        YTextBox.Text = StartUp.AppSettings.CircularPattern.Y
        NumberTextBox.Text = StartUp.AppSettings.CircularPattern.Number
        TotalAngleTextBox.Text = StartUp.AppSettings.CircularPattern.TotalAngle
        AngleBetweenTextBox.Text = StartUp.AppSettings.CircularPattern.AngleBetween

        ' Arc mode makes only radius and start angle editable; Center mode makes only X and Y
        ' editable.
        If StartUp.AppSettings.CircularPattern.ArcOrCenter = CircularPatternSettings.ArcCenterSelection.Arc Then
            ArcRadioButton.Checked = True
            ArcGroupBox.Enabled = True
            CenterGroupBox.Enabled = False
        Else
            CenterRadioButton.Checked = True
            ArcGroupBox.Enabled = False
            CenterGroupBox.Enabled = True
        End If
        ' The caption mirrors the snap menu on the top form rather than any state kept here.
        If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then
            SnapOnOffButton.Text = "Snap On"
        Else
            SnapOnOffButton.Text = "Snap Off"
        End If
    End Sub
    ''' <summary>
    ''' Copies the fields into settings and recomputes whichever geometry the selected mode does not
    ''' edit, writing the result back into the other group's text boxes.
    ''' </summary>
    Public Sub UpdateVariables()
        StartUp.AppSettings.CircularPattern.Number = Val(NumberTextBox.Text)
        StartUp.AppSettings.CircularPattern.TotalAngle = Val(TotalAngleTextBox.Text)
        StartUp.AppSettings.CircularPattern.AngleBetween = Val(AngleBetweenTextBox.Text)
        ' The radio buttons decide the mode, and the branch below then re-applies the matching
        ' group enables.
        If ArcRadioButton.Checked = True Then
            StartUp.AppSettings.CircularPattern.ArcOrCenter = CircularPatternSettings.ArcCenterSelection.Arc
        Else
            StartUp.AppSettings.CircularPattern.ArcOrCenter = CircularPatternSettings.ArcCenterSelection.Center
        End If
        If StartUp.AppSettings.CircularPattern.ArcOrCenter = CircularPatternSettings.ArcCenterSelection.Arc Then
            ArcRadioButton.Checked = True
            ArcGroupBox.Enabled = True
            CenterGroupBox.Enabled = False
            StartUp.AppSettings.CircularPattern.Radius = Val(RadiusTextBox.Text)
            StartUp.AppSettings.CircularPattern.StartAngle = Val(StartAngleTextBox.Text)
            ' Degrees become radians through /360*2π, and the center lies one radius from the
            ' graphic center, opposite the start angle. Example: graphic (200,-100), angle 90,
            ' radius 50 gives X 200 and Y -150.
            StartUp.AppSettings.CircularPattern.X = Format(Val(GraphicXTextBox.Text) - Math.Cos(StartUp.AppSettings.CircularPattern.StartAngle / 360 * 2 * Math.PI) * StartUp.AppSettings.CircularPattern.Radius, "0")
            StartUp.AppSettings.CircularPattern.Y = Format(Val(GraphicYTextBox.Text) - Math.Sin(StartUp.AppSettings.CircularPattern.StartAngle / 360 * 2 * Math.PI) * StartUp.AppSettings.CircularPattern.Radius, "0")
            XTextBox.Text = StartUp.AppSettings.CircularPattern.X
            YTextBox.Text = StartUp.AppSettings.CircularPattern.Y
        Else
            CenterRadioButton.Checked = True
            ArcGroupBox.Enabled = False
            CenterGroupBox.Enabled = True
            StartUp.AppSettings.CircularPattern.X = Val(XTextBox.Text)
            StartUp.AppSettings.CircularPattern.Y = Val(YTextBox.Text)
            ' Radius is the distance from center to graphic center; with graphic (200,-100) and
            ' center (200,-150) it is 50.
            RadiusTextBox.Text = Format(((Val(GraphicXTextBox.Text) - Val(XTextBox.Text)) ^ 2 + (Val(GraphicYTextBox.Text) - Val(YTextBox.Text)) ^ 2) ^ 0.5, "0")
            ' Same example: dy 50 and dx 0 give Atan2 of π/2, shown as 90 degrees, the inverse of
            ' the Arc branch.
            StartAngleTextBox.Text = Format(Math.Atan2(Val(GraphicYTextBox.Text) - Val(YTextBox.Text), Val(GraphicXTextBox.Text - Val(XTextBox.Text))) / (2 * Math.PI) * 360, "0")
        End If
    End Sub
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Preview has already put the pattern on the canvas, so OK only closes.
        If GraphicsCreated = False Then
            UpdateVariables()
            PatternOjects()
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Adds Number-1 rotated copies of every copy-buffer graphic, with the originals standing as
    ''' the first instance. The angle grows by AngleBetween each round: Number 4 and AngleBetween 90
    ''' give copies at 90, 180 and 270. Number 1 or less adds nothing. It reads the text boxes
    ''' directly, not the settings.
    ''' </summary>
    Public Sub PatternOjects()
        Dim MyNewPatternOject As GraphicOject
        Dim MyAngle As Single
        For ck = 1 To Val(NumberTextBox.Text) - 1
            MyAngle = MyAngle + Val(AngleBetweenTextBox.Text)
            For Index As Integer = 0 To My.Forms.TopForm.MyCutCopyPasteGraphic.Count - 1

                ' Works on a copy so the copy-buffer graphic stays unrotated for later rounds; the
                ' copy's non-serializable parts are rebuilt before use.
                MyNewPatternOject = CopyClasses.CopyClass(My.Forms.TopForm.MyCutCopyPasteGraphic(Index))
                MyNewPatternOject.InitializeNonSerialiableComponents()
                ' Fill stitch angles turn with the shape. One subtraction keeps the result below
                ' 360 only while the sum stays under 720.
                If MyNewPatternOject.TypeOfStichLine = "Fill" Then
                    MyNewPatternOject.Angle = MyNewPatternOject.Angle + MyAngle
                    If MyNewPatternOject.Angle >= 360 Then
                        MyNewPatternOject.Angle -= 360
                    End If

                End If
                ' The center's Y is negated back into canvas coordinates, and the angle is negated
                ' to match that flipped axis.
                MyNewPatternOject.PathPoints = Misc.RotatePoints(MyNewPatternOject.PathPoints, New PointF(Val(XTextBox.Text), -Val(YTextBox.Text)), -MyAngle)
                MyNewPatternOject.JumpAnchorPoints = Misc.RotatePoints(MyNewPatternOject.JumpAnchorPoints, New PointF(Val(XTextBox.Text), -Val(YTextBox.Text)), -MyAngle)

                ' Child graphics get only their path points rotated.
                For Each MyChildGraphic In MyNewPatternOject.ChildGraphic
                    MyChildGraphic.PathPoints = Misc.RotatePoints(MyChildGraphic.PathPoints, New PointF(Val(XTextBox.Text), -Val(YTextBox.Text)), -MyAngle)
                Next

                ' The rotated object is copied again before adding, and the added instance and its
                ' children are reinitialized and left selected.
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(CopyClasses.CopyClass(MyNewPatternOject))
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.InitializeNonSerialiableComponents()
                StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.Selected = True
                For Each MyChildGraphic In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ChildGraphic
                    MyChildGraphic.InitializeNonSerialiableComponents()
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Preview saves the fields, switches the display to path points only, calls
    ''' DeleteGraphObjects, adds the pattern and records an undo step.
    ''' </summary>
    Private Sub UpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewButton.Click
        UpdateVariables()
        StartUp.MyTopForm.StichLinesMenu.Checked = False
        StartUp.MyTopForm.StichPointsMenu.Checked = False
        StartUp.MyTopForm.PathPointsMenu.Checked = True
        StartUp.MyTopForm.DeleteGraphObjects()
        PatternOjects()
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        GraphicsCreated = True
    End Sub
    Private Sub ZoomInButton_Click(sender As Object, e As EventArgs) Handles ZoomInButton.Click
        StartUp.MyTopForm.ZoomIn()
    End Sub
    Private Sub ZoomOutButton_Click(sender As Object, e As EventArgs) Handles ZoomOutButton.Click
        StartUp.MyTopForm.ZoomOut()
    End Sub
    Private Sub PanUpButton_Click(sender As Object, e As EventArgs) Handles PanUpButton.Click
        ' Each pan button shifts the canvas origin by 100 units on one axis and then forces a
        ' redraw.
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += -100
        UpdateMyNewCurrentDocument()
    End Sub
    Private Sub PanDownButton_Click(sender As Object, e As EventArgs) Handles PanDownButton.Click
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 100
        UpdateMyNewCurrentDocument()
    End Sub
    Private Sub PanRightButton_Click(sender As Object, e As EventArgs) Handles PanRightButton.Click
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 100
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateMyNewCurrentDocument()
    End Sub
    Private Sub PanLeftButton_Click(sender As Object, e As EventArgs) Handles PanLeftButton.Click
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX += -100
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateMyNewCurrentDocument()
    End Sub
    ''' <summary>
    ''' Changing the canvas origin needs every object's path rebuilt, so all are flagged before the
    ''' grid and objects are redrawn.
    ''' </summary>
    Public Sub UpdateMyNewCurrentDocument()
        For Each MyGraphicObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            MyGraphicObject.PathNeedsUpdate = True
        Next
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateGrid = True
        StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
    End Sub
    ''' <summary>
    ''' Handles Click; the mode is stored in settings, and UpdateDialog then reloads every field
    ''' from settings and sets the group enables.
    ''' </summary>
    Private Sub ArcRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ArcRadioButton.Click
        StartUp.AppSettings.CircularPattern.ArcOrCenter = CircularPatternSettings.ArcCenterSelection.Arc
        UpdateDialog()
    End Sub
    Private Sub CenterRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles CenterRadioButton.Click
        StartUp.AppSettings.CircularPattern.ArcOrCenter = CircularPatternSettings.ArcCenterSelection.Center
        UpdateDialog()
    End Sub
    ''' <summary>
    ''' Keeps AngleBetween = TotalAngle / Number, e.g. 360 over 4 gives 90. Text that cannot convert
    ''' to a number throws, and the handler swallows it, leaving the field as it was.
    ''' </summary>
    Private Sub TotalAngleTextBox_TextChanged(sender As Object, e As EventArgs) Handles TotalAngleTextBox.KeyUp
        Try
            AngleBetweenTextBox.Text = Me.TotalAngleTextBox.Text / Me.NumberTextBox.Text
        Catch ex As Exception
        End Try
    End Sub
    Private Sub AngleBetweenTextBox_TextChanged(sender As Object, e As EventArgs) Handles AngleBetweenTextBox.KeyUp
        Try
            ' Inverse of the above: AngleBetween 30 with Number 12 gives TotalAngle 360.
            TotalAngleTextBox.Text = AngleBetweenTextBox.Text * Me.NumberTextBox.Text
        Catch ex As Exception
        End Try
    End Sub
    Private Sub NumberTextBox_TextChanged(sender As Object, e As EventArgs) Handles NumberTextBox.KeyUp
        Try
            ' A new Number keeps TotalAngle and re-splits it, then recomputes TotalAngle from the
            ' new AngleBetween.
            AngleBetweenTextBox.Text = Me.TotalAngleTextBox.Text / Me.NumberTextBox.Text
            TotalAngleTextBox.Text = AngleBetweenTextBox.Text * Me.NumberTextBox.Text
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Every keystroke in the geometry fields reruns UpdateVariables, so the other group's boxes
    ''' track the edit live.
    ''' </summary>
    Private Sub RadiusTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles RadiusTextBox.KeyUp
        UpdateVariables()
    End Sub
    Private Sub StartAngleTextBox_KeyUp(sender As Object, e As KeyEventArgs) Handles StartAngleTextBox.KeyUp
        UpdateVariables()
    End Sub
    Private Sub XTextBox_TextChanged(sender As Object, e As EventArgs) Handles XTextBox.KeyUp
        UpdateVariables()
    End Sub
    Private Sub YTextBox_TextChanged(sender As Object, e As EventArgs) Handles YTextBox.KeyUp
        UpdateVariables()
    End Sub
    ''' <summary>
    ''' Saves the fields and closes so the user can pick the center on the canvas. The pick mode set
    ''' here makes Load skip recopying and makes FormClosed skip returning to selection.
    ''' </summary>
    Private Sub ChooseCenterButton_Click(sender As System.Object, e As EventArgs) Handles ChooseCenterButton.Click
        UpdateVariables()
        StartUp.MyTopForm.DeleteGraphObjects()
        StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "CircularPatternSelectCenter"
        StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.CircularPatternPickPoint
        Me.Close()
    End Sub
    ''' <summary>
    ''' After toggling, UpdateDialog refreshes the caption and also reloads all fields from
    ''' settings.
    ''' </summary>
    Private Sub SnapOnOffButton_Click(sender As System.Object, e As EventArgs) Handles SnapOnOffButton.Click
        StartUp.MyTopForm.ToggleSnap()
        UpdateDialog()
    End Sub
    Private Sub CircularPatternForm_Move(sender As System.Object, e As System.EventArgs) Handles Me.Move
        StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
    End Sub
End Class
End Namespace
