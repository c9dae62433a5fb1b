Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace QuadaFen
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    '   The palette is laid out from its panel's width, known only once the window has its final size.
    Private Sub TopForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The Shown event is raised only the first time the form is displayed, so the palette is
        ' laid out once here, after the window has reached its final size.
        RedrawColorPalette()
    End Sub

#Region "File"
    Private Sub OpenPatternMenu_Click(sender As Object, e As EventArgs) Handles OpenEdgePatternMenu.Click, OpenFillGradientMenu.Click, OpenFillPatternMenu.Click, OpenStitchPatternMenu.Click
        ' The sender's position in the array picks the pattern kind. Edge pattern gives 1, fill
        ' gradient 2, fill pattern 3 and stitch pattern 4, because IndexOf counts from 0 and one
        ' is added.
        OpenOptions(Array.IndexOf(New Object() {OpenEdgePatternMenu, OpenFillGradientMenu, OpenFillPatternMenu, OpenStitchPatternMenu}, sender) + 1)
    End Sub

    Private Sub SaveAsPatternMenu_Click(sender As Object, e As EventArgs) Handles SaveAsEdgePatternMenu.Click, SaveAsFillGradientMenu.Click, SaveAsFillPatternMenu.Click, SaveAsStitchPatternMenu.Click
        ' This array lists the kinds in the same order as OpenPatternMenu_Click, so each kind has
        ' the same number for saving as for opening. Reordering either array changes which kind is
        ' chosen.
        SaveAsOptions(Array.IndexOf(New Object() {SaveAsEdgePatternMenu, SaveAsFillGradientMenu, SaveAsFillPatternMenu, SaveAsStitchPatternMenu}, sender) + 1)
    End Sub

    Private Sub InstallStitchPatternsLetteringFillPatternsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InstallStitchPatternsLetteringFillPatternsToolStripMenuItem.Click
        Dim FolderDialog As New FolderBrowserDialog
        FolderDialog.Description = "Folder holding the lettering and pattern files to install"
        If FolderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                ' A cancelled folder dialog copies nothing. Any failure during the copy is shown
                ' to the user as the exception's message instead of reaching the caller.
                CopyFillLetteringStitchPatternsToCommonApplicationDataFolderLocation(FolderDialog.SelectedPath)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    '   Plain DST: no EDR colour file.
    Private Sub DSTMenu_Click(sender As Object, e As EventArgs) Handles DSTMenu.Click
        Try
            ' The export check runs first, so an export that is refused never opens the save
            ' dialog.
            If Not ExportAllowed("DST") Then Exit Sub
            Dim FileName As String = AskFileName(New SaveFileDialog, "Tajima files (*.DST)|*.DST")
            ' An empty name means the dialog gave no file, and nothing is written. The graphics
            ' are passed already ordered by colour, as in the EXP export below.
            If FileName <> "" Then ExportDSTFile(MyNewCurrentDocument.MyCanvasControl.OrderGraphicByColor, FileName, False)
        Catch ex As Exception
            ' This catch also covers failures in ExportAllowed and in the dialog. The prefix tells
            ' the user which format failed.
            MsgBox("The DST file could not be written. " + ex.Message)
        End Try
    End Sub

    '   EXP+ (Bernina): the EXP file plus its .inf colour file.
    Private Sub ExportFileUSBEXPMenu_Click(sender As Object, e As EventArgs) Handles ExportFileUSBEXPMenu.Click
        Try
            If Not ExportAllowed("EXP+") Then Exit Sub
            Dim FileName As String = AskFileName(New SaveFileDialog, "Bernina (*.exp)|*.exp")
            ' The same colour ordering is used as for DST. Only the exporter and its last flag
            ' differ between the two handlers.
            If FileName <> "" Then ExportEXPFile(MyNewCurrentDocument.MyCanvasControl.OrderGraphicByColor, FileName, True)
        Catch ex As Exception
            MsgBox("The EXP file could not be written. " + ex.Message)
        End Try
    End Sub
#End Region

