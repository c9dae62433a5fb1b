''' <summary>
''' Runs canvas behaviour end to end on fresh documents from NewCanvas: stitch generation, drawing
''' to a bitmap, undo and redo, colour ordering, satin and shear helpers, and holes. AddGraphic
''' builds each graphic as the drawing tools do, by creating a current graphic, setting its stitch
''' settings, feeding points and adding it to MyGraphicObjects. Tests then call UpdateUndoBuffer
''' before they read StichLinePoints or the stitch count. Undo tests take two UpdateUndoBuffer
''' snapshots around an in-place point edit, so UndoOperation and RedoOperation have two states to
''' move between.
''' </summary>
Public Class CanvasTests
    ' Adds a graphic built as the Line and Curve tools build it.
    Private Shared Function AddGraphic(C As CanvasControl, Kind As String, Closed As Boolean, ParamArray Points() As Single) As GraphicOject
        ' Must come first, because the settings and points below are applied to
        ' MyCurrentGraphObject.
        C.CreateNewGraphObject()
        Dim G = C.MyCurrentGraphObject
        G.TypeOfStichLine = Kind
        G.Closed = Closed
        G.StichLength = 20
        G.SatinSpacing = 4
        G.SatinWidthInside = 10
        G.SatinWidthOutside = 10
        G.Spacing = 4
        ' Points are read as x, y pairs, so callers pass an even count of values.
        For i = 0 To Points.Length - 1 Step 2
            C.AddPointsToCurrentGraphic(New PointF(Points(i), Points(i + 1)))
        Next
        C.MyGraphicObjects.Add(G)
        Return G
    End Function

    Private Shared Function Curve(C As CanvasControl) As GraphicOject
        ' Thirteen points on a circle of radius 100, starting and ending at (0, -100).
        Dim G = AddGraphic(C, "Single", True, 0, -100, 55, -100, 100, -55, 100, 0, 100, 55, 55, 100, 0, 100, -55, 100, -100, 55, -100, 0, -100, -55, -55, -100, 0, -100)
        ' i Mod 3 <> 0 marks indices 1, 2, 4, 5, 7, 8, 10 and 11 as control points and leaves 0,
        ' 3, 6, 9 and 12 as end points: four cubic arcs.
        For i = 0 To G.PointTypes.Count - 1
            If i Mod 3 <> 0 Then G.PointTypes(i) = "ControlPoint"
        Next
        Return G
    End Function

    <Fact>
    Public Sub NewDocumentDrawsHoopGridObjectsStitchesAndCount()
        Dim C = NewCanvas()
        ' The grid settings and the checked GridLines menu are shared state read while drawing, so
        ' they are set before the snapshot.
        StartUp.AppSettings.Grid = New GridSettings With {.Width = 120, .Height = 120, .MajorDivision = 10, .MinorDivision = 1}
        StartUp.MyTopForm.GridLinesMenu.Checked = True
        Dim Shapes = {Curve(C), AddGraphic(C, "Satin", False, -200, 0, 0, 150, 200, 0), AddGraphic(C, "Fill", True, -150, -150, 150, -150, 150, 150, -150, 150)}
        ' This call is what the stitch and status-bar checks below depend on.
        C.UpdateUndoBuffer()
        For Each G In Shapes
            Assert.True(G.StichLinePoints.Count > 2, G.TypeOfStichLine)
        Next
        ' The status text must equal the sum of the three graphics' stitch counts, written as a
        ' string.
        Assert.Equal(CStr(Shapes.Sum(Function(G) G.StichLinePoints.Count)), StartUp.MyTopForm.NumberOfStiches.Text)
        Dim Shot As New Bitmap(C.Width, C.Height)
        C.DrawToBitmap(Shot, New Rectangle(0, 0, C.Width, C.Height))
        ' The expected black pixel sits 600 design units right of CanvasStartX at the current zoom
        ' and two pixels below CanvasStartY.
        Dim Hoop = CInt(C.CanvasStartX + 600 * C.CurrentZoomValue)
        Assert.Equal(Color.Black.ToArgb, Shot.GetPixel(Hoop, CInt(C.CanvasStartY) + 2).ToArgb)
        ' Passes if any of the first 60 columns from CanvasStartX in row 5 is dark gray.
        Assert.Contains(Enumerable.Range(CInt(C.CanvasStartX), 60), Function(X) Shot.GetPixel(X, 5).ToArgb = Color.DarkGray.ToArgb)
        Assert.Equal(3, StartUp.MyNewCurrentDocument.GraphicObjectThumbnailGrid.Rows.Count)
    End Sub

    ' A line whose end was moved from (100, 0) to (100, 50), the move then undone.
    Private Shared Function UndoneMove() As CanvasControl
        Dim C = NewCanvas()
        AddGraphic(C, "Single", False, 0, 0, 100, 0)
        C.UpdateUndoBuffer()
        ' The point is changed in place, and the next UpdateUndoBuffer records it as the second
        ' state.
        C.MyGraphicObjects(0).PathPoints(1) = New PointF(100, 50)
        C.UpdateUndoBuffer()
        C.UndoOperation()
        Return C
    End Function

    <Fact>
    Public Sub UndoBringsBackOldPointsAndRedoTheNewOnes()
        Dim C = UndoneMove()
        Assert.Equal(New PointF(100, 0), C.MyGraphicObjects(0).PathPoints(1))
        C.RedoOperation()
        Assert.Equal(New PointF(100, 50), C.MyGraphicObjects(0).PathPoints(1))
    End Sub

    <Fact>
    Public Sub UndoneGraphicsShareNothingWithTheUndoStore()
        Dim C = UndoneMove()
        ' The live graphic is edited after the undo; redo and then undo must still restore (100,
        ' 0), so the stored state cannot share this point list.
        C.MyGraphicObjects(0).PathPoints(1) = New PointF(7, 7)
        C.RedoOperation()
        C.UndoOperation()
        Assert.Equal(New PointF(100, 0), C.MyGraphicObjects(0).PathPoints(1))
    End Sub

    <Fact>
    Public Sub GroupColorsGathersEqualColoursWithinEachRunOnly()
        Dim C = NewCanvas()
        ' Colours 1,2,1,1,2,1,2; the False on graphic 4 splits the runs into {1,2,3}, {4} and
        ' {5,6,7}. Within each run, equal colours gather in order of first appearance: 1,3,2 then
        ' 4 then 5,7,6.
        For Each Setting In {(1, True), (2, True), (1, True), (1, False), (2, True), (1, True), (2, True)}
            Dim G = AddGraphic(C, "Single", False, 0, 0, 10, 0)
            G.ColorNumber = Setting.Item1
            G.GroupColors = Setting.Item2
        Next
        C.UpdateUndoBuffer()
        Assert.Equal({1, 3, 2, 4, 5, 7, 6}, C.OrderGraphicByColor().Select(Function(G) CInt(G.ID)))
    End Sub

    <Fact>
    Public Sub ClosedGraphicIsStitchedBackToItsStart()
        Dim C = NewCanvas()
        Dim G = AddGraphic(C, "Single", True, 0, 0, 200, 0, 200, 200)
        C.UpdateUndoBuffer()
        Assert.True(G.StichLinePoints.Count > 10)
        ' The sum of |x| and |y| below 0.01 means the last stitch is back at the first point (0,
        ' 0).
        Assert.True(Math.Abs(G.StichLinePoints.Last.X) + Math.Abs(G.StichLinePoints.Last.Y) < 0.01)
    End Sub

    <Fact>
    Public Sub EditedPointsGetNewStitches()
        Dim C = NewCanvas()
        Dim G = AddGraphic(C, "Single", False, 0, 0, 200, 0)
        C.UpdateUndoBuffer()
        G.PathPoints(1) = New PointF(0, 300)
        C.UpdateUndoBuffer()
        ' After the end point moves to (0, 300), the second UpdateUndoBuffer must regenerate the
        ' stitches so that the last one lands there.
        Assert.Equal(New PointF(0, 300), G.StichLinePoints.Last)
    End Sub

    <Fact>
    Public Sub JumpAndAsDrawnGraphicsHaveOneStitchInfoPerStitch()
        Dim C = NewCanvas()
        Dim Shapes = {AddGraphic(C, "Jump", False, 0, 0, 100, 0, 100, 100), AddGraphic(C, "AsDrawnSingle", False, 0, 0, 100, 0, 100, 100)}
        C.UpdateUndoBuffer()
        For Each G In Shapes
            Assert.Equal(G.StichLinePoints.Count, G.StitchLineInfo.Count)
        Next
    End Sub

    <Fact>
    Public Sub SatinSideWithoutLengthGetsFiniteStitches()
        Dim C = NewCanvas()
        Dim G = AddGraphic(C, "Satin", False, 0, 0, 0, 40)
        ' Each case pairs a side collapsed to one point with a 40-long side, tried both ways
        ' round.
        For Each Sides In {({New PointF(0, 0), New PointF(0, 0)}, {New PointF(10, 0), New PointF(10, 40)}), ({New PointF(10, 0), New PointF(10, 40)}, {New PointF(0, 0), New PointF(0, 0)})}
            G.StichLinePoints.Clear()
            C.ReturnPoint(Sides.Item1.ToList, Sides.Item2.ToList, G)
            Assert.Equal(20, G.StichLinePoints.Count)
            ' Together with the fixed count, this shows that a zero-length side yields neither NaN
            ' coordinates nor a different count.
            Assert.DoesNotContain(G.StichLinePoints, Function(P) Single.IsNaN(P.X) Or Single.IsNaN(P.Y))
        Next
    End Sub

    <Fact>
    Public Sub SkewedLetterIsShearedOnceThenMovedToItsPlace()
        Dim Points As New List(Of PointF) From {New PointF(0, 10)}
        ' The shear of 0.5 adds 0.5 × 10 = 5 to x once, and the move then adds 100 to each
        ' coordinate, giving 105,110.
        NewCanvas().TranslateThenRotatePointArray(0, Points, New PointF(100, 100), 0, 0, 0.5, 0)
        Assert.Equal("105,110", Pts(Points))
    End Sub

    <Fact>
    Public Sub GraphicIsNotMadeAHoleOfItself()
        Dim C = NewCanvas()
        Dim G = AddGraphic(C, "Fill", True, 0, 0, 100, 0, 100, 100)
        ' Asks graphic 0 to take graphic 0 as its own hole; the list and ChildGraphic must stay as
        ' they were.
        C.AddHoleToObject(0, 0)
        Assert.Same(G, C.MyGraphicObjects.Single)
        Assert.Empty(G.ChildGraphic)
    End Sub
End Class
