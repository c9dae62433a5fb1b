' Lets the user edit per-letter placement of the lettering graphic that the canvas is currently
' editing: stitched flag, spacing, vertical offset, X and Y skew and rotation. UpdateDialog copies
' the graphic's per-letter arrays into a grid with one row per character. The bulk text boxes, the
' nudge buttons and direct cell edits change only the grid, and UpdateGraphics writes the grid
' back to the graphic, records an undo step and reloads the grid. Closing the form writes the grid
' back once more, flags the path and stitches for regeneration, and stores the dialog position and
' nudge increment for next time.
Namespace QuadaFen
Public Class LetteringSpacingForm
    ''' <summary>
    ''' Grid row that the nudge buttons act on. It is set by clicking a cell and starts at 0, the
    ''' first letter.
    ''' </summary>
    Public CurrentRow As Integer

    ''' <summary>
    ''' UpdateDialog fills the grid before the increment box is set. The saved position is applied
    ''' last so the dialog reopens where it was last closed.
    ''' </summary>
    Private Sub EditPatternPointsDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        UpdateCanvas()
        UpdateDialog()
        SpacingIncrementTextBox.Text = AppSettings.Defaults.TextSpaceIncrement
        Me.Left = MyTopForm.SortingDialogLeft
        Me.Top = MyTopForm.SortingDialogTop
    End Sub

    ''' <summary>
    ''' Reports the final mode through DialogResult: Yes for Auto, No for Manual. It then commits
    ''' the grid to the graphic with Val rather than ParseCell and without an undo entry. Any
    ''' exception thrown here is discarded, so closing still completes.
    ''' </summary>
    Private Sub LetteringSpacingForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If AutoRadioButton.Checked Then
                Me.DialogResult = Windows.Forms.DialogResult.Yes
            End If
            If ManualRadioButton.Checked Then
                Me.DialogResult = Windows.Forms.DialogResult.No
            End If
            MyTopForm.SortingDialogLeft = Me.Left
            MyTopForm.SortingDialogTop = Me.Top
            LettingSpacingDataGridView.ClearSelection()
            ' EditedFormattedValue is read so that text still being typed in a cell is included.
            For i = 0 To LettingSpacingDataGridView.RowCount - 1
                Dim ROW = i
                ' Column 0 shows "stitched", so it is negated to fill LetterIsNotStitched.
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).LetterIsNotStitched(ROW) = Not LettingSpacingDataGridView.Item(0, ROW).EditedFormattedValue
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacing(ROW) = Val(LettingSpacingDataGridView.Item(2, ROW).EditedFormattedValue)
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextYOffset(ROW) = Val(LettingSpacingDataGridView.Item(3, ROW).EditedFormattedValue)
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSkewX(ROW) = Val(LettingSpacingDataGridView.Item(4, ROW).EditedFormattedValue)
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSkewY(ROW) = Val(LettingSpacingDataGridView.Item(5, ROW).EditedFormattedValue)
                MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextRotation(ROW) = Val(LettingSpacingDataGridView.Item(6, ROW).EditedFormattedValue)
            Next
            ' These flags are raised only here, after the last write-back, so the graphic's path
            ' and stitches are rebuilt from the final values.
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).PathNeedsUpdate = True
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).StichesNeedUpdate = True
            MyTopForm.SelectingItems()
            ' Persists the step used by the nudge buttons; Val gives 0 for non-numeric text.
            AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables every per-letter editing control together. UpdateDialog calls it with
    ''' True in Manual mode and False in Auto mode, so the grid and nudges are usable only while
    ''' spacing is Manual.
    ''' </summary>
    Sub EnableDisableControls(ByVal Enable As Boolean)
        LettingSpacingDataGridView.Enabled = Enable
        UpdateButton.Enabled = Enable
        SpacingXTextBox.Enabled = Enable
        SpacingYTextBox.Enabled = Enable
        SkewXTextBox.Enabled = Enable
        SkewYTextBox.Enabled = Enable
        RotationTextBox.Enabled = Enable
        SpacingIncrementTextBox.Enabled = Enable
        NudgeLeftButton.Enabled = Enable
        NudgeRightButton.Enabled = Enable
        NudgeUpButton.Enabled = Enable
        NudgeDownButton.Enabled = Enable
        NudgeRotateCWButton.Enabled = Enable
        NudgeRotateCCWButton.Enabled = Enable
    End Sub

    ''' <summary>
    ''' Rebuilds the whole dialog from the graphic. Any text "Manual" selects Manual mode; every
    ''' other value, including "Auto", selects Auto. Callers use it after each change so the grid
    ''' always shows what the model now holds.
    ''' </summary>
    Sub UpdateDialog()
        MyTopForm.InstructionStatusBar.Text = My.Resources.EditingLetterSpacing
        ' Setting Checked here does not re-enter the radio handlers, because those are wired to
        ' Click, not CheckedChanged. Refreshing the dialog therefore never adds an undo step.
        If MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacingAuto = "Manual" Then
            ManualRadioButton.Checked = True
            EnableDisableControls(True)
        Else
            AutoRadioButton.Checked = True
            EnableDisableControls(False)
        End If
        ' Dropping to zero rows first discards old rows, so no values from an earlier, longer text
        ' survive. If the text is empty the grid has no rows and the loop does not run.
        LettingSpacingDataGridView.RowCount = 0
        LettingSpacingDataGridView.RowCount = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).LetteringText.Length
        For i = 0 To LettingSpacingDataGridView.RowCount - 1
            Dim ROW = i
            LettingSpacingDataGridView.Item(0, ROW).Value = Not MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).LetterIsNotStitched(ROW)
            ' Mid is 1-based, so row 0 shows character 1. For "ABC", row 2 shows "C".
            LettingSpacingDataGridView.Item(1, ROW).Value = Mid(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).LetteringText, ROW + 1, 1)
            LettingSpacingDataGridView.Item(2, ROW).Value = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacing(ROW)
            LettingSpacingDataGridView.Item(3, ROW).Value = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextYOffset(ROW)
            LettingSpacingDataGridView.Item(4, ROW).Value = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSkewX(ROW)
            LettingSpacingDataGridView.Item(5, ROW).Value = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSkewY(ROW)
            LettingSpacingDataGridView.Item(6, ROW).Value = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextRotation(ROW)
        Next
    End Sub

    ''' <summary>
    ''' Redraw goes through the main form's zoom refresh.
    ''' </summary>
    Sub UpdateCanvas()
        MyTopForm.UpdateZoom()
    End Sub

    Private Sub ZoomInButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomInButton.Click
        MyTopForm.ZoomIn()
    End Sub

    Private Sub ZoomOutButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZoomOutButton.Click
        MyTopForm.ZoomOut()
    End Sub

    ''' <summary>
    ''' Panning shifts the canvas origin by a fixed 100 units. Up subtracts from Y and Down adds;
    ''' Left subtracts from X and Right adds.
    ''' </summary>
    Private Sub PanUpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanUpButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += -100
        UpdateCanvas()
    End Sub

    Private Sub PanDownButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanDownButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 0
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 100
        UpdateCanvas()
    End Sub

    Private Sub PanRightButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanRightButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += 100
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateCanvas()
    End Sub

    Private Sub PanLeftButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanLeftButton.Click
        MyNewCurrentDocument.MyCanvasControl.CanvasStartX += -100
        MyNewCurrentDocument.MyCanvasControl.CanvasStartY += 0
        UpdateCanvas()
    End Sub

    ''' <summary>
    ''' Switching mode is recorded as its own undo step, and the dialog is then refreshed so the
    ''' controls are enabled or disabled to match.
    ''' </summary>
    Private Sub AutoRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoRadioButton.Click
        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacingAuto = "Auto"
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        UpdateDialog()
    End Sub

    Private Sub ManualRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManualRadioButton.Click
        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacingAuto = "Manual"
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        UpdateDialog()
    End Sub

    ''' <summary>
    ''' After the canvas reverts, the edited graphic is marked selected again and the grid is
    ''' reloaded so it shows the restored values.
    ''' </summary>
    Private Sub UndoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoButton.Click
        MyNewCurrentDocument.MyCanvasControl.UndoOperation()
        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic) = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic)
        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).Selected = True
        UpdateDialog()
        UpdateCanvas()
    End Sub

    Private Sub UpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateButton.Click
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Copies every row into the graphic's per-letter arrays. It then refreshes the property grid,
    ''' pushes one undo entry for the whole batch, and reloads the grid from the model. That reload
    ''' replaces the user's text with the parsed numbers: a spacing cell holding "abc" becomes 0 in
    ''' the model and then shows 0.
    ''' </summary>
    Private Sub UpdateGraphics()
        For i = 0 To LettingSpacingDataGridView.RowCount - 1
            Dim ROW = i
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).LetterIsNotStitched(ROW) = Not LettingSpacingDataGridView.Item(0, ROW).EditedFormattedValue
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSpacing(ROW) = ParseCell(LettingSpacingDataGridView.Item(2, ROW).EditedFormattedValue)
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextYOffset(ROW) = ParseCell(LettingSpacingDataGridView.Item(3, ROW).EditedFormattedValue)
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSkewX(ROW) = ParseCell(LettingSpacingDataGridView.Item(4, ROW).EditedFormattedValue)
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextSkewY(ROW) = ParseCell(LettingSpacingDataGridView.Item(5, ROW).EditedFormattedValue)
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).TextRotation(ROW) = ParseCell(LettingSpacingDataGridView.Item(6, ROW).EditedFormattedValue)
        Next
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        UpdateDialog()
    End Sub

    ''' <summary>
    ''' Tries Double.TryParse first, which uses the current culture. Where the decimal separator is
    ''' a comma, "1,5" gives 1.5, while Val would stop at the comma and give 1. If TryParse fails,
    ''' Val returns the leading numeric part, so "3.5mm" gives 3.5 and text with no leading number
    ''' gives 0.
    ''' </summary>
    Private Function ParseCell(ByVal Value As Object) As Double
        Dim Result As Double
        If Double.TryParse(Convert.ToString(Value), Result) Then Return Result
        Return Val(Value)
    End Function


    ''' <summary>
    ''' Each nudge first re-reads the increment box so the latest step is used and saved. It then
    ''' shifts one column of CurrentRow and commits everything through UpdateGraphics. Right adds
    ''' the step to spacing (column 2); for example, a cell of "2" with a step of 0.5 becomes 2.5.
    ''' </summary>
    Private Sub NudgeRightButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeRightButton.Click
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        ' Rows can be fewer than CurrentRow after the text is shortened and the grid rebuilt; this
        ' nudge then does nothing.
        If CurrentRow >= LettingSpacingDataGridView.RowCount Then Exit Sub
        LettingSpacingDataGridView.Item(2, CurrentRow).Value = LettingSpacingDataGridView.Item(2, CurrentRow).EditedFormattedValue + AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Left subtracts the same step from the spacing column.
    ''' </summary>
    Private Sub NudgeLeftButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeLeftButton.Click
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(2, CurrentRow).Value = LettingSpacingDataGridView.Item(2, CurrentRow).EditedFormattedValue - AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    Private Sub RedoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedoButton.Click
        MyNewCurrentDocument.MyCanvasControl.RedoOperation()
        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic) = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic)
        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(MyNewCurrentDocument.MyCanvasControl.CurrentEditingGraphic).Selected = True
        UpdateDialog()
        UpdateCanvas()
    End Sub

    ''' <summary>
    ''' Clicks on the column header report RowIndex -1 and leave CurrentRow unchanged.
    ''' </summary>
    Private Sub LettingSpacingDataGridView_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LettingSpacingDataGridView.CellClick
        If e.RowIndex >= 0 Then
            CurrentRow = e.RowIndex
        End If
    End Sub

    ''' <summary>
    ''' Up adds the step to the Y-offset column (3), and Down subtracts it.
    ''' </summary>
    Private Sub NudgeUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeUpButton.Click
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(3, CurrentRow).Value = LettingSpacingDataGridView.Item(3, CurrentRow).EditedFormattedValue + AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    Private Sub NudgeDownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeDownButton.Click
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(3, CurrentRow).Value = LettingSpacingDataGridView.Item(3, CurrentRow).EditedFormattedValue - AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Rotation reuses the spacing step. Counter-clockwise subtracts it from column 6 and clockwise
    ''' adds it.
    ''' </summary>
    Private Sub NudgeRotateCCWButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeRotateCCWButton.Click
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(6, CurrentRow).Value = LettingSpacingDataGridView.Item(6, CurrentRow).EditedFormattedValue - AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    Private Sub NudgeRotateCWButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NudgeRotateCWButton.Click
        AppSettings.Defaults.TextSpaceIncrement = Val(SpacingIncrementTextBox.Text)
        LettingSpacingDataGridView.Item(6, CurrentRow).Value = LettingSpacingDataGridView.Item(6, CurrentRow).EditedFormattedValue + AppSettings.Defaults.TextSpaceIncrement
        UpdateGraphics()
    End Sub

    ''' <summary>
    ''' Each keystroke copies the raw text into column 2 of every row, but the graphic is not
    ''' changed. The values reach the model only on Enter, on the Update button, or when the form
    ''' closes.
    ''' </summary>
    Private Sub SpacingXTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpacingXTextBox.TextChanged
        For i = 0 To LettingSpacingDataGridView.RowCount - 1
            Dim ROW = i
            LettingSpacingDataGridView.Item(2, ROW).Value = SpacingXTextBox.Text
        Next
    End Sub

    ''' <summary>
    ''' Enter commits all grid values, not just this column.
    ''' </summary>
    Private Sub SpacingXTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles SpacingXTextBox.KeyDown
        If Keys.Enter = e.KeyCode Then
            UpdateGraphics()
        End If
    End Sub

    ''' <summary>
    ''' Bulk-sets the Y offset (column 3) of every letter from the box text, in the same way as the
    ''' spacing box.
    ''' </summary>
    Private Sub SpacingYTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpacingYTextBox.TextChanged
        For i = 0 To LettingSpacingDataGridView.RowCount - 1
            Dim ROW = i
            LettingSpacingDataGridView.Item(3, ROW).Value = SpacingYTextBox.Text
        Next
    End Sub

    Private Sub SSpacingYTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles SpacingYTextBox.KeyDown
        If Keys.Enter = e.KeyCode Then
            UpdateGraphics()
        End If
    End Sub

    ''' <summary>
    ''' Bulk-sets the X skew (column 4) of every letter.
    ''' </summary>
    Private Sub SkewXTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkewXTextBox.TextChanged
        For i = 0 To LettingSpacingDataGridView.RowCount - 1
            Dim ROW = i
            LettingSpacingDataGridView.Item(4, ROW).Value = SkewXTextBox.Text
        Next
    End Sub

    Private Sub SkewXTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles SkewXTextBox.KeyDown
        If Keys.Enter = e.KeyCode Then
            UpdateGraphics()
        End If
    End Sub


    ''' <summary>
    ''' Bulk-sets the Y skew (column 5) of every letter.
    ''' </summary>
    Private Sub SkewYTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkewYTextBox.TextChanged
        For i = 0 To LettingSpacingDataGridView.RowCount - 1
            Dim ROW = i
            LettingSpacingDataGridView.Item(5, ROW).Value = SkewYTextBox.Text
        Next
    End Sub

    Private Sub SkewYTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles SkewYTextBox.KeyDown
        If Keys.Enter = e.KeyCode Then
            UpdateGraphics()
        End If
    End Sub

    ''' <summary>
    ''' Bulk-sets the rotation (column 6) of every letter.
    ''' </summary>
    Private Sub RotationTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RotationTextBox.TextChanged
        For i = 0 To LettingSpacingDataGridView.RowCount - 1
            Dim ROW = i
            LettingSpacingDataGridView.Item(6, ROW).Value = RotationTextBox.Text
        Next
    End Sub

    Private Sub RotationTextBox_KeyDown(sender As Object, e As KeyEventArgs) Handles RotationTextBox.KeyDown
        If Keys.Enter = e.KeyCode Then
            UpdateGraphics()
        End If
    End Sub
    ''' <summary>
    ''' Moving or resizing the dialog redraws the canvas objects. Any exception from that redraw is
    ''' discarded.
    ''' </summary>
    Private Sub Me_Move(sender As Object, e As EventArgs) Handles Me.Move
        Try
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