#Region "Edit"
    '   Copies the selection and pastes it in place; the pasted copies stay selected. A stitch type is given to them when one is named.
    Private Sub DuplicateSelection(Optional ByVal NewStitchType As String = "")
        ' Any exception is dropped without a message, so a failure in copy or paste leaves the
        ' canvas as far as it had got.
        Try
            CopyGraphics()
            Paste(0, 0)
            ' Only one branch records undo here because SetSelectedStitchType already calls
            ' UpdateUndoBuffer after changing the types. Either way, one duplicate produces one
            ' undo step.
            If NewStitchType <> "" Then SetSelectedStitchType(NewStitchType) Else MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DuplicateMenu_Click(sender As Object, e As EventArgs) Handles DuplicateToolStripMenuItem.Click, DuplicateTabletMenu.Click
        DuplicateSelection()
    End Sub

    Private Sub DuplicateAndMakeSatinMenu_Click(sender As Object, e As EventArgs) Handles DuplicateAndMakeSatinMenu.Click
        ' The type names passed here are the same strings SetSelectedStitchType hands to
        ' UpdateStitchType, as in FillMenu_Click and SingleStitchesToolStripMenuItem_Click.
        DuplicateSelection("Satin")
    End Sub

    Private Sub DuplicateAndMakeSingleMenu_Click(sender As Object, e As EventArgs) Handles DuplicateAndMakeSingleMenu.Click
        DuplicateSelection("Single")
    End Sub

    '   Saves the copied stitches (Copy Stitches) as a stitch pattern file.
    Private Sub PasteStitchesToStitchPatternFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteStitchesToStitchPatternFileToolStripMenuItem.Click
        Dim SaveDialog As New SaveFileDialog
        SaveDialog.Title = "Save stitch pattern files"
        SaveDialog.Filter = "Stitch Pattern files (*.stipat)|*.stipat"
        ' The dialog opens in the StitchPatterns folder under CommonApplicationDataFolderLocation.
        ' A cancel writes no file.
        SaveDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\StitchPatterns"
        If SaveDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' FileMode.Create replaces an existing file of the same name. The Using block closes
            ' the stream even if serialising throws, and that exception then reaches the caller
            ' because there is no Try here.
            Using FileStreamer As New FileStream(SaveDialog.FileName, FileMode.Create, FileAccess.Write)
                Dim MyBinaryFormatter As New BinaryFormatter
                ' MyCurrentStichObject is the list that CopyStichesMenu_Click fills with the
                ' selected objects' stitch points. Whatever it holds when this runs is what the
                ' file receives.
                MyBinaryFormatter.Serialize(FileStreamer, MyCurrentStichObject)
            End Using
        End If
    End Sub
#End Region

#Region "Tools"
    Private Sub SelectMenu_Click(sender As Object, e As EventArgs) Handles SelectMenu.Click
        SelectingItems()
    End Sub

    Private Sub LineColumnMenu_Click(sender As Object, e As EventArgs) Handles LineColumnMenu.Click
        LineColumnButtonMode()
    End Sub

    Private Sub CurveColumnMenu_Click(sender As Object, e As EventArgs) Handles CurveColumnMenu.Click
        CurveColumnButtonMode()
    End Sub

    Private Sub MoveGraphicMenu_Click(sender As Object, e As EventArgs) Handles MoveGraphicMenu.Click
        MoveGraphic()
    End Sub

    '   Opens or closes the outline of every selected object.
    Private Sub CloseUncloseMenu_Click(sender As Object, e As EventArgs) Handles CloseUncloseMenu.Click
        Try
            For Each Graphic As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If Graphic.Selected Then
                    ' Toggling flips each selected object separately, so a mixed selection swaps
                    ' states: open outlines close and closed ones open.
                    Graphic.Closed = Not Graphic.Closed
                    ' Both flags are set so that the outline and its stitches are rebuilt from the
                    ' new open or closed state on the next redraw.
                    Graphic.PathNeedsUpdate = True
                    Graphic.StichesNeedUpdate = True
                End If
            Next
            ' One undo step covers all the toggled objects. It is recorded even when nothing was
            ' selected.
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub StitchSimulatorButton_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Unset3DView()
        ' Show is modeless, so the main form stays usable while the simulator is open.
        StitchSimulatorForm.Show()
    End Sub

    Private Sub ThreeDButton_Click(sender As Object, e As EventArgs) Handles ThreeDButton.Click
        ' Checked is read to choose the action. A checked button means the view is on, so it is
        ' switched off. Otherwise the 3D view is built and drawn.
        If ThreeDButton.Checked Then Unset3DView() Else SetAndDraw3DView()
    End Sub
