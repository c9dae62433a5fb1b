''' <summary>
''' Clicks TopForm menu items and buttons against a fresh document and checks their effect on the
''' one selected line that the local NewCanvas adds. The local NewCanvas hides the shared helper of
''' the same name, so it calls TestHost.NewCanvas by its full name. The canvas origin sits at client
''' point (200, 200) at zoom 1, so a canvas point (x, y) is read on screen at client (200 + x, 200 +
''' y).
''' </summary>
Public Class MenuTests
    ' A document at zoom 1 from (200, 200) holding one selected line (0,0)-(100,0).
    Private Shared Function NewCanvas() As CanvasControl
        Dim C = TestHost.NewCanvas(1, 200, 200)
        Line(C, True, 0, 0, 100, 0)
        Return C
    End Function

    <Fact>
    Public Sub MirrorInXEntersItsModeAndTwoClicksMirrorAboutTheSecondHandle()
        Dim C = NewCanvas()
        MyTopForm.MirrorCurveInXMenu.PerformClick()
        Assert.Equal(My.Resources.MirrorCurveInXStep1, MyTopForm.InstructionStatusBar.Text)
        Mouse(C, "Down", MouseButtons.Left, 100, 0)
        Mouse(C, "Up", MouseButtons.Left, 100, 0)
        Mouse(C, "Down", MouseButtons.Left, 0, 0)
        Mouse(C, "Up", MouseButtons.Left, 0, 0)
        ' Mirroring about x = 0, where the second handle was clicked, turns x 0 and 100 into 0 and
        ' -100.
        Assert.Equal({0F, -100F}, C.MyGraphicObjects(0).PathPoints.Select(Function(P) P.X))
    End Sub

    <Fact>
    Public Sub DuplicateAndMakeSatinAddsASelectedSatinCopyOfTheSelection()
        Dim C = NewCanvas()
        MyTopForm.DuplicateAndMakeSatinMenu.PerformClick()
        Assert.Equal(2, C.MyGraphicObjects.Count)
        Dim Copy = C.MyGraphicObjects.Single(Function(G) G.Selected)
        Assert.Equal("Satin", Copy.TypeOfStichLine)
        Assert.Equal(C.MyGraphicObjects.Single(Function(G) Not G.Selected).PathPoints, Copy.PathPoints)
    End Sub

    <Fact>
    Public Sub CloseUncloseAndNudgeButtonsChangeTheSelection()
        Dim C = NewCanvas()
        MyTopForm.CloseUncloseMenu.PerformClick()
        Assert.True(C.MyGraphicObjects(0).Closed)
        ' Right adds 5 to x and up takes 7 from y, so the end point (100, 0) ends at (105, -7).
        AppSettings.MoveByDimension = New MoveByDimensionSettings With {.NudgeX = 5, .NudgeY = 7}
        MyTopForm.PanRightButton.PerformClick()
        MyTopForm.PanUpButton.PerformClick()
        Assert.Equal(New PointF(105, -7), C.MyGraphicObjects(0).PathPoints(1))
    End Sub

    <Fact>
    Public Sub ShowOrHideStitchesButtonChangesWhatIsDrawn()
        Dim C = NewCanvas()
        MyTopForm.StichLinesMenu.Checked = True
        C.DrawJustObjects(True)
        Assert.True(FlagsTests.ChangesDrawing(C, AddressOf MyTopForm.ShowOrHideStitchesMenu.PerformClick))
        Assert.False(MyTopForm.StichLinesMenu.Checked)
        Assert.Same(MyTopForm.HideStitchesMenu.Image, MyTopForm.ShowOrHideStitchesMenu.Image)
    End Sub

    <Fact>
    Public Sub SimulatorPlaysTheStitchRangeAtTheSetSpeedOnTheCanvas()
        Dim C = NewCanvas()
        C.MyGraphicObjects(0).Selected = False
        C.DrawJustObjects(True)
        ' The stitch count sets the simulated range to cover the whole line.
        Dim Stitches = C.MyGraphicObjects(0).StichLinePoints.Count
        AppSettings.Defaults.SimulationStart = 0
        AppSettings.Defaults.SimulationEnd = Stitches
        AppSettings.Defaults.SimulationSpeed = 50
        AppSettings.CanvasColor = Color.White
        C.MovieState = "Play"
        Dim Clock = Stopwatch.StartNew
        Using Simulator As New StitchSimulatorForm
            Simulator.PlayMovie(False)
        End Using
        ' At speed 50 each step between stitches is expected to take about 20 ms, so n stitches
        ' take about (n - 1) × 20 ms, allowing 10 ms less or two seconds more.
        Assert.InRange(Clock.ElapsedMilliseconds, (Stitches - 1) * 20 - 10, (Stitches - 1) * 20 + 2000)
        Assert.Equal("Stop", C.MovieState)
        Dim Shot As New Bitmap(1, 1)
        Graphics.FromImage(Shot).CopyFromScreen(C.PointToScreen(New Point(250, 200)), Point.Empty, Shot.Size)
        ' Client point (250, 200) is the line's midpoint (50, 0), so against the white background
        ' it must show the line's colour after the movie ends.
        Assert.Equal(C.MyGraphicObjects(0).Color.ToArgb, Shot.GetPixel(0, 0).ToArgb)
    End Sub
End Class
