''' <summary>
''' Checks that View and snap menu toggles change behaviour on a document at zoom 1 where a third
''' line is being drawn. Drawing sets up that state through the line menu and mouse events.
''' ChangesDrawing compares screenshots pixel by pixel before and after an action. Each toggle is
''' clicked twice, so the shared menu state is restored for later tests.
''' </summary>
Public Class FlagsTests
    ' A document at zoom 1 with two lines, drawing a third from (-100, -100), the guide marker 30 units on, the mouse at (100, -100).
    Private Shared Function Drawing() As CanvasControl
        Dim C = NewCanvas(1, 300, 300)
        Line(C, False, 0, 0, 100, 40)
        Line(C, False, 0, 100, 100, 140)
        MyTopForm.LineMenu.PerformClick()
        Mouse(C, "Down", MouseButtons.Left, -100, -100)
        Mouse(C, "Up", MouseButtons.Left, -100, -100)
        ' The guide marker sits on MultiHoop(0) of the graphic being drawn.
        C.MyCurrentGraphObject.MultiHoop(0).StitchDistanceGuideMarker = 30
        Mouse(C, "Move", MouseButtons.None, 100, -100)
        Return C
    End Function

    Private Shared Function Shot(C As CanvasControl) As Bitmap
        Dim B As New Bitmap(C.Width, C.Height)
        C.DrawToBitmap(B, New Rectangle(0, 0, C.Width, C.Height))
        Return B
    End Function

    ' Whether Act changes any pixel the canvas draws.
    Friend Shared Function ChangesDrawing(C As CanvasControl, Act As Action) As Boolean
        Dim Before = Shot(C)
        Act()
        Dim After = Shot(C)
        ' Index i maps to x = i Mod Width and y = i \ Width; Any stops at the first pixel that
        ' differs.
        Return Enumerable.Range(0, C.Width * C.Height).Any(Function(i) Before.GetPixel(i Mod C.Width, i \ C.Width) <> After.GetPixel(i Mod C.Width, i \ C.Width))
    End Function

    <Fact>
    Public Sub SnapToStitchMarkerPutsThePointAtTheMarkerOnlyWhenChecked()
        Dim C = Drawing()
        Assert.Equal(New PointF(100, -100), C.CurrentSnapToGridTransformedMousePoint)
        MyTopForm.SnapToStitchMarkerMenu.PerformClick()
        Mouse(C, "Move", MouseButtons.None, 100, -100)
        MyTopForm.SnapToStitchMarkerMenu.PerformClick()
        ' With the snap on, the point lies 30 units from the first point (-100,-100) toward the
        ' mouse: -100 + 30 = -70. The second click turns the snap off again after the move.
        Assert.Equal(New PointF(-70, -100), C.CurrentSnapToGridTransformedMousePoint)
    End Sub

    <Fact>
    Public Sub CurveHandlesQuickEditBoxRulerAndGuideMarkerTogglesChangeWhatIsDrawn()
        Dim C = Drawing()
        C.MyGraphicObjects(0).Selected = True
        C.DrawJustObjects(True)
        For Each Item In {MyTopForm.CurveHandlesMenu, MyTopForm.QuickEditBoxMenu, MyTopForm.RulerMenu, MyTopForm.StitchDistanceGuideMarkerMenu}
            ' Only the first click is measured; the second, on the next line, restores the
            ' setting.
            Dim Changed = ChangesDrawing(C, AddressOf Item.PerformClick)
            Item.PerformClick()
            Assert.True(Changed, Item.Name)
        Next
    End Sub
End Class