#End Region

#Region "Points, curves and objects"
    Private Sub ModifyPointsMenu_Click(sender As Object, e As EventArgs) Handles ModifyPointsMenu.Click, EditPointsQuickMenu.Click
        ModifyPoints()
    End Sub

    Private Sub AlignPointXMenu_Click(sender As Object, e As EventArgs) Handles AlignPointXMenu.Click
        ' AlignPointY in TopForm.PointsCurves.vb sets up the Y case step by step. It deselects,
        ' checks the item, resets the multi-step index and group, sets the mode and status text,
        ' and redraws.
        EnterMode("AlignPointInX", My.Resources.AlignPointInXStep1, AlignPointXMenu)
    End Sub

    Private Sub AlignPointYMenu_Click(sender As Object, e As EventArgs) Handles AlignPointYMenu.Click
        AlignPointY()
    End Sub

    Private Sub AlignPointToGridMenu_Click(sender As Object, e As EventArgs) Handles AlignPointToGridMenu.Click
        EnterMode("AlignPointToGrid", My.Resources.AlignPointToGridStep1, AlignPointToGridMenu)
    End Sub

    '   Each click gathers a point; dragging then moves the gathered points.
    Private Sub MoveSelectedPixelsMenu_Click(sender As Object, e As EventArgs) Handles MoveSelectedPixelsMenu.Click
        Try
            ' Points gathered in an earlier move are discarded so the new gathering starts empty.
            ' The Try lets EnterMode below still run if the canvas cannot be reached.
            MyNewCurrentDocument.MyCanvasControl.MultiPointIndexes.Clear()
        Catch ex As Exception
        End Try
        EnterMode("MoveSelectedPoints", "Click the points to move, then drag one of them.", MoveSelectedPixelsMenu)
    End Sub

    Private Sub MirrorCurveInXMenu_Click(sender As Object, e As EventArgs) Handles MirrorCurveInXMenu.Click
        EnterMode("MirrorCurveInX", My.Resources.MirrorCurveInXStep1, MirrorCurveInXMenu)
    End Sub

    Private Sub MirrorCurveInYMenu_Click(sender As Object, e As EventArgs) Handles MirrorCurveInYMenu.Click
        EnterMode("MirrorCurveInY", My.Resources.MirrorCurveInYStep1, MirrorCurveInYMenu)
    End Sub

    Private Sub MirrorCurveAboutTwoPointsMenu_Click(sender As Object, e As EventArgs) Handles MirrorCurveAboutTwoPointsMenu.Click
        EnterMode("MirrorCurveAboutTwoPoints", My.Resources.MirrorCurveAboutTwoPointsStep1, MirrorCurveAboutTwoPointsMenu)
    End Sub

    Private Sub FreeRotateMenu_Click(sender As Object, e As EventArgs) Handles FreeRotateMenu.Click, RotateUsingTwoPointsTabletButton.Click
        FreeRotate()
    End Sub

    Private Sub ScaleAboutMenu_Click(sender As Object, e As EventArgs) Handles AboutCenterClickHereWhenDoneMenu.Click, AboutOriginClickHereWhenReadyMenu.Click
        Try
            ' The flag comes from which item was clicked: About Center sets True and About Origin
            ' sets False. ScaleGraphic runs even if the flag could not be set.
            MyNewCurrentDocument.MyCanvasControl.IsAboutCenter = sender Is AboutCenterClickHereWhenDoneMenu
        Catch ex As Exception
        End Try
        ScaleGraphic()
    End Sub

    Private Sub ScaleUsingTwoPointsMenu_Click(sender As Object, e As EventArgs) Handles ScaleUsingTwoPointsMenu.Click, ScaleUsingTwoPointsTabletButton.Click
        ScaleUsingTwoPoints()
    End Sub

    Private Sub SwapInsideOutsideSatinMenu_Click(sender As Object, e As EventArgs) Handles SwapInsideOutsideSatinLineMenu.Click, SwapInsideAndOutsideSatinMenu.Click
        ' Both swap items are handed to EnterMode, matching the way JoinCurves checks both its
        ' menu item and its tablet button.
        EnterMode("ReverseInsideOutside", "Click the satin whose inside and outside are swapped.", SwapInsideOutsideSatinLineMenu, SwapInsideAndOutsideSatinMenu)
    End Sub

    Private Sub AddLineBeforeMenu_Click(sender As Object, e As EventArgs) Handles AddLineBeforeMenu.Click
        AddLineBefore()
    End Sub

    Private Sub AddLineAfterMenu_Click(sender As Object, e As EventArgs) Handles AddLineAfterMenu.Click
        ' AddLineAfter shows the InsertLineBeforeStep1 instruction, while AddCurveAfter below uses
        ' a literal prompt.
        EnterMode("AddLineAfter", My.Resources.InsertLineBeforeStep1, AddLineAfterMenu)
    End Sub

    Private Sub AddCurveBeforeMenu_Click(sender As Object, e As EventArgs) Handles AddCurveBeforeMenu.Click
        AddCurveBefore()
    End Sub

    Private Sub AddCurveAfterMenu_Click(sender As Object, e As EventArgs) Handles AddCurveAfterMenu.Click
        EnterMode("AddCurveAfter", "Click on the point to add the curve after", AddCurveAfterMenu)
    End Sub

    Private Sub DeleteLineOrCurveBeforeMenu_Click(sender As Object, e As EventArgs) Handles DeleteLineOrCurveBeforeMenu.Click
        DeleteLine()
    End Sub

    Private Sub AddGraphicMenu_Click(sender As Object, e As EventArgs) Handles AddGraphicMenu.Click
        EnterMode("AddGraphic", My.Resources.AddGraphicStep1, AddGraphicMenu)
    End Sub

    Private Sub AddEmbossToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddEmbossToolStripMenuItem.Click
        EnterMode("AddEmboss", My.Resources.AddHoleStep1, AddEmbossToolStripMenuItem)
    End Sub

    '   RemoveHole takes any child (hole, added graphic, emboss) back out of its object.
    Private Sub RemoveGraphicMenu_Click(sender As Object, e As EventArgs) Handles RemoveGraphicMenu.Click, RemoveEmbossToolStripMenuItem.Click
        ' The clicked item itself is passed, so whichever of the two entries was used is the one
        ' EnterMode receives.
        EnterMode("RemoveHole", My.Resources.RemoveHoleStep1, sender)
    End Sub

    Private Sub JoinCurvesTabletButton_Click(sender As Object, e As EventArgs) Handles JoinCurvesTabletButton.Click
        JoinCurves()
    End Sub

    Private Sub SplitCurvesTabletButton_Click(sender As Object, e As EventArgs) Handles SplitCurvesTabletButton.Click
        SplitCurves()
    End Sub

    Private Sub ReverserPointOrderTabletMenu_Click(sender As Object, e As EventArgs) Handles ReverserPointOrderTabletMenu.Click
        ReversePointOrder()
    End Sub
