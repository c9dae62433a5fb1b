''' <summary>
''' Drives the drawing and editing tools as a user would: it picks a tool through its menu item,
''' raises mouse events on a new canvas through TestHost, and then checks the points of the
''' resulting graphic objects. Each test begins with NewCanvas at zoom 1 and origin 200,200, so
''' design point (x, y) lands at screen pixel (200+x, 200+y). The tests share TestHost's main
''' window, which is why they run one after another.
''' </summary>
Public Class ToolsTests
    ''' <summary>
    ''' Straight-line distance between two points, e.g. (0,0) to (3,4) gives 5.
    ''' </summary>
    Private Shared Function Dist(A As PointF, B As PointF) As Single
        Return CSng(Math.Sqrt((A.X - B.X) ^ 2 + (A.Y - B.Y) ^ 2))
    End Function

    <Fact>
    Public Sub CircleIsAClosedStitchedCurveAboutTheClickedCentreThroughTheSecondClick()
        Dim C = NewCanvas(1, 200, 200)
        MyTopForm.CircleMenu.PerformClick()
        Mouse(C, "Down", MouseButtons.Left, 50, 60)
        Mouse(C, "Down", MouseButtons.Left, 80, 100)
        Dim G = C.MyGraphicObjects.Single
        Assert.True(G.Closed)
        Assert.Equal(5, G.PointTypes.Where(Function(T) T = "EndPoint").Count)
        ' The two clicks set the radius: from (50,60) to (80,100) is sqrt(30²+40²) = 50. Of the
        ' first twelve path points, only indices 0, 3, 6 and 9 are checked, along with every
        ' stitch point.
        For Each P In G.PathPoints.Take(12).Where(Function(Q, i) i Mod 3 = 0).Concat(G.StichLinePoints)
            Assert.InRange(Dist(P, New PointF(50, 60)), 49.5, 50.5)
        Next
        ' Averages near the centre show the stitches go round the whole circle instead of bunching
        ' on one side.
        Assert.InRange(G.StichLinePoints.Average(Function(P) P.X), 45, 55)
        Assert.InRange(G.StichLinePoints.Average(Function(P) P.Y), 55, 65)
    End Sub

    <Fact>
    Public Sub FreehandByLengthLaysPointsAtTheSetLengthOnlyWhileTheButtonIsDown()
        Dim C = NewCanvas(1, 200, 200)
        MyTopForm.FreehandLengthText.Text = "2"
        MyTopForm.FreeHandByLengthMenu.PerformClick()
        Mouse(C, "Down", MouseButtons.Left, 0, 0)
        Mouse(C, "Move", MouseButtons.Left, 100, 0)
        Mouse(C, "Up", MouseButtons.Left, 100, 0)
        ' This move is made with no button held, so it must add nothing and the path must stop at
        ' 100,0.
        Mouse(C, "Move", MouseButtons.None, 300, 0)
        Assert.Equal("0,0 20,0 40,0 60,0 80,0 100,0", Pts(C.MyCurrentGraphObject.PathPoints))
        ' Finishing the drawing moves the current graphic into the list with its six points.
        MyTopForm.DoneDrawingAddGraphicToList()
        Assert.Equal(6, C.MyGraphicObjects.Single.PathPoints.Count)
    End Sub

    <Fact>
    Public Sub ZigZagSwingsAcrossTheStroke()
        Dim C = NewCanvas(1, 200, 200)
        MyTopForm.FreehandLengthText.Text = "3"
        MyTopForm.FreehandStitchesByMinuteText.Text = "60000"
        MyTopForm.ZigZagByStitchesPerMinuteFixedWidthMenu.PerformClick()
        Mouse(C, "Down", MouseButtons.Left, 0, 0)
        For X = 1 To 3
            ' Each pause lets time pass so the stitch rate makes a stitch due at every move. The
            ' expected points swing 15 either side of the stroke.
            Threading.Thread.Sleep(30)
            Mouse(C, "Move", MouseButtons.Left, X * 10, 0)
        Next
        Assert.Equal("0,0 10,15 20,-15 30,15", Pts(C.MyCurrentGraphObject.PathPoints))
    End Sub

    <Fact>
    Public Sub PercentagePointGoesOnTheClickedSegmentAtThatPercentage()
        Dim C = NewCanvas(1, 200, 200)
        Dim G = Line(C, False, 0, 0, 100, 0, 100, 100, 0, 100)
        G.Closed = True
        MyTopForm.SplitCurvePercentageText.Text = "25"
        MyTopForm.PickAPercentagePointOnCurveMenuItem.PerformClick()
        ' The first click picks the right edge and the second picks the left. 25% along
        ' 100,0→100,100 gives 100,25. 25% along 0,100→0,0 gives 0,75, so the percentage follows
        ' path order.
        Mouse(C, "Down", MouseButtons.Left, 98, 70)
        Mouse(C, "Down", MouseButtons.Left, 2, 30)
        Assert.Equal("0,0 100,0 100,25 100,100 0,100 0,75", Pts(G.PathPoints))
        Assert.Equal(6, G.NodeSnaps.Count)
    End Sub

    <Fact>
    Public Sub PointPickedOnACurveKeepsItsShape()
        Dim C = NewCanvas(1, 200, 200)
        C.AddCircle(New PointF(0, 0), New PointF(100, 0))
        MyTopForm.PickAPointOnCurveMenu.PerformClick()
        ' (71,71) lies near the 45° point of the radius-100 circle. The counts of points, types
        ' and snaps must stay equal.
        Mouse(C, "Down", MouseButtons.Left, 71, 71)
        Dim G = C.MyGraphicObjects.Single
        Assert.Equal({16, 16, 16}, {G.PathPoints.Count, G.PointTypes.Count, G.NodeSnaps.Count})
        Assert.Contains(G.PathPoints.Where(Function(P, i) G.PointTypes(i) = "EndPoint"), Function(P) Dist(P, New PointF(70.7, 70.7)) < 1.5)
        C.CreatePaths(G)
        G.MainPath.Flatten()
        ' A flattened path staying within 0.2 of radius 100 shows the split did not bend the
        ' curve.
        Assert.All(G.MainPath.PathPoints, Sub(P) Assert.InRange(Dist(P, New PointF(0, 0)), 99.8, 100.2))
    End Sub

    <Fact>
    Public Sub TangentIsMadeAndRemoved()
        Dim C = NewCanvas(1, 200, 200)
        Dim G = Line(C, False, 0, 0, 20, 20, 40, 20, 50, 0, 60, 30, 90, 20, 100, 0)
        ' Point 3 (50,0) stays an end point between control points 2 and 4.
        For Each i In {1, 2, 4, 5} : G.PointTypes(i) = "ControlPoint" : Next
        MyTopForm.MakeTangentMenu.PerformClick()
        Mouse(C, "Down", MouseButtons.Left, 51, 1)
        Dim A = G.PathPoints(2), E = G.PathPoints(3), B = G.PathPoints(4)
        ' A zero cross product means A, E and B are collinear, which makes the handles tangent.
        Assert.InRange((A.X - E.X) * (B.Y - E.Y) - (A.Y - E.Y) * (B.X - E.X), -0.01, 0.01)
        Assert.InRange(Dist(A, E), Dist(New PointF(40, 20), E) - 0.01, Dist(New PointF(40, 20), E) + 0.01)
        MyTopForm.RemoveTangentMenu.PerformClick()
        Mouse(C, "Down", MouseButtons.Left, 51, 1)
        ' Removing the tangent restores both control points to where they were drawn.
        Assert.Equal("40,20 60,30", Pts({G.PathPoints(2), G.PathPoints(4)}))
    End Sub

    <Fact>
    Public Sub OffsetCurveAddsACopyAtTheSetDistance()
        Dim C = NewCanvas(1, 200, 200)
        C.AddCircle(New PointF(0, 0), New PointF(100, 0))
        ' This is set up before the click, because the menu opens a modal input box.
        Answer("Offset Curve", "3")
        MyTopForm.OffsetCurveMenu.PerformClick()
        Mouse(C, "Down", MouseButtons.Left, 0, 101)
        Dim Copy = C.MyGraphicObjects(1)
        C.CreatePaths(Copy)
        Copy.MainPath.Flatten()
        Dim Radii = Copy.MainPath.PathPoints.Select(Function(P) Dist(P, New PointF(0, 0)))
        Assert.InRange(Radii.Max - Radii.Min, 0, 0.5)
        Assert.InRange(Math.Abs(Radii.Average - 100), 29.8, 30.2)
    End Sub

    <Fact>
    Public Sub MazeRouteGoesAroundTheWall()
        Dim C = NewCanvas(1, 200, 200)
        Line(C, False, 50, -100, 50, 100)
        ' PerformClick does nothing on an item that is not available, so the item is made visible
        ' first.
        MyTopForm.MazeToolStripMenuItem.Visible = True
        MyTopForm.MazeToolStripMenuItem.PerformClick()
        Mouse(C, "Down", MouseButtons.Left, 0, 0)
        Mouse(C, "Down", MouseButtons.Left, 100, 0)
        Dim Route = C.MyGraphicObjects(1).PathPoints
        Assert.True(Dist(Route.First, New PointF(0, 0)) < 10 And Dist(Route.Last, New PointF(100, 0)) < 10)
        ' The wall runs from y=-100 to 100 at x=50, so a route round it must pass beyond |y|=100.
        Assert.True(Route.Max(Function(P) Math.Abs(P.Y)) > 100)
    End Sub

    <Fact>
    Public Sub LetterIsEditedAndSavedBack()
        Dim C = NewCanvas(1, 200, 200)
        Dim Part = Line(C, False, 0, 0, 10, 0)
        Dim Letter As New GraphicOject With {.TypeOfStichLine = "EmbroideryFont", .LetterID = "A", .Selected = True}
        Letter.ChildGraphic.Add(Part)
        C.MyGraphicObjects(0) = Letter
        MyTopForm.EditSelectedLetterToolStripMenuItem.PerformClick()
        Assert.True(MyNewCurrentDocument.EditingLetter)
        Dim Edit = MyNewCurrentDocument.MyCanvasControl
        Edit.MyGraphicObjects.Single.PathPoints(1) = New PointF(10, 40)
        MyTopForm.SaveEditsToSelectedLetterToolStripMenuItem.PerformClick()
        ' Saving returns to the canvas that holds the letter and writes the edit into its child
        ' graphic.
        Assert.Same(C, MyNewCurrentDocument.MyCanvasControl)
        Assert.Equal(New PointF(10, 40), Letter.ChildGraphic.Single.PathPoints(1))
    End Sub
End Class
