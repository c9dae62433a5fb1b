Imports System.Reflection

Public Class MenuTests
    ' A shown document at zoom 1 from (200, 200) holding one selected line (0,0)-(100,0).
    Private Shared Function NewCanvas() As CanvasControl
        If MyTopForm Is Nothing OrElse MyTopForm.IsDisposed Then MyTopForm = New TopForm
        If Misc.BrotherThreadColors.Count = 0 Then Misc.BuildColorTable()
        MyNewCurrentDocument = New MyDocument
        MyNewCurrentDocument.Show()
        Dim C = MyNewCurrentDocument.MyCanvasControl
        C.CurrentZoomValue = 1
        C.CanvasStartX = 200 : C.CanvasStartY = 200
        C.CreateNewGraphObject()
        C.AddPointsToCurrentGraphic(New PointF(0, 0))
        C.AddPointsToCurrentGraphic(New PointF(100, 0))
        C.MyGraphicObjects.Add(C.MyCurrentGraphObject)
        C.MyCurrentGraphObject = Nothing
        C.MyGraphicObjects(0).Selected = True
        C.UpdateUndoBuffer()
        Return C
    End Function

    ' A left click on the canvas at design point (X, Y).
    Private Shared Sub Click(C As CanvasControl, X As Single, Y As Single)
        For Each Kind In {"Down", "Up"}
            GetType(Control).GetMethod("OnMouse" & Kind, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {New MouseEventArgs(MouseButtons.Left, 1, CInt(C.CanvasStartX + X), CInt(C.CanvasStartY + Y), 0)})
        Next
    End Sub

    <Fact>
    Public Sub MirrorInXEntersItsModeAndTwoClicksMirrorAboutTheSecondHandle()
        Dim C = NewCanvas()
        MyTopForm.MirrorCurveInXMenu.PerformClick()
        Assert.Equal(My.Resources.MirrorCurveInXStep1, MyTopForm.InstructionStatusBar.Text)
        Click(C, 100, 0)
        Click(C, 0, 0)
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
        Dim Before As New Bitmap(C.Width, C.Height), After As New Bitmap(C.Width, C.Height)
        C.DrawToBitmap(Before, New Rectangle(0, 0, C.Width, C.Height))
        MyTopForm.ShowOrHideStitchesMenu.PerformClick()
        C.DrawToBitmap(After, New Rectangle(0, 0, C.Width, C.Height))
        Assert.False(MyTopForm.StichLinesMenu.Checked)
        Assert.Same(MyTopForm.HideStitchesMenu.Image, MyTopForm.ShowOrHideStitchesMenu.Image)
        Assert.Contains(Enumerable.Range(0, C.Width * C.Height), Function(i) Before.GetPixel(i Mod C.Width, i \ C.Width) <> After.GetPixel(i Mod C.Width, i \ C.Width))
    End Sub

    <Fact>
    Public Sub SimulatorPlaysTheStitchRangeAtTheSetSpeedOnTheCanvas()
        Dim C = NewCanvas()
        C.MyGraphicObjects(0).Selected = False
        C.DrawJustObjects(True)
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
        Assert.InRange(Clock.ElapsedMilliseconds, (Stitches - 1) * 20 - 10, (Stitches - 1) * 20 + 2000)
        Assert.Equal("Stop", C.MovieState)
        Dim Shot As New Bitmap(1, 1)
        Graphics.FromImage(Shot).CopyFromScreen(C.PointToScreen(New Point(250, 200)), Point.Empty, Shot.Size)
        Assert.Equal(C.MyGraphicObjects(0).Color.ToArgb, Shot.GetPixel(0, 0).ToArgb)
    End Sub
End Class