#End Region

#Region "Show, hide and snap"
    '   The quick-bar twins flip their menu item; the two quick-bar icons follow the items.
    Private Sub ShowHideMenuItem_Click(sender As Object, e As EventArgs) Handles PathPointsMenu.Click, StichLinesMenu.Click, ShowOrHideStitchesMenu.Click, CurveHandlesMenu.Click, GraphicIDsMenu.Click, RulerMenu.Click, StitchDistanceGuideMarkerMenu.Click, SnapToMarkerQuickMenu.Click, SnapToStitchMarkerMenu.Click
        Unset3DView()
        ' Item is the entry that holds the state. Show or Hide Stitches stands for StichLinesMenu,
        ' and the Snap quick item stands for StitchDistanceGuideMarkerMenu. For example, clicking
        ' SnapToMarkerQuickMenu flips StitchDistanceGuideMarkerMenu.
        Dim Item As Object = If(sender Is ShowOrHideStitchesMenu, StichLinesMenu, If(sender Is SnapToMarkerQuickMenu, StitchDistanceGuideMarkerMenu, sender))
        ' Item is typed Object, so Checked is resolved late-bound at run time. Every item listed
        ' in Handles needs a Checked property.
        Item.Checked = Not Item.Checked
        ' Both icon updates run after the flip, for every item, so they read the new state.
        UpdateShowHideStitchesMenu()
        UpdateStitchMarkerQuickMenu()
        Try
            ' The redraw is guarded, so the menu state still changes when the canvas cannot be
            ' reached.
            MyNewCurrentDocument.MyCanvasControl.UpdateGraphicsNow()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub QuickEditBoxMenu_Click(sender As Object, e As EventArgs) Handles QuickEditBoxMenu.Click
        TurnQuickEditOnAndOff()
    End Sub

    Private Sub SnapOnOffMenu_Click(sender As Object, e As EventArgs) Handles SnapOnOffMenu.Click
        ToggleSnap()
    End Sub
