' Menu and toolbar handlers on the main form that switch the canvas into editing modes, run
' spacing and grouping on the selection, toggle display options, and open helper forms. Most mode
' handlers follow one sequence: clear the tool ticks with DeselectToolBoxes, tick their own menu
' item, reset the canvas's MultiStepIndex to 0 and MultiStepGroupGUID to Guid.Empty, store a mode
' string in CurrentMode, show the first-step instruction in the status bar, and redraw with
' DrawJustObjects(True). The spacing and grouping handlers instead act at once on every selected,
' non-construction graphic object and then call UpdateUndoBuffer. The display toggles leave the 3D
' view, flip a menu's Checked flag and call UpdateGraphicsNow.
Namespace QuadaFen
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enters the "SpacePointsEquallyBoth" mode. Both the submenu item and its parent
    ''' SpaceSelectedPointsMenu are ticked, so the parent also shows as active.
    ''' </summary>
    Private Sub SpaceSelectedPointsBothMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpaceSelectedPointsBothMenu.Click
        ' Any exception inside the Try is caught and ignored, so whatever settings were made
        ' before the failing line stay in place.
        Try
            DeselectToolBoxes()
            SpaceSelectedPointsBothMenu.Checked = True
            SpaceSelectedPointsMenu.Checked = True
            IsOverHighlightedActive = True
            ' Resetting the step counter and group id means the mode always starts at step 0, even
            ' if another multi-step mode was left partway through.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "SpacePointsEquallyBoth"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.SpacePointsEquallyBothStep1
            ' Of the mode handlers in this file, only this one empties MultiPointIndexes, so the
            ' point list for this mode starts empty on every entry.
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiPointIndexes.Clear()
            ' The True argument is passed on every mode entry in this file, after the mode and
            ' status text are set.
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Evenly spaces the points of every selected object in both directions at once. The Vertical
    ''' and Horizontal handlers below are identical except for the direction string passed to
    ''' EvenlySpacePoints.
    ''' </summary>
    Private Sub SpaceAllPointsBothMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpaceAllPointsBothMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            'Look through the MyGraphicObjects and find ones that are selected
            For Each CanvasGraphicObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                ' VB's And does not short-circuit, so both Selected and ConstructionLine are read
                ' for every object; construction lines are skipped even when selected.
                If CanvasGraphicObject.Selected = True And CanvasGraphicObject.ConstructionLine = False Then
                    'Check if there is an null in the object
                    If StartUp.MyNewCurrentDocument.MyCanvasControl.CheckIfAnObject(CanvasGraphicObject) = True Then
                        ' This returns from the whole handler, not just the loop iteration.
                        ' Objects already spaced earlier in the loop keep their changes, and the
                        ' UpdateUndoBuffer call and status reset below are not reached for this
                        ' click.
                        Exit Sub
                    End If
                    ' "All" is the direction keyword for both axes; the other handlers pass
                    ' "Vertical" and "Horizontal".
                    StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(CanvasGraphicObject.PathPoints, "All")
                    'Child Graphics
                    Dim ChildGraphic As GraphicOject
                    ' Children are spaced whatever their own Selected flag is, and only one level
                    ' deep: the loop does not walk the children of a child.
                    For Each ChildGraphic In CanvasGraphicObject.ChildGraphic
                        StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(ChildGraphic.PathPoints, "All")
                    Next
                End If
            Next
            ' The undo snapshot is taken once, after all objects are changed, so one undo step
            ' covers the whole operation.
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.BlankString
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the both-direction handler, passing "Vertical" for the parent object and each
    ''' direct child.
    ''' </summary>
    Private Sub SpaceAllPointsVerticalMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpaceAllPointsVerticalMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            'Look through the MyGraphicObjects and find ones that are selected
            For Each CanvasGraphicObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If CanvasGraphicObject.Selected = True And CanvasGraphicObject.ConstructionLine = False Then
                    'Check if there is an null in the object
                    If StartUp.MyNewCurrentDocument.MyCanvasControl.CheckIfAnObject(CanvasGraphicObject) = True Then
                        ' Leaves the whole handler early, so earlier objects stay changed and no
                        ' undo snapshot is taken for this click.
                        Exit Sub
                    End If
                    StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(CanvasGraphicObject.PathPoints, "Vertical")
                    'Child Graphics
                    Dim ChildGraphic As GraphicOject
                    For Each ChildGraphic In CanvasGraphicObject.ChildGraphic
                        StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(ChildGraphic.PathPoints, "Vertical")
                    Next
                End If
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.BlankString
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the both-direction handler, passing "Horizontal" for the parent object and each
    ''' direct child.
    ''' </summary>
    Private Sub SpaceAllPointsHorizontalMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpaceAllPointsHorizontalMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            'Look through the MyGraphicObjects and find ones that are selected
            For Each CanvasGraphicObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If CanvasGraphicObject.Selected = True And CanvasGraphicObject.ConstructionLine = False Then
                    'Check if there is an null in the object
                    If StartUp.MyNewCurrentDocument.MyCanvasControl.CheckIfAnObject(CanvasGraphicObject) = True Then
                        ' Leaves the whole handler early, as in the other two spacing handlers.
                        Exit Sub
                    End If
                    StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(CanvasGraphicObject.PathPoints, "Horizontal")
                    'Child Graphics
                    Dim ChildGraphic As GraphicOject
                    For Each ChildGraphic In CanvasGraphicObject.ChildGraphic
                        StartUp.MyNewCurrentDocument.MyCanvasControl.EvenlySpacePoints(ChildGraphic.PathPoints, "Horizontal")
                    Next
                End If
            Next
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.BlankString
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the selection, then SelectingItems returns the form to the selecting state. Unlike
    ''' most handlers here, it has no Try block.
    ''' </summary>
    Private Sub UnSelectAllButton_Click(sender As Object, e As EventArgs) Handles UnSelectAllMenuItem.Click
        DeselectToolBoxes()
        UnselectAll()
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Selects everything and then returns to the selecting state, mirroring the unselect-all
    ''' handler above.
    ''' </summary>
    Private Sub SelectAllButton_Click(sender As Object, e As EventArgs) Handles SelectAllMenuItem.Click
        DeselectToolBoxes()
        SelectAll()
        SelectingItems()
    End Sub

    Private Sub AlignPointXYMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlignPointXYMenu.Click
        ALignPointXYGraphic()
    End Sub

    ''' <summary>
    ''' Public so the canvas-side flow can re-enter XY point alignment without a menu click. It
    ''' follows the standard mode-entry sequence with the mode string "AlignPointInXY".
    ''' </summary>
    Public Sub ALignPointXYGraphic()
        Try
            DeselectToolBoxes()
            AlignPointXYMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignPointInXY"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointInXYStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Puts every selected, non-construction object into one new group by giving them a single
    ''' shared GUID.
    ''' </summary>
    Private Sub GroupButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            'Look through the MyGraphicObjects and find ones that are selected
            Dim GroupGUID As Guid = Guid.NewGuid()
            For Each CanvasGraphicObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If CanvasGraphicObject.Selected = True And CanvasGraphicObject.ConstructionLine = False Then
                    CanvasGraphicObject.GroupGUID = GroupGUID
                End If
            Next
            ' The second DeselectToolBoxes plus SelectMenu and the "Selecting" mode leave the form
            ' in plain selection mode once grouping is finished.
            DeselectToolBoxes()
            SelectMenu.Checked = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Selecting"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.BlankString
            ' The undo snapshot is taken after the group ids are written, so undo restores the
            ' previous grouping.
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Removes the group membership of each selected, non-construction object by setting its
    ''' GroupGUID to Guid.Empty. Other members of the same group keep the old GUID, so ungrouping
    ''' part of a group leaves the rest grouped together.
    ''' </summary>
    Private Sub UnGroupButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnGroupMenu.Click
        Try
            DeselectToolBoxes()
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            'Look through the MyGraphicObjects and find ones that are selected
            For Each CanvasGraphicObject In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If CanvasGraphicObject.Selected = True And CanvasGraphicObject.ConstructionLine = False Then
                    CanvasGraphicObject.GroupGUID = System.Guid.Empty
                End If
            Next
            DeselectToolBoxes()
            SelectMenu.Checked = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Selecting"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.BlankString
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enters the "Scale" mode. The About Center or About Origin item is ticked to match the
    ''' canvas's IsAboutCenter flag, so the menu shows which pivot the scale will use.
    ''' </summary>
    Public Sub ScaleGraphic()
        Try
            DeselectToolBoxes()
            ScaleThisAmountMenu.Checked = True
            If StartUp.MyNewCurrentDocument.MyCanvasControl.IsAboutCenter Then
                AboutCenterClickHereWhenDoneMenu.Checked = True
            Else
                AboutOriginClickHereWhenReadyMenu.Checked = True
            End If
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Scale"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Scale
            ' Val reads only the leading numeric part of the text, with no exception. For example,
            ' "1.5x" gives 1.5, and text with no leading number, such as "abc", gives 0, which is
            ' then stored as the default object scale.
            StartUp.AppSettings.Defaults.ObjectScale = Val(ScaleThisAmountTextBox.Text)
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SnapToHoopMenuItem_Click(sender As Object, e As EventArgs) Handles SnapToHoopMenu.Click
        ToggleSnap()
    End Sub

    ''' <summary>
    ''' Flips the snap-to-hoop check and then calls UpdateSnapMenu, so the icon always matches the
    ''' new state.
    ''' </summary>
    Public Sub ToggleSnap()
        If SnapToHoopMenu.Checked = True Then
            SnapToHoopMenu.Checked = False
        Else
            SnapToHoopMenu.Checked = True
        End If
        UpdateSnapMenu()
    End Sub
    ''' <summary>
    ''' Copies the on or off icon onto SnapOnOffMenu from the flag alone. Because it is public, code
    ''' that sets SnapToHoopMenu.Checked directly can call it to resync the icon.
    ''' </summary>
    Public Sub UpdateSnapMenu()
        If SnapToHoopMenu.Checked Then
            SnapOnOffMenu.Image = SnapOnIconMenu.Image
        Else
            SnapOnOffMenu.Image = SnapOffIconMenu.Image
        End If
    End Sub

    ''' <summary>
    ''' Leaves the 3D view before opening the hoop settings form modelessly, so the main form stays
    ''' usable while it is open.
    ''' </summary>
    Private Sub SetHoopMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetHoopMenu.Click
        Unset3DView()
        My.Forms.HoopSettings.Show()
    End Sub

    Private Sub AlignCurveToGridButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AlignCurveToGridMenu.Click
        AlignCurveToGridGraphic()
    End Sub

    ''' <summary>
    ''' Public entry point for the "AlignCurveToGrid" mode, using the standard reset, mode, status
    ''' and redraw sequence.
    ''' </summary>
    Public Sub AlignCurveToGridGraphic()
        Try
            DeselectToolBoxes()
            AlignCurveToGridMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AlignCurveToGrid"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurvesToGridStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Display toggle: leave the 3D view, flip the stitch-point check, then redraw at once so the
    ''' change shows. The flag itself is the menu's Checked state.
    ''' </summary>
    Private Sub StichPointsButton_Click_1(sender As Object, e As EventArgs) Handles StichPointsMenu.Click
        Unset3DView()
        Try
            If StichPointsMenu.Checked = True Then
                StichPointsMenu.Checked = False
            Else
                StichPointsMenu.Checked = True
            End If
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateGraphicsNow()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle pattern for construction-line display. Unset3DView runs before the Try, so it is
    ''' not covered by the catch.
    ''' </summary>
    Private Sub ConstructionLinesButton_Click(sender As Object, e As EventArgs) Handles ConstructionLinesMenu.Click
        Unset3DView()
        Try
            If ConstructionLinesMenu.Checked = True Then
                ConstructionLinesMenu.Checked = False
            Else
                ConstructionLinesMenu.Checked = True
            End If
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateGraphicsNow()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ZoomTextBox_TextChanged(sender As Object, e As EventArgs) Handles ZoomTextBox.TextChanged

    End Sub

    ''' <summary>
    ''' Pastes with a zero offset, so the copies land on top of the originals. The undo snapshot is
    ''' taken after the paste so it can be undone.
    ''' </summary>
    Private Sub PasteAtSameLocationMenuItem_Click(sender As Object, e As EventArgs) Handles PasteAtSameLocationMenuItem.Click
        SelectingItems()
        Paste(0, 0)
        StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub
    ''' <summary>
    ''' Only arms the "Pasting" mode and shows the prompt. The actual paste happens later, on the
    ''' canvas click. Unlike the other mode handlers, this one does not reset the multi-step fields
    ''' or redraw.
    ''' </summary>
    Private Sub PasteAtMouseClickMenuItem_Click(sender As Object, e As EventArgs) Handles PasteAtMouseClickMenuItem.Click
        Try
            DeselectToolBoxes()
            PasteAtMouseClickMenuItem.Checked = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Pasting"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.PasteAtClick
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Enters the "AddHole" mode through the standard multi-step sequence, with step 1 shown in the
    ''' status bar.
    ''' </summary>
    Private Sub AddHoleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddHoleToolStripMenu.Click
        Try
            DeselectToolBoxes()
            AddHoleToolStripMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AddHole"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AddHoleStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Enters the "RemoveHole" mode, mirroring the add-hole handler.
    ''' </summary>
    Private Sub RemoveHoleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveHoleToolStripMenu.Click
        Try
            DeselectToolBoxes()
            RemoveHoleToolStripMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "RemoveHole"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.RemoveHoleStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ticks both the parent SpaceCurvesEquallyMenu and the vertical item, then enters
    ''' "SpaceCurveEquallyVertical". The horizontal and both handlers below differ only in the item
    ''' ticked, the mode string and the resource text.
    ''' </summary>
    Private Sub SpaceCurveEquallyVertical_Click(sender As Object, e As EventArgs) Handles SpaceCurveEquallyVerticalMenu.Click
        Try
            DeselectToolBoxes()
            SpaceCurvesEquallyMenu.Checked = True
            SpaceCurveEquallyVerticalMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "SpaceCurveEquallyVertical"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.SpaceCurvesEquallyVerical
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Horizontal variant of curve spacing. It sets "SpaceCurveEquallyHorizontal" and ticks the
    ''' parent menu as well.
    ''' </summary>
    Private Sub SpaceCurveEquallyHorizontal_Click(sender As Object, e As EventArgs) Handles SpaceCurveEquallyHorizontalMenu.Click
        Try
            DeselectToolBoxes()
            SpaceCurvesEquallyMenu.Checked = True
            SpaceCurveEquallyHorizontalMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "SpaceCurveEquallyHorizontal"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.SpaceCurvesEquallyHorizontal
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Two-axis variant of curve spacing. It sets "SpaceCurveEquallyBoth" and ticks the parent menu
    ''' as well.
    ''' </summary>
    Private Sub SpaceCurveEquallyBoth_Click(sender As Object, e As EventArgs) Handles SpaceCurveEquallyBothMenu.Click
        Try
            DeselectToolBoxes()
            SpaceCurvesEquallyMenu.Checked = True
            SpaceCurveEquallyBothMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "SpaceCurveEquallyBoth"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.SpaceCurvesEquallyBoth
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the linear pattern form modelessly with Show, while the circular pattern form below is
    ''' opened modally with ShowDialog.
    ''' </summary>
    Private Sub CreateAPatternFromSelectedObject_Click(sender As Object, e As EventArgs) Handles CreateLinearPatternFromSelectedObject.Click
        My.Forms.PatternForm.Show()
    End Sub

    ''' <summary>
    ''' Enters the "AddUnderlay" mode through the standard multi-step sequence.
    ''' </summary>
    Private Sub AddUnderlayButton_Click(sender As Object, e As EventArgs) Handles AddUnderlayOrStartPathMenu.Click
        Try
            DeselectToolBoxes()
            AddUnderlayOrStartPathMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AddUnderlay"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AddUnderlayStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Enters the "AddEndPath" mode through the standard multi-step sequence.
    ''' </summary>
    Private Sub AddEndPathMenu_Click(sender As Object, e As EventArgs) Handles AddEndPathMenu.Click
        Try
            DeselectToolBoxes()
            AddEndPathMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AddEndPath"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AddEndPathStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Enters the "RemoveUnderlay" mode, mirroring the add-underlay handler.
    ''' </summary>
    Private Sub RemoveUnderlayButton_Click(sender As Object, e As EventArgs) Handles RemoveUnderlayMenu.Click
        Try
            DeselectToolBoxes()
            RemoveUnderlayMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "RemoveUnderlay"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.RemoveUnderlayStep1
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Enters the "RemoveEndPath" mode. Its status text uses the RemoveEndPath resource rather than
    ''' a Step1 resource.
    ''' </summary>
    Private Sub RemoveEndPathMenu_Click(sender As Object, e As EventArgs) Handles RemoveEndPathMenu.Click
        Try
            DeselectToolBoxes()
            RemoveEndPathMenu.Checked = True
            IsOverHighlightedActive = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            StartUp.MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = System.Guid.Empty
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "RemoveEndPath"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.RemoveEndPath
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' ShowDialog blocks this handler until the circular pattern form closes.
    ''' </summary>
    Private Sub CreateCircularPatternFromSelectedObject_Click(sender As Object, e As EventArgs) Handles CreateCircularPatternFromSelectedObjectMenu.Click
        My.Forms.CircularPatternForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Moves the canvas origin to the middle of the canvas control, then applies it through
    ''' UpdateZoom.
    ''' </summary>
    Private Sub PanToCenterButton_Click(sender As Object, e As EventArgs) Handles PanToCenterMenu.Click
        ' In VB, / is floating-point division, so a width of 801 gives 400.5 before it is assigned
        ' to CanvasStartX.
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartX = StartUp.MyNewCurrentDocument.MyCanvasControl.Width / 2
        StartUp.MyNewCurrentDocument.MyCanvasControl.CanvasStartY = StartUp.MyNewCurrentDocument.MyCanvasControl.Height / 2
        UpdateZoom()
    End Sub

    ''' <summary>
    ''' Same display-toggle pattern for stitch start and stop markers. Here the flip happens outside
    ''' the Try, and only the redraw is guarded.
    ''' </summary>
    Private Sub StichStartStopToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StitchStartStopMenu.Click
        Unset3DView()
        If StitchStartStopMenu.Checked = True Then
            StitchStartStopMenu.Checked = False
        Else
            StitchStartStopMenu.Checked = True
        End If
        Try
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateGraphicsNow()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the move-by-dimension form modelessly, so the canvas stays usable while the form is
    ''' open.
    ''' </summary>
    Private Sub MoveByDimensionButton_Click(sender As Object, e As EventArgs) Handles MoveByDimensionMenu.Click
        My.Forms.MoveByDimensionForm.Show()
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContentsToolStripMenuItem.Click
        ' Opens the help address with Process.Start. There is no Try here, so a launch failure
        ' propagates out of the handler.
        System.Diagnostics.Process.Start("https://help.example/videos")
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        My.Forms.AboutBox.ShowDialog()
    End Sub

    Private Sub HelpSupportQuadaFenDevelopmentToolStripMenuItem_Click(sender As Object, e As EventArgs)
        System.Diagnostics.Process.Start("https://www.paypal.com/cgi-bin/webscr?cmd=_donations&business=YOUR_PAYPAL_BUSINESS_ID&lc=US&item_name=Help%20support%20QuadaFen%20Development&currency_code=USD&bn=PP%2dDonationsBF%3abtn_donateCC_LG%2egif%3aNonHosted")
    End Sub

    ''' <summary>
    ''' Pastes stitches into a new path with a zero offset, after returning to the selecting state.
    ''' No undo snapshot is taken here, unlike the plain paste at the same location.
    ''' </summary>
    Private Sub PasteStichesToNewPathAtSameLocationButton_Click(sender As Object, e As EventArgs) Handles PasteStichesToNewPathAtSameLocationButton.Click
        SelectingItems()
        PasteStitches(0, 0)
    End Sub

    ''' <summary>
    ''' Arms the "PastingStiches" mode and shows its prompt. As with the plain paste-at-click
    ''' handler, the multi-step fields are not reset and no redraw happens.
    ''' </summary>
    Private Sub PasteStitchesToNewPathAtMouseClickMenu_Click(sender As Object, e As EventArgs) Handles PasteStitchesToNewPathAtMouseClickMenu.Click
        Try
            DeselectToolBoxes()
            PasteStitchesToNewPathAtMouseClickMenu.Checked = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentMode = "PastingStiches"
            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.PasteStitchesAtClick
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to UnSelectingItems, and any exception from it is ignored.
    ''' </summary>
    Private Sub UnselectButton_Click(sender As Object, e As EventArgs) Handles UnselectMenu.Click
        Try
            UnSelectingItems()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Toggles handle-ID display using the same leave-3D, flip-check, redraw pattern.
    ''' </summary>
    Private Sub HandleIDsMenu_Click(sender As Object, e As EventArgs) Handles HandleIDsMenu.Click
        Unset3DView()
        If HandleIDsMenu.Checked = True Then
            HandleIDsMenu.Checked = False
        Else
            HandleIDsMenu.Checked = True
        End If
        Try
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateGraphicsNow()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Toggles jump-stitch display using the same pattern. Only the redraw is inside the Try.
    ''' </summary>
    Private Sub JumpStichesMenu_Click(sender As Object, e As EventArgs) Handles JumpStichesMenu.Click
        Unset3DView()
        If JumpStichesMenu.Checked = True Then
            JumpStichesMenu.Checked = False
        Else
            JumpStichesMenu.Checked = True
        End If
        Try
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateGraphicsNow()
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
