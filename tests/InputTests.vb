Imports System.Reflection

Public Class InputTests
    ' A document at zoom 2 from (100, 50), so screen and design points differ; the canvas has the focus.
    Private Shared Function NewCanvas() As CanvasControl
        ' TestHost is named because this class's own NewCanvas hides it. The canvas is at zoom 2,
        ' starting at (100, 50).
        Dim C = TestHost.NewCanvas(2, 100, 50)
        ' Turning the snap off makes clicks land exactly where they are given.
        MyTopForm.SnapToHoopMenu.Checked = False
        ' OnEnter gives the canvas the entered state, which shortcut keys need.
        Raise(C, "OnEnter", EventArgs.Empty)
        MyTopForm.SelectingItems()
        Return C
    End Function

    Private Shared Sub Raise(Target As Control, Method As String, Args As EventArgs)
        ' The protected On methods of Control are invoked by reflection with the given arguments.
        GetType(Control).GetMethod(Method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    Private Shared Sub Click(C As CanvasControl, ParamArray Xy() As Single)
        For i = 0 To Xy.Length - 1 Step 2
            Mouse(C, "Down", MouseButtons.Left, Xy(i), Xy(i + 1))
            Mouse(C, "Up", MouseButtons.Left, Xy(i), Xy(i + 1))
        Next
    End Sub

    Private Shared Sub Key(K As Keys)
        ' Keys go to the top form's OnKeyDown, not to the canvas.
        Raise(MyTopForm, "OnKeyDown", New KeyEventArgs(K))
    End Sub

    <Fact>
    Public Sub LineOfThreeClicksEndedWithEnterBecomesAStitchedObject()
        Dim C = NewCanvas()
        Key(Keys.L)
        Click(C, 10, 20, 60, 20, 60, 70)
        Key(Keys.Enter)
        Dim G = C.MyGraphicObjects.Single
        ' The stored points equal the clicked ones, so Mouse takes design coordinates.
        Assert.Equal("10,20 60,20 60,70", Pts(G.PathPoints))
        Assert.True(G.StichLinePoints.Count > 3)
        Assert.Equal("Selecting", C.CurrentMode)
    End Sub

    <Fact>
    Public Sub CurveOfFourClicksIsABezier()
        Dim C = NewCanvas()
        Key(Keys.C)
        Click(C, 0, 0, 0, -40, 60, -40, 60, 0)
        Assert.Equal(My.Resources.CurveCreateStep2, MyTopForm.InstructionStatusBar.Text)
        Key(Keys.Enter)
        Dim G = C.MyGraphicObjects.Single
        Assert.Equal("EndPoint ControlPoint ControlPoint EndPoint", String.Join(" ", G.PointTypes))
        C.CreatePaths(G)
        ' In a GDI+ GraphicsPath, type 3 marks Bezier points.
        Assert.Contains(CByte(3), G.MainPath.PathTypes)
    End Sub

    <Fact>
    Public Sub SpaceAfterLinePointsGoesOnAsACurveFromTheLastPoint()
        Dim C = NewCanvas()
        Key(Keys.L)
        Click(C, 0, 0, 50, 0)
        Key(Keys.Space)
        Click(C, 60, -20, 90, -20, 100, 0)
        Key(Keys.Enter)
        ' The line's last point (50,0) becomes the start of the curve, so the three curve clicks
        ' add Control, Control, End.
        Assert.Equal("EndPoint EndPoint ControlPoint ControlPoint EndPoint", String.Join(" ", C.MyGraphicObjects.Single.PointTypes))
    End Sub

    <Fact>
    Public Sub Rotate90TurnsTheSelectionAboutTheClickedPoint()
        Dim C = NewCanvas()
        Dim G = Line(C, True, 0, 0, 50, 0, 100, 0)
        C.DrawJustObjects(True)
        MyTopForm.Rotate90Menu.PerformClick()
        Click(C, 50, 0)
        ' Rotating 90 about (50,0) takes (0,0) to (50,50) and (100,0) to (50,-50); the points are
        ' rounded to hide floating-point error.
        Assert.Equal("50,50 50,0 50,-50", Pts(G.PathPoints.Select(Function(P) New PointF(CSng(Math.Round(P.X)), CSng(Math.Round(P.Y))))))
    End Sub

    <Fact>
    Public Sub ColumnClicksAlternateInsideAndOutside()
        Dim C = NewCanvas()
        ' Shift with L starts column mode; clicks alternate, inside then outside.
        Key(Keys.L Or Keys.Shift)
        Click(C, 0, 0, 0, 20)
        Assert.Equal(My.Resources.InsideCurveColumnEndPoint, MyTopForm.InstructionStatusBar.Text)
        Click(C, 50, 0, 50, 20)
        Dim G = C.MyCurrentGraphObject
        ' The path runs through the midpoints of each inside/outside pair: (0,0) and (0,20) give
        ' (0,10).
        Assert.Equal("0,10 50,10", Pts(G.PathPoints))
        Assert.Equal("0,0 50,0", Pts(G.ChildGraphic(0).PathPoints))
        Assert.Equal("0,20 50,20", Pts(G.ChildGraphic(1).PathPoints))
        Key(Keys.Enter)
        Assert.True(C.MyGraphicObjects.Single.SatinManual)
    End Sub

    <Fact>
    Public Sub ClickingAnObjectSelectsItAndTheGridShowsIt()
        Dim C = NewCanvas()
        Dim G = Line(C, False, 0, 0, 100, 0)
        ' The click is one unit off the line and still selects it.
        Click(C, 50, 1)
        Assert.True(G.Selected)
        Assert.Equal(True, MyNewCurrentDocument.GraphicObjectThumbnailGrid.Rows(0).Cells(0).Value)
    End Sub

    <Fact>
    Public Sub TwoClicksMirrorTheCurveInX()
        Dim C = NewCanvas()
        Dim G = Line(C, True, 0, 0, 40, 10, 60, 30)
        C.DrawJustObjects(True)
        MyTopForm.MirrorCurveInXMenu.PerformClick()
        ' The curve mirrors about the vertical through the second click: x' = 2 × 60 − x, so 0
        ' becomes 120 and 40 becomes 80.
        Click(C, 0, 0, 60, 30)
        Assert.Equal("120,0 80,10 60,30", Pts(G.PathPoints))
        ' MultiStepIndex back at 0 shows that the two-click sequence has finished.
        Assert.Equal(0, C.MultiStepIndex)
    End Sub

    <Fact>
    Public Sub MirrorAboutTwoPointsReflectsTheWholeGroupAcrossTheSlantedLine()
        Dim C = NewCanvas()
        Dim G = Line(C, True, 0, 0, 100, 100)
        Dim Other = Line(C, True, 20, 0, 40, 10)
        G.GroupGUID = Guid.NewGuid : Other.GroupGUID = G.GroupGUID
        C.DrawJustObjects(True)
        MyTopForm.MirrorCurveAboutTwoPointsMenu.PerformClick()
        ' The last two clicks define the line y = x; reflecting across it swaps coordinates, so
        ' (20,0) becomes (0,20), while G, which lies on the line, stays put.
        Click(C, 0, 0, 0, 0, 100, 100)
        Assert.Equal("0,0 100,100", Pts(G.PathPoints))
        Assert.Equal("0,20 10,40", Pts(Other.PathPoints))
    End Sub

    <Fact>
    Public Sub RotateByTwoPointsTurnsTheSelectionAsFarAsTheMouseTurned()
        Dim C = NewCanvas()
        Dim G = Line(C, True, 0, 0, 50, 0)
        C.DrawJustObjects(True)
        Key(Keys.R)
        Click(C, 0, 0, 50, 0)
        Mouse(C, "Move", MouseButtons.None, 0, 30)
        Click(C, 0, 30)
        ' The reference (50,0) is turned to the direction of (0,30), 90 degrees, keeping its
        ' length of 50.
        Assert.Equal("0,0 0,50", Pts(G.PathPoints.Select(Function(P) New PointF(CSng(Math.Round(P.X)), CSng(Math.Round(P.Y))))))
    End Sub

    <Fact>
    Public Sub MoveByDragShiftsTheSelectionByTheDragInDesignUnits()
        Dim C = NewCanvas()
        Dim G = Line(C, True, 0, 0, 50, 0)
        Key(Keys.M)
        Mouse(C, "Down", MouseButtons.Left, 20, 0)
        Mouse(C, "Move", MouseButtons.Left, 30, 5)
        Mouse(C, "Move", MouseButtons.Left, 45, 20)
        Mouse(C, "Up", MouseButtons.Left, 45, 20)
        ' The drag from (20,0) to (45,20) shifts by (25,20), so (0,0) becomes (25,20).
        Assert.Equal("25,20 75,20", Pts(G.PathPoints))
        C.UndoOperation()
        ' The graphic is read from the list again after UndoOperation, and one undo undoes both
        ' move events.
        Assert.Equal("0,0 50,0", Pts(C.MyGraphicObjects(0).PathPoints))
    End Sub

    <Fact>
    Public Sub RightDragPansWithoutTheMenu()
        Dim C = NewCanvas()
        Mouse(C, "Down", MouseButtons.Right, 0, 0)
        Mouse(C, "Move", MouseButtons.Right, 15, 10)
        Mouse(C, "Up", MouseButtons.Right, 15, 10)
        ' The drag of (15,10) design units at zoom 2 moves the start by 30 and 20 pixels: (100,50)
        ' becomes (130,70).
        Assert.Equal({130.0F, 70.0F}, {C.CanvasStartX, C.CanvasStartY})
        ' The flag is cleared on release, so the pan leaves nothing behind for the context-menu
        ' check.
        Assert.False(C.RightMousePanJustOccured)
    End Sub

    <Fact>
    Public Sub ReadoutFollowsTheMouseInDesignUnitsWithYUp()
        Dim C = NewCanvas()
        Mouse(C, "Move", MouseButtons.None, 12, -30)
        ' The mouse at y −30 reads as 30, because the readout counts Y upward.
        Assert.Equal("X: 12 Y: 30", MyTopForm.XPosStatusBar.Text & " " & MyTopForm.YPosStatusBar.Text)
    End Sub

    <Fact>
    Public Sub DDeletesTheLastPointWhileDrawing()
        Dim C = NewCanvas()
        Key(Keys.L)
        Click(C, 0, 0, 10, 0, 20, 0)
        Key(Keys.D)
        ' D removes the last point, (20,0).
        Assert.Equal("0,0 10,0", Pts(C.MyCurrentGraphObject.PathPoints))
    End Sub

    <Fact>
    Public Sub GridSnapOnlyWhenSnapIsOn()
        Dim C = NewCanvas()
        Key(Keys.L)
        Click(C, 12.5, 7.5)
        MyTopForm.SnapToHoopMenu.Checked = True
        Click(C, 12.5, 7.5)
        ' Only the second click is snapped: the same spot lands on (10,10) once SnapToHoopMenu is
        ' checked.
        Assert.Equal("12.5,7.5 10,10", Pts(C.MyCurrentGraphObject.PathPoints))
    End Sub

    <Fact>
    Public Sub KeysTypedOutsideTheCanvasAreNotShortcuts()
        Dim C = NewCanvas()
        ' After OnLeave the canvas no longer has focus, so L must not start a line.
        Raise(C, "OnLeave", EventArgs.Empty)
        Key(Keys.L)
        Assert.Equal("Selecting", C.CurrentMode)
    End Sub

    <Fact>
    Public Sub PasteAtClickCentresTheCopyThereAndEndsTheMode()
        Dim C = NewCanvas()
        Line(C, True, 0, 0, 20, 10)
        MyTopForm.CopyGraphics()
        MyTopForm.PasteAtMouseClickMenuItem.PerformClick()
        Click(C, 100, 100)
        ' The 20 by 10 copy is centred on the click: (100 − 10, 100 − 5) to (100 + 10, 100 + 5).
        Assert.Equal("90,95 110,105", Pts(C.MyGraphicObjects(1).PathPoints))
        Assert.Equal("Selecting", C.CurrentMode)
    End Sub

    <Fact>
    Public Sub SplitAtAnEndPointThenJoinByClicksGivesTheCurveBack()
        Dim C = NewCanvas()
        Line(C, True, 0, 0, 50, 0, 50, 50)
        C.DrawJustObjects(True)
        MyTopForm.SplitCurvesMenu.PerformClick()
        Click(C, 50, 0)
        ' Splitting at (50,0) gives two graphics that both hold that point.
        Assert.Equal("0,0 50,0|50,0 50,50", String.Join("|", C.MyGraphicObjects.Select(Function(G) Pts(G.PathPoints))))
        MyTopForm.JoinCurvesMenu.PerformClick()
        ' One click on each piece joins them, and both copies of (50,0) remain.
        Click(C, 25, 0, 50, 25)
        Assert.Equal("0,0 50,0 50,0 50,50", Pts(C.MyGraphicObjects.Single.PathPoints))
    End Sub

    <Fact>
    Public Sub MirrorPointInXReflectsTheClickedPointAcrossItsCurve()
        Dim C = NewCanvas()
        Dim G = Line(C, True, 0, 0, 10, 20, 100, 0)
        C.DrawJustObjects(True)
        Key(Keys.W)
        Click(C, 10, 20)
        ' Only x changes: 10 becomes 90, that is 0 + 100 − 10 with the curve's ends at x 0 and
        ' 100.
        Assert.Equal("0,0 90,20 100,0", Pts(G.PathPoints))
    End Sub

    <Fact>
    Public Sub EditPointsDragCarriesTheControlPointBesideTheEndPoint()
        Dim C = NewCanvas()
        Dim G = Line(C, True, 0, 0, 10, -20, 40, -20, 50, 0)
        G.PointTypes(1) = "ControlPoint" : G.PointTypes(2) = "ControlPoint"
        C.DrawJustObjects(True)
        Key(Keys.E)
        Mouse(C, "Down", MouseButtons.Left, 50, 0)
        Mouse(C, "Move", MouseButtons.Left, 55, 5)
        Mouse(C, "Move", MouseButtons.Left, 60, 10)
        Mouse(C, "Up", MouseButtons.Left, 60, 10)
        ' The end point moves by (10,10) to (60,10); the control beside it moves by the same
        ' amount, (40,-20) to (50,-10), and the far control stays.
        Assert.Equal("0,0 10,-20 50,-10 60,10", Pts(G.PathPoints))
    End Sub

    <Fact>
    Public Sub SpacingGathersTheClickedPointsAndEnterSpacesThem()
        Dim C = NewCanvas()
        Dim G = Line(C, True, 0, 0, 10, 0, 100, 0)
        C.DrawJustObjects(True)
        MyTopForm.SpaceSelectPointsHorizontalMenu.PerformClick()
        Click(C, 0, 0, 10, 0, 100, 0)
        Key(Keys.Enter)
        ' The middle point moves to 50, which spaces the three points evenly between 0 and 100.
        Assert.Equal("0,0 50,0 100,0", Pts(G.PathPoints))
    End Sub
    <Fact>
    Public Sub RemoveUnderlayPutsTheUnderlayBackAsItsOwnGraphic()
        Dim C = NewCanvas()
        Dim G = Line(C, False, 0, 0, 100, 0)
        Dim U = Line(C, False, 0, 5, 100, 5)
        ' U leaves the document list and becomes an underlay child of G.
        C.MyGraphicObjects.Remove(U)
        U.IsUnderlay = True
        G.ChildGraphic.Add(U)
        C.UpdateUndoBuffer()
        MyTopForm.RemoveUnderlayMenu.PerformClick()
        Click(C, 50, 0)
        Assert.Empty(G.ChildGraphic)
        Assert.Equal("0,5 100,5", Pts(C.MyGraphicObjects(1).PathPoints))
        Assert.False(C.MyGraphicObjects(1).IsUnderlay)
    End Sub
    <Fact>
    Public Sub HeldCtrlSnapsTheClickToANearbyEndPoint()
        Dim C = NewCanvas()
        Line(C, False, 0, 0, 50, 0)
        Key(Keys.L)
        ' The Control key is held: the click at (52,1) snaps to the nearby end point (50,0).
        Key(Keys.ControlKey Or Keys.Control)
        Click(C, 52, 1)
        ' After key up, the next click at (80,1) is kept as given.
        Raise(MyTopForm, "OnKeyUp", New KeyEventArgs(Keys.ControlKey))
        Click(C, 80, 1)
        Assert.Equal("50,0 80,1", Pts(C.MyCurrentGraphObject.PathPoints))
    End Sub
    <Fact>
    Public Sub ImageIsPlacedAtTheClickAtItsPixelSizeAndTheModeEnds()
        Dim C = NewCanvas()
        C.CreateNewGraphObject()
        C.MyCurrentGraphObject.Image = New Bitmap(40, 20)
        C.MyCurrentGraphObject.ShowImage = True
        C.CurrentMode = "Image"
        Click(C, 10, 10)
        ' The second point is 20 design units right: the image's 40-pixel width at the zoom of 2
        ' set in NewCanvas.
        Assert.Equal("10,10 30,10", Pts(C.MyGraphicObjects.Single.PathPoints))
        Assert.Equal("Selecting", C.CurrentMode)
    End Sub
End Class