#End Region

#Region "Stitch types"
    '   Gives every selected object the stitch type, as RunningStitchMenu_Click does.
    Private Sub SetSelectedStitchType(ByVal NewType As String)
        For Each Graphic As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            If Graphic.Selected Then
                ' UpdateStitchType is called once per selected object. Both flags are then set so
                ' the next redraw rebuilds the path and stitches for the new type.
                MyNewCurrentDocument.UpdateStitchType(Graphic, NewType)
                Graphic.PathNeedsUpdate = True
                Graphic.StichesNeedUpdate = True
            End If
        Next
        ' One undo step covers the whole change, even with nothing selected. There is no Try here,
        ' so an exception reaches the caller, where DuplicateSelection drops it.
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    Private Sub FillMenu_Click(sender As Object, e As EventArgs) Handles FillUnderlayToolStripMenuItem.Click, FillTopStichesToolStripMenuItem.Click
        ' The underlay item and the top-stitch item both set the same Fill type.
        SetSelectedStitchType("Fill")
    End Sub

    Private Sub SingleStitchesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SingleStitchesToolStripMenuItem.Click
        SetSelectedStitchType("Single")
    End Sub

    Private Sub TripleStitchesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TripleStitchesToolStripMenuItem.Click
        SetSelectedStitchType("Triple")
    End Sub
#End Region

