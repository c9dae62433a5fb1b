Imports System.Math

Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' First pick of the two-click tools (circle centre, maze start); the freehand stroke's last
    ''' centre point and the time its last point was laid.
    ''' </summary>
    Private ToolFirstPoint, FreehandCentre As PointF
    Private FreehandLastTick As Integer

    Private Sub ToolsMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        If e.Button <> MouseButtons.Left Then Exit Sub
        SetMousePoints(e.Location)
        Dim p As PointF = If(CurrentMode = "Circle" Or CurrentMode = "Maze", CurrentSnapToGridTransformedMousePoint, CurrentTransformedMousePoint)
        Select Case CurrentMode
            Case "Freehand"
                If MyCurrentGraphObject Is Nothing Or Not JustLayedDownFirstFreehandPoint Then Exit Sub
                AddPathPoint(MyCurrentGraphObject, p, "EndPoint")
                FreehandCentre = p : FreehandLastTick = Environment.TickCount
                JustLayedDownFirstFreehandPoint = False
                MultiStepIndex = Max(MultiStepIndex, 1)
            Case "Circle", "Maze"
                If MultiStepIndex = 0 Then
                    ToolFirstPoint = p : MultiStepIndex = 1
                    MyTopForm.InstructionStatusBar.Text = If(CurrentMode = "Circle", "Click a point on the circle.", "Click the end of the maze.")
                    Exit Sub
                End If
                If CurrentMode = "Circle" Then AddCircle(ToolFirstPoint, p) Else SolveMaze(ToolFirstPoint, p)
                MultiStepIndex = 0
                MyTopForm.InstructionStatusBar.Text = If(CurrentMode = "Circle", "Click the centre of the circle.", "Click the start of the maze.")
            Case "MakeTangent", "RemoveTangent"
                MakeOrRemoveTangent(p, CurrentMode = "MakeTangent")
            Case "OffsetCurve"
                OffsetCurve(p, AppSettings.Defaults.CurveOffset)
            Case "PickAPointOnCurve"
                AddPointOnCurve(p, -1)
            Case "PickAPercentagePointOnCurve"
                AddPointOnCurve(p, AppSettings.Defaults.AddEndPointsPercentage / 100)
        End Select
    End Sub

    ''' <summary>
    ''' While the left button is down in Freehand, lays points by length (FreehandLengthText, mm),
    ''' else at FreehandStitchesByMinuteText; the zig-zag items swing each point across the stroke,
    ''' by the set length or, for variable width, by the travel since the last point.
    ''' </summary>
    Private Sub ToolsMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        If CurrentMode <> "Freehand" Or e.Button <> MouseButtons.Left Or MyCurrentGraphObject Is Nothing Or JustLayedDownFirstFreehandPoint Then Exit Sub
        SetMousePoints(e.Location)
        Dim p As PointF = CurrentTransformedMousePoint, g As GraphicOject = MyCurrentGraphObject, Count As Integer = g.PathPoints.Count
        Dim Length As Single = Val(MyTopForm.FreehandLengthText.Text) * 10, Travel As Single = Distance(FreehandCentre, p)
        If MyTopForm.FreeHandByLengthMenu.Checked Then
            While Length > 0 AndAlso Distance(g.PathPoints.Last, p) >= Length
                AddPathPoint(g, ReturnPoint(g.PathPoints.Last, p, Length / Distance(g.PathPoints.Last, p)), "EndPoint")
            End While
        ElseIf Environment.TickCount - FreehandLastTick >= 60000 / Max(1, Val(MyTopForm.FreehandStitchesByMinuteText.Text)) And Travel > 0 Then
            FreehandLastTick = Environment.TickCount
            Dim Half As Single = If(MyTopForm.ZigZagByStitchesPerMinuteVariableWidthMenu.Checked, Travel, Length) / 2 * If(IsOdd(Count), 1, -1)
            If MyTopForm.FreeHandByTimeMenu.Checked Then Half = 0 Else MultiStepIndex = Min(MultiStepIndex + 1, 3)
            AddPathPoint(g, New PointF(p.X - (p.Y - FreehandCentre.Y) / Travel * Half, p.Y + (p.X - FreehandCentre.X) / Travel * Half), "EndPoint")
            FreehandCentre = p
        End If
        If g.PathPoints.Count > Count Then DrawJustObjects(False)
    End Sub

    ''' <summary>
    ''' Adds MyCurrentGraphObject to the document and saves undo.
    ''' </summary>
    Private Sub AddCurrentGraphic()
        MyGraphicObjects.Add(MyCurrentGraphObject)
        MyCurrentGraphObject = Nothing
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' A closed curve of four Bézier segments about Centre through Rim.
    ''' </summary>
    Public Sub AddCircle(ByVal Centre As PointF, ByVal Rim As PointF)
        Dim r As Single = Distance(Centre, Rim), K As Single = 0.5523
        Dim u() As Single = {1, 0, 1, K, K, 1, 0, 1, -K, 1, -1, K, -1, 0, -1, -K, -K, -1, 0, -1, K, -1, 1, -K, 1, 0}
        CreateNewGraphObject()
        For i = 0 To 12
            AddPathPoint(MyCurrentGraphObject, New PointF(Centre.X + u(2 * i) * r, Centre.Y + u(2 * i + 1) * r), If(i Mod 3 = 0, "EndPoint", "ControlPoint"))
        Next
        MyCurrentGraphObject.Closed = True
        AddCurrentGraphic()
    End Sub

    ''' <summary>
    ''' The four Bézier points of the segment starting at end point i; a line gets its controls at a
    ''' third and two thirds, so the same formulas serve both.
    ''' </summary>
    Private Function SegmentPoints(ByVal g As GraphicOject, ByVal i As Integer) As PointF()
        Dim P = Function(k As Integer) g.PathPoints(k Mod g.PathPoints.Count)
        If g.PointTypes((i + 1) Mod g.PathPoints.Count) = "ControlPoint" Then Return {P(i), P(i + 1), P(i + 2), P(i + 3)}
        Return {P(i), ReturnPoint(P(i), P(i + 1), 1 / 3), ReturnPoint(P(i), P(i + 1), 2 / 3), P(i + 1)}
    End Function

    Private Function BezierPoint(ByVal s() As PointF, ByVal t As Single) As PointF
        Dim a = ReturnPoint(s(0), s(1), t), b = ReturnPoint(s(1), s(2), t), c = ReturnPoint(s(2), s(3), t)
        Return ReturnPoint(ReturnPoint(a, b, t), ReturnPoint(b, c, t), t)
    End Function

    ''' <summary>
    ''' The start index of every segment of g, with the one back to the first point of a closed
    ''' curve whose last point is elsewhere (as CreatePaths draws it).
    ''' </summary>
    Private Function SegmentStarts(ByVal g As GraphicOject) As List(Of Integer)
        Dim Starts As New List(Of Integer), i As Integer = 0, n As Integer = g.PathPoints.Count
        While i < n - If(g.Closed AndAlso n > 1 AndAlso g.PathPoints.Last <> g.PathPoints(0), 0, 1)
            Starts.Add(i)
            i += If(g.PointTypes((i + 1) Mod n) = "ControlPoint", 3, 1)
        End While
        Return Starts
    End Function

    ''' <summary>
    ''' The visible graphic nearest p within 10 pixels, with the segment and parameter t of the
    ''' nearest point on it.
    ''' </summary>
    Private Function PickCurve(ByVal p As PointF, ByRef Segment As Integer, ByRef t As Single) As GraphicOject
        Dim Best As Single = 10 / CurrentZoomValue, Found As GraphicOject = Nothing
        For Each g In MyGraphicObjects.Where(Function(x) Not x.Hide)
            For Each i In SegmentStarts(g)
                Dim s() As PointF = SegmentPoints(g, i)
                For k = 0 To 200
                    Dim d As Single = Distance(BezierPoint(s, k / 200), p)
                    If d <= Best Then Best = d : Found = g : Segment = i : t = k / 200
                Next
            Next
        Next
        Return Found
    End Function

    ''' <summary>
    ''' Adds an end point on the clicked segment without changing the shape: at the click, or at
    ''' Fraction of the segment when Fraction is 0 to 1. Manual satin outlines are split alike.
    ''' </summary>
    Public Sub AddPointOnCurve(ByVal p As PointF, ByVal Fraction As Single)
        Dim i As Integer, t As Single
        Dim g As GraphicOject = PickCurve(p, i, t)
        If g Is Nothing Then Exit Sub
        If Fraction >= 0 Then t = Fraction
        Dim Targets As New List(Of GraphicOject) From {g}
        If g.TypeOfStichLine = "Satin" And g.SatinManual Then Targets.AddRange(g.ChildGraphic.Take(2))
        For Each h In Targets
            Dim s() As PointF = SegmentPoints(h, i)
            Dim a = ReturnPoint(s(0), s(1), t), b = ReturnPoint(s(1), s(2), t), c = ReturnPoint(s(2), s(3), t)
            Dim d = ReturnPoint(a, b, t), f = ReturnPoint(b, c, t)
            If h.PointTypes((i + 1) Mod h.PathPoints.Count) = "ControlPoint" Then
                h.PathPoints(i + 1) = a : h.PathPoints(i + 2) = c
                AddPathPoint(h, f, "ControlPoint", i + 2)
                AddPathPoint(h, ReturnPoint(d, f, t), "EndPoint", i + 2)
                AddPathPoint(h, d, "ControlPoint", i + 2)
            Else
                AddPathPoint(h, ReturnPoint(d, f, t), "EndPoint", i + 1)
            End If
            h.PathNeedsUpdate = True : h.StichesNeedUpdate = True
        Next
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Makes the control points either side of the end point nearest p collinear with it, keeping
    ''' their distances, and ties them (NodeSnaps Type "Tangent", old places in EqListX/Y); or
    ''' frees a tied point and puts its control points back.
    ''' </summary>
    Public Sub MakeOrRemoveTangent(ByVal p As PointF, ByVal Make As Boolean)
        For Each g In MyGraphicObjects.Where(Function(x) Not x.Hide)
            For i = 0 To g.PathPoints.Count - 1
                If g.PointTypes(i) <> "EndPoint" Or Distance(g.PathPoints(i), p) > 10 / CurrentZoomValue Then Continue For
                Dim n As Integer = g.PathPoints.Count, a As Integer = i - 1, b As Integer = i + 1
                If g.Closed And (i = 0 Or i = n - 1) Then a = n - 2 : b = 1
                If a < 0 OrElse b >= n OrElse g.PointTypes(a) <> "ControlPoint" OrElse g.PointTypes(b) <> "ControlPoint" Then Exit Sub
                Dim Tie As NodeSnapsClass = g.NodeSnaps(i)
                If Make Then
                    Dim Span As Single = Distance(g.PathPoints(a), g.PathPoints(b))
                    If Span = 0 Then Exit Sub
                    Tie.Type = "Tangent"
                    Tie.EqListX = New List(Of String) From {g.PathPoints(a).X, g.PathPoints(b).X}
                    Tie.EqListY = New List(Of String) From {g.PathPoints(a).Y, g.PathPoints(b).Y}
                    Dim ux As Single = (g.PathPoints(b).X - g.PathPoints(a).X) / Span, uy As Single = (g.PathPoints(b).Y - g.PathPoints(a).Y) / Span
                    Dim la As Single = Distance(g.PathPoints(a), g.PathPoints(i)), lb As Single = Distance(g.PathPoints(b), g.PathPoints(i))
                    g.PathPoints(a) = New PointF(g.PathPoints(i).X - ux * la, g.PathPoints(i).Y - uy * la)
                    g.PathPoints(b) = New PointF(g.PathPoints(i).X + ux * lb, g.PathPoints(i).Y + uy * lb)
                ElseIf Tie.Type = "Tangent" Then
                    Tie.Type = ""
                    g.PathPoints(a) = New PointF(Val(Tie.EqListX(0)), Val(Tie.EqListY(0)))
                    g.PathPoints(b) = New PointF(Val(Tie.EqListX(1)), Val(Tie.EqListY(1)))
                    Tie.EqListX.Clear() : Tie.EqListY.Clear()
                Else
                    Exit Sub
                End If
                g.PathNeedsUpdate = True : g.StichesNeedUpdate = True
                UpdateUndoBuffer()
                Exit Sub
            Next
        Next
    End Sub

    ''' <summary>
    ''' Adds a copy of the curve nearest p, it and its children moved Offset sideways (OffsetPoints).
    ''' </summary>
    Public Sub OffsetCurve(ByVal p As PointF, ByVal Offset As Single)
        Dim Graphic As GraphicOject = PickCurve(p, 0, 0)
        If Graphic Is Nothing Then Exit Sub
        MyCurrentGraphObject = CopyClass(Graphic)
        For Each g In {MyCurrentGraphObject}.Concat(MyCurrentGraphObject.ChildGraphic)
            g.InitializeNonSerialiableComponents()
            Dim Old As New List(Of PointF)(g.PathPoints), Q As List(Of PointF) = g.PathPoints
            OffsetPoints(g, Offset, g.Closed)
            ' A Bézier keeps the directions of its control points, their distances scaled as its chord.
            For Each i In SegmentStarts(g).Where(Function(k) g.PointTypes(k + 1) = "ControlPoint")
                Dim s As Single = Distance(Q(i), Q(i + 3)) / Distance(Old(i), Old(i + 3))
                Q(i + 1) = New PointF(Q(i).X + (Old(i + 1).X - Old(i).X) * s, Q(i).Y + (Old(i + 1).Y - Old(i).Y) * s)
                Q(i + 2) = New PointF(Q(i + 3).X + (Old(i + 2).X - Old(i + 3).X) * s, Q(i + 3).Y + (Old(i + 2).Y - Old(i + 3).Y) * s)
            Next
        Next
        MyCurrentGraphObject.Selected = False
        AddCurrentGraphic()
    End Sub

    ''' <summary>
    ''' Treats the visible curves as the walls of a maze on a 1 mm grid and adds the shortest route
    ''' from Start to Finish (MazeSolver) as a new line.
    ''' </summary>
    Public Sub SolveMaze(ByVal Start As PointF, ByVal Finish As PointF)
        Const Cell As Single = 10
        Dim Walls = MyGraphicObjects.Where(Function(x) Not x.Hide).ToList
        Dim All As New List(Of PointF) From {Start, Finish}
        For Each g In Walls : All.AddRange(g.PathPoints) : Next
        Dim X0 As Single = All.Min(Function(q) q.X) - Cell, Y0 As Single = All.Min(Function(q) q.Y) - Cell
        Dim M(CInt((All.Max(Function(q) q.Y) - Y0) / Cell) + 1, CInt((All.Max(Function(q) q.X) - X0) / Cell) + 1) As Integer
        For Each g In Walls
            For Each i In SegmentStarts(g)
                Dim s() As PointF = SegmentPoints(g, i)
                Dim Steps As Integer = CInt((Distance(s(0), s(1)) + Distance(s(1), s(2)) + Distance(s(2), s(3))) / (Cell / 4)) + 1
                For k = 0 To Steps
                    Dim q As PointF = BezierPoint(s, k / Steps)
                    M(CInt((q.Y - Y0) / Cell), CInt((q.X - X0) / Cell)) = 1
                Next
            Next
        Next
        Dim Route As New List(Of Point)
        Dim Solver As New MazeSolverModule.MazeSolver(M)
        Solver.GetSolvedPath(CInt((Start.X - X0) / Cell), CInt((Start.Y - Y0) / Cell), CInt((Finish.X - X0) / Cell), CInt((Finish.Y - Y0) / Cell), Route)
        If Route.Count = 0 Then MsgBox("There is no way through the maze.") : Exit Sub
        CreateNewGraphObject()
        Dim Pts As List(Of PointF) = MyCurrentGraphObject.PathPoints
        For Each c In Route
            Dim q As New PointF(X0 + c.X * Cell, Y0 + c.Y * Cell)
            ' A step in the same direction as the one before moves the last point instead.
            If Pts.Count > 1 AndAlso (q.X - Pts.Last.X) * (Pts.Last.Y - Pts(Pts.Count - 2).Y) = (q.Y - Pts.Last.Y) * (Pts.Last.X - Pts(Pts.Count - 2).X) Then Pts(Pts.Count - 1) = q Else AddPathPoint(MyCurrentGraphObject, q, "EndPoint")
        Next
        AddCurrentGraphic()
    End Sub
End Class
End Namespace