#Region "Tablet bar"
    '   Nudges the selection by the Move By Dimension nudge sizes; Y grows downwards.
    Private Sub NudgeButton_Click(sender As Object, e As EventArgs) Handles PanLeftButton.Click, PanRightButton.Click, PanUpButton.Click, PanDownButton.Click
        Try
            ' The nudge sizes are read from the settings on each click, so a changed size takes
            ' effect on the next press.
            Dim X As Single = AppSettings.MoveByDimension.NudgeX, Y As Single = AppSettings.MoveByDimension.NudgeY
            ' Each button moves along one axis only. For example, with NudgeX 5 and NudgeY 3, Left
            ' gives (-5, 0) and Down gives (0, 3).
            MyNewCurrentDocument.MyCanvasControl.NudgeObjects(If(sender Is PanLeftButton, -X, If(sender Is PanRightButton, X, 0)), If(sender Is PanUpButton, -Y, If(sender Is PanDownButton, Y, 0)))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DeleteLastPointButton_Click(sender As Object, e As EventArgs) Handles DeleteLastPointButton.Click
        Try
            With MyNewCurrentDocument.MyCanvasControl
                ' The column tool has its own delete routine. Every other mode uses the
                ' line-or-curve delete.
                If .CurrentMode = "CreatingColumn" Then .DeleteLastPointLineOrCurveColumn() Else .DeleteLastPointLineOrCurve()
                ' Objects are redrawn at once so the removed point disappears.
                .DrawJustObjects(True)
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        DoneDrawingAddGraphicToList()
    End Sub

    Private Sub OKContinueButton_Click(sender As Object, e As EventArgs) Handles OKContinueButton.Click
        DoneAddgraphicToListAndStartANewGraphic()
    End Sub

    '   The next canvas click selects the object under it and enters the matching mode (SelectItemThen...).
    Private Sub SelectThenMenu_Click(sender As Object, e As EventArgs) Handles SelectThenEditMenu.Click, SelectThenMoveMenu.Click, SelectThenScaleMenu.Click, SelectThenRotateMenu.Click
        ' The mode name is the clicked item's name with "Menu" removed, so SelectThenMoveMenu
        ' becomes SelectThenMove. Renaming a menu item therefore renames its mode. Name is read
        ' late-bound from sender.
        EnterMode(sender.Name.Replace("Menu", ""), "Click the object to work on.", sender)
    End Sub

    '   RightMouseUp takes the position relative to this form's outer corner.
    Private Sub TableRightMouseButton_Click(sender As Object, e As EventArgs) Handles TableRightMouseButton.Click
        Try
            ' MousePosition is in screen coordinates. Subtracting the form's Left and Top gives,
            ' for example, (300, 250) for a form at (100, 50) and a cursor at (400, 300).
            MyNewCurrentDocument.MyCanvasControl.RightMouseUp(MousePosition.X - Left, MousePosition.Y - Top)
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Engineering"
    Private Sub AddFontToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddFontToolStripMenuItem.Click
        Dim Letter As String = InputBox("Letter the selected objects make", "Add Font")
        ' Only the first character of the answer is used, so "Ab" adds A. A cancelled or empty box
        ' returns an empty string and adds nothing.
        If Letter <> "" Then AddFontLetterNow(Letter.Substring(0, 1), True, True)
    End Sub

    Private Sub ForceUpdateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ForceUpdateToolStripMenuItem.Click
        ForceUpdate()
    End Sub

    Private Sub SetEndOffsetToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SetEndOffsetToolStripMenuItem1.Click
        Try
            For Each Graphic As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                ' SetMaxEndOffset is applied to each selected object in turn, and then one undo
                ' step covers them all.
                If Graphic.Selected Then MyNewCurrentDocument.MyCanvasControl.SetMaxEndOffset(Graphic)
            Next
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetAddStichesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetAddStichesToolStripMenuItem.Click
        ' Val reads only the leading number, so "30" gives 30 and "3.5mm" gives 3.5. A cancelled
        ' box gives 0, which the next line rejects along with negative lengths.
        Dim Length As Single = Val(InputBox("Stitch length (tenths of a millimetre)", "Set Stitch Length and Add Stitches", "30"))
        If Length <= 0 Then Exit Sub
        Try
            For Each Graphic As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                ' Selected objects that have no stitch points yet are skipped, and their
                ' StichLength is left unchanged.
                If Graphic.Selected And Graphic.StichLinePoints.Count > 0 Then
                    Graphic.StichLength = Length
                    ' The length is stored on the object before AddStichesToLongLines is called
                    ' for that same object.
                    MyNewCurrentDocument.MyCanvasControl.AddStichesToLongLines(Graphic, Length)
                End If
            Next
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UnhideEveryoneToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles UnhideEveryoneToolStripMenuItem1.Click
        Try
            For Each Graphic As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                ' Every object is unhidden, selected or not. No undo step is recorded for this.
                Graphic.Hide = False
            Next
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    '   Turns each fill (of every object, or of the selected ones) until all its sections have start paths.
    Private Sub CheckMissingStartPaths_Click(sender As Object, e As EventArgs) Handles CheckMissingStartPathsAllToolStripMenuItem.Click, CheckLettersMenuButton.Click
        Try
            With MyNewCurrentDocument.MyCanvasControl
                ' ToList takes a snapshot, so the loop is not disturbed if FindSolutionToPaths
                ' changes MyGraphicObjects.
                For Each Graphic As GraphicOject In .MyGraphicObjects.ToList
                    ' The All item checks every object, while the letters button checks only the
                    ' selected ones.
                    If Graphic.Selected Or sender Is CheckMissingStartPathsAllToolStripMenuItem Then
                        ' Each object is checked together with its children, parent first, so a
                        ' fill inside a hole or added graphic is also turned.
                        For Each Part As GraphicOject In {Graphic}.Concat(Graphic.ChildGraphic)
                            If Part.TypeOfStichLine = "Fill" Then .FindSolutionToPaths(Part)
                        Next
                    End If
                Next
                ' The canvas is redrawn once, after every fill has been handled.
                .DrawJustObjects(True)
            End With
        Catch ex As Exception
        End Try
    End Sub
#End Region

End Class
End Namespace
