Imports System.Math
Imports System.Drawing.Drawing2D

Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl

    ' The mouse position the last drag step saw, the handle hovered last, and whether the button
    ' travelled since it went down (a drag, not a click).
    Private LastDragPoint As Point
    Private LastHoverHandle As String = ""
    Private Dragged As Boolean

#Region "Mouse points"
    ''' <summary>
    ''' Sets CurrentMousePoint (screen; snapped to end points while Ctrl is held, kept level or
    ''' upright with Shift while creating), its design point, and that point on the grid when
    ''' SnapToHoopMenu is checked (SnapDistance in grid units), else the design point itself; while
    ''' drawing with SnapToStitchMarkerMenu checked, the stitch guide marker point instead.
    ''' </summary>
    Public Sub SetMousePoints(ByVal Location As Point)
        CurrentMousePoint = New PointF(Location.X, Location.Y)
        If IsControlKeyPressed() And (CurrentMode <> "Creating" Or MyCurrentGraphObject IsNot Nothing) Then SnapToPointsUsingGraphicsPaths()
        If CurrentMode = "Creating" AndAlso ModifierKeys = Keys.Shift AndAlso MyCurrentGraphObject IsNot Nothing AndAlso MyCurrentGraphObject.PathPoints.Count > 0 Then SnapToPoints()
        CurrentTransformedMousePoint = New PointF((CurrentMousePoint.X - CanvasStartX) / CurrentZoomValue, (CurrentMousePoint.Y - CanvasStartY) / CurrentZoomValue)
        CurrentSnapToGridTransformedMousePoint = CurrentTransformedMousePoint
        If StartUp.MyTopForm.SnapToHoopMenu.Checked Then
            Dim S As Single = GridUnit() * AppSettings.Grid.SnapDistance
            CurrentSnapToGridTransformedMousePoint = New PointF(CSng(Round(CurrentTransformedMousePoint.X / S) * S), CSng(Round(CurrentTransformedMousePoint.Y / S) * S))
        End If
        Dim M As PointF
        If StartUp.MyTopForm.SnapToStitchMarkerMenu.Checked AndAlso GuideMarkerPoint(M) Then CurrentSnapToGridTransformedMousePoint = M
    End Sub

    ' Arrow keys nudge the selection instead of moving the focus on.
    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Return ((keyData And Keys.KeyCode) >= Keys.Left And (keyData And Keys.KeyCode) <= Keys.Down) Or MyBase.IsInputKey(keyData)
    End Function
#End Region

#Region "Mouse down and move"
    Private Sub InputMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        LastDragPoint = e.Location
        Dragged = False
        Focus()
        If e.Button <> MouseButtons.Left Then Exit Sub
        SetMousePoints(e.Location)
        If CurrentMode <> "ModifyPoints" Then ManualSatinPointSelected = False
        Dim P, C, H As Integer, IsChild As Boolean
        Select Case CurrentMode
            Case "Pan", "MoveGraphic"
                MoveActivated = True
            Case "MoveSelectedPoints"
                MoveActivated = MultiPointIndexes.Count > 0 AndAlso IsOverWhichCurveAndHandle(Me, P, C, H, IsChild)
            Case "ModifyPoints"
                ' A path point of a manual satin keeps the inside/outside choice made on it from the
                ' right-click menu (HandleRightMouseClick tags 1-3).
                MoveActivated = IsOverWhichCurveAndHandle(Me, P, C, H, IsChild) AndAlso Not CheckIfAnObject(P)
                If Not MoveActivated Then Exit Sub
                If Not (ManualSatinPointSelected And P = MultiStepParentCurve1 And H = MultiStepHandle1) Then
                    MultiStepParentCurve1 = P : MultiStepChildCurve1 = C : MultiStepHandle1 = H : MultiStepIsChild1 = IsChild
                End If
                ManualSatinPointSelected = MyGraphicObjects(P).SatinManual And Not IsChild
        End Select
    End Sub

    Private Sub InputMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        LastTransformedMousePoint = CurrentTransformedMousePoint
        Dim LastSnapPoint As PointF = CurrentSnapToGridTransformedMousePoint
        SetMousePoints(e.Location)
        ' The readout is in design units with Y upwards, as MoveByDimensionForm shows positions.
        StartUp.MyTopForm.XPosStatusBar.Text = "X: " & Format(CurrentSnapToGridTransformedMousePoint.X, "0")
        StartUp.MyTopForm.YPosStatusBar.Text = "Y: " & Format(-CurrentSnapToGridTransformedMousePoint.Y, "0")
        Dim DX As Integer = e.X - LastDragPoint.X, DY As Integer = e.Y - LastDragPoint.Y
        LastDragPoint = e.Location
        If e.Button <> MouseButtons.None And (Abs(e.X - DragDownPoint.X) > 2 Or Abs(e.Y - DragDownPoint.Y) > 2) Then Dragged = True
        If e.Button = MouseButtons.Right Or (CurrentMode = "Pan" And MoveActivated And e.Button = MouseButtons.Left) Then
            If DX = 0 And DY = 0 Then Exit Sub
            CanvasStartX += DX
            CanvasStartY += DY
            If e.Button = MouseButtons.Right Then RightMousePanJustOccured = True
            UpdateGraphicsNow()
            Exit Sub
        End If
        Dim Left As Boolean = e.Button = MouseButtons.Left And MoveActivated
        Select Case CurrentMode
            Case "Creating", "CreatingColumn", "AddingSectionStartPath", "AddingJumpAnchorPoints"
                DrawJustObjects(True)
                Exit Sub
            Case "FreeRotate", "ScaleUsingTwoPoints"
                If MultiStepIndex = 2 Then TurnOrScaleSelection()
            Case "MoveGraphic"
                If Left Then
                    Dim M As New Matrix
                    M.Translate(CurrentSnapToGridTransformedMousePoint.X - LastSnapPoint.X, CurrentSnapToGridTransformedMousePoint.Y - LastSnapPoint.Y)
                    TransformSelection(M)
                End If
            Case "ModifyPoints"
                If Left Then DragHandle()
            Case "MoveSelectedPoints"
                If Left Then
                    MoveSelectedPoints()
                    DrawJustObjects(True)
                End If
            Case "AddCurveBefore", "AddLineBefore", "AddLineAfter", "AddCurveAfter"
                ' Step 1 of the insert routines: the new point follows the mouse until the next click.
                If MultiStepIndex = 1 Then
                    Dim G As GraphicOject = MyGraphicObjects(MultiStepParentCurve1), Q As PointF = CurrentSnapToGridTransformedMousePoint
                    G.PathPoints(MultiStepHandle1) = Q
                    If G.TypeOfStichLine = "Satin" And G.SatinManual Then
                        G.ChildGraphic(0).PathPoints(MultiStepHandle1) = New PointF(Q.X + InsideOffsetX, Q.Y + InsideOffsetY)
                        G.ChildGraphic(1).PathPoints(MultiStepHandle1) = New PointF(Q.X + OutsideOffsetX, Q.Y + OutsideOffsetY)
                    End If
                    G.PathNeedsUpdate = True
                    DrawJustObjects(True)
                End If
        End Select
        ' The handle under the cursor is highlighted by the redraw; redraw only when it changes.
        If StartUp.MyTopForm.IsOverHighlightedActive Then
            Dim P, C, H As Integer, IsChild As Boolean, Hover As String = ""
            If IsOverWhichCurveAndHandle(Me, P, C, H, IsChild) Then Hover = P & "," & C & "," & H & IsChild
            If Hover <> LastHoverHandle Then DrawJustObjects(True)
            LastHoverHandle = Hover
        End If
    End Sub

    ' Moves the picked point; an end point carries its control points, and a control point beside a
    ' tangent end point turns the opposite control point with it.
    Private Sub DragHandle()
        Dim G As GraphicOject = MyGraphicObjects(MultiStepParentCurve1)
        Dim Part As GraphicOject = If(MultiStepIsChild1, G.ChildGraphic(MultiStepChildCurve1), G)
        Dim H As Integer = MultiStepHandle1, Old As PointF = Part.PathPoints(H), Q As PointF = CurrentSnapToGridTransformedMousePoint
        Part.PathPoints(H) = Q
        For Each k In {H - 1, H + 1}
            If k < 0 Or k >= Part.PathPoints.Count Then Continue For
            If Part.PointTypes(H) = "EndPoint" And Part.PointTypes(k) = "ControlPoint" Then
                Part.PathPoints(k) = AddPoints(Part.PathPoints(k), Old, Q)
            ElseIf Part.PointTypes(H) = "ControlPoint" And Part.PointTypes(k) = "EndPoint" AndAlso Part.NodeSnaps(k).Type = "Tangent" Then
                Dim o As Integer = 2 * k - H
                If o >= 0 And o < Part.PathPoints.Count AndAlso Part.PointTypes(o) = "ControlPoint" Then
                    DXY(1) = Part.PathPoints(k)
                    Part.PathPoints(o) = RotateTangentPoints(Old, Part.PathPoints(o))
                End If
            End If
        Next
        G.PathNeedsUpdate = True
        Part.PathNeedsUpdate = True
        DrawJustObjects(True)
    End Sub

    ' After two picks the selection turns (FreeRotate) or scales (ScaleUsingTwoPoints) about pick 1
    ' so that pick 2, held in LastHandlePoint, follows the mouse.
    Private Sub TurnOrScaleSelection()
        Dim Part As GraphicOject = MyGraphicObjects(MultiStepParentCurve1)
        If MultiStepIsChild1 Then Part = Part.ChildGraphic(MultiStepChildCurve1)
        Dim Pivot As PointF = Part.PathPoints(MultiStepHandle1), Q As PointF = CurrentSnapToGridTransformedMousePoint
        Dim M As New Matrix
        If CurrentMode = "FreeRotate" Then
            Dim Angle As Single = CSng((Atan2(Q.Y - Pivot.Y, Q.X - Pivot.X) - Atan2(LastHandlePoint.Y - Pivot.Y, LastHandlePoint.X - Pivot.X)) * 180 / PI)
            M.RotateAt(Angle, Pivot)
            For Each G In MyGraphicObjects.Where(Function(X) X.Selected And Not X.ConstructionLine And X.TypeOfStichLine = "Fill")
                G.Angle -= Angle
            Next
        Else
            Dim Before As Single = Distance(Pivot, LastHandlePoint)
            If Before = 0 Then Exit Sub
            Dim F As Single = Distance(Pivot, Q) / Before
            M.Translate(Pivot.X, Pivot.Y)
            M.Scale(F, F)
            M.Translate(-Pivot.X, -Pivot.Y)
        End If
        LastHandlePoint = Q
        TransformSelection(M)
    End Sub

    ' Applies M to the path, jump anchors and children of every selected graphic that is not a
    ' construction line, and redraws.
    Private Sub TransformSelection(ByVal M As Matrix)
        For Each G In MyGraphicObjects.Where(Function(X) X.Selected And Not X.ConstructionLine)
            For Each Part In {G}.Concat(G.ChildGraphic)
                Dim Pts() As PointF = Part.PathPoints.ToArray
                If Pts.Length > 0 Then M.TransformPoints(Pts)
                Part.PathPoints = Pts.ToList
                Part.PathNeedsUpdate = True
            Next
            Dim J() As PointF = G.JumpAnchorPoints.ToArray
            If J.Length > 0 Then M.TransformPoints(J)
            G.JumpAnchorPoints = J.ToList
        Next
        DrawJustObjects(True)
    End Sub
#End Region

#Region "Left click"
    ''' <summary>
    ''' The left click (button up) by CurrentMode, with the mouse points set first. Ends the drags
    ''' begun on mouse down; the modes of CanvasControl.Tools act on mouse down instead.
    ''' </summary>
    Public Sub LeftMouseUp(ByVal e As MouseEventArgs)
        SetMousePoints(e.Location)
        LastClickMousePoint = CurrentMousePoint
        Dim Q As PointF = CurrentSnapToGridTransformedMousePoint
        Select Case CurrentMode
            Case "Creating"
                If MyCurrentGraphObject Is Nothing Then Exit Sub
                Dim Curve As Boolean = StartUp.MyTopForm.CurveMenu.Checked
                ' A line point ends a segment: a curve goes on from it.
                If Not Curve Then CurrentBiezerPoint0 = 0
                AddPathPoint(MyCurrentGraphObject, Q, NextCurvePoint(CurrentBiezerPoint0, ColumnPoints0, Q))
                If Curve Then StartUp.MyTopForm.InstructionStatusBar.Text = If(CurrentBiezerPoint0 = 3, My.Resources.CurveCreateStep1, My.Resources.CurveCreateStep2)
            Case "CreatingColumn"
                AddColumnPoint(Q)
            Case "AddingSectionStartPath", "AddingJumpAnchorPoints"
                If MyCurrentGraphObject IsNot Nothing Then AddPointsToCurrentGraphic(Q)
            Case "Image"
                ' Top left at the click, drawn at its pixel size at the present zoom.
                If MyCurrentGraphObject Is Nothing OrElse MyCurrentGraphObject.Image Is Nothing Then Exit Sub
                AddPointsToCurrentGraphic(Q)
                AddPointsToCurrentGraphic(New PointF(Q.X + MyCurrentGraphObject.Image.Width / CurrentZoomValue, Q.Y))
                StartUp.MyTopForm.DoneDrawingAddGraphicToList()
            Case "Selecting", "SelectThenEdit", "SelectThenMove", "SelectThenScale", "SelectThenRotate"
                If Is1KeyPressed() Or CurrentMode = "SelectThenEdit" Then
                    SelectItemThenEdit()
                ElseIf Is2KeyPressed() Or CurrentMode = "SelectThenMove" Then
                    SelectItemThenMove()
                ElseIf Is3KeyPressed() Or CurrentMode = "SelectThenScale" Then
                    SelectItemThenScale()
                ElseIf Is4KeyPressed() Or CurrentMode = "SelectThenRotate" Then
                    SelectItemThenRotate()
                Else
                    SelectItems()
                End If
            Case "UnSelecting"
                UnSelectItems()
            Case "Pasting", "PastingStiches"
                PasteAt(Q)
            Case "CircularPatternSelectCenter"
                AppSettings.CircularPattern.X = Q.X
                AppSettings.CircularPattern.Y = -Q.Y
                My.Forms.CircularPatternForm.ShowDialog()
            Case "Rotate"
                RotateCurve()
            Case "Scale"
                ScaleCurve()
            Case "AddHole"
                AddHole()
            Case "RemoveHole"
                RemoveHole()
            Case "AddGraphic"
                AddGraphic()
            Case "AddEmboss"
                AddEmboss()
            Case "AddUnderlay"
                AddUnderlay()
            Case "AddEndPath"
                AddEndPath()
            Case "RemoveUnderlay", "RemoveEndPath"
                RemoveChildPath(CurrentMode = "RemoveUnderlay")
            Case "AlignPointInX", "AlignPointInY", "AlignPointInXY", "AlignPointHorizontally", "AlignPointVertically", "AlignPointToGrid"
                AlignPoints()
            Case "AlignCurveInX", "AlignCurveInY", "AlignCurveInXY", "AlignCurveToGrid"
                AlignCurves()
            Case "MirrorCurveInX", "MirrorCurveInY"
                MirrorCurve()
            Case "MirrorCurveAboutTwoPoints"
                MirrorCurveAboutTwoPoints()
            Case "MirrorPointInX", "MirrorPointInY"
                MirrorPoint(CurrentMode = "MirrorPointInX")
            Case "SpacePointsEquallyVertically", "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth", "SpaceCurveEquallyVertical", "SpaceCurveEquallyHorizontal", "SpaceCurveEquallyBoth"
                GatherListOfMultiPoints()
            Case "MoveSelectedPoints", "ModifyPoints", "MoveGraphic", "Pan"
                If Not Dragged And CurrentMode = "MoveSelectedPoints" Then GatherListOfMultiPoints()
                If MoveActivated And Dragged And CurrentMode <> "Pan" Then UpdateUndoBuffer()
                MoveActivated = False
            Case "FreeRotate"
                FreeRotateCurve()
            Case "ScaleUsingTwoPoints"
                ScaleUsingTwoPoints()
            Case "AddCurveBefore"
                InsertCurveBefore()
            Case "AddLineAfter"
                AddLineAfter()
            Case "AddLineBefore"
                ' AddLineAfter leaves two equal points and moves the later one; here the earlier moves.
                Dim Step0 As Boolean = MultiStepIndex = 0
                AddLineAfter()
                If Step0 And MultiStepIndex = 1 Then MultiStepHandle1 -= 1
            Case "AddCurveAfter"
                AddCurveAfter()
            Case "DeleteLine"
                RemoveLine()
            Case "JoinCurves"
                Dim i As Integer = GraphicUnderMouse()
                If i < 0 Then Exit Select
                If MultiStepIndex = 0 Then
                    MultiStepParentCurve1 = i
                    MultiStepIndex = 1
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.JoinCurvesStep2
                Else
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.JoinCurvesStep1
                    JoinTheseTwoCurves(MultiStepParentCurve1, i)
                End If
            Case "SplitCurves"
                SplitCurve()
            Case "ReversePointOrder"
                Dim i As Integer = GraphicUnderMouse()
                If i >= 0 Then ReversePointOrder(i)
            Case "ReverseInsideOutside"
                Dim i As Integer = GraphicUnderMouse()
                If i >= 0 AndAlso MyGraphicObjects(i).ChildGraphic.Count > 1 Then ReverseInsideOutsideOrder(i)
            Case Else
                Exit Sub
        End Select
        DrawJustObjects(True)
    End Sub

    ''' <summary>
    ''' The type of the next curve point, advancing Position (0 or 3 end point, 1 and 2 control
    ''' points) and Pending, the points of the segment being drawn, as DeleteLastPointLineOrCurve
    ''' rebuilds them.
    ''' </summary>
    Private Function NextCurvePoint(ByRef Position As Integer, ByVal Pending As List(Of PointF), ByVal Q As PointF) As String
        If Position = 1 Or Position = 2 Then
            Position += 1
            Pending.Add(Q)
            Return "ControlPoint"
        End If
        Position = 1
        Pending.Clear()
        Pending.Add(Q)
        Return "EndPoint"
    End Function

    ''' <summary>
    ''' Column clicks alternate inside and outside. The inside click adds the point to the centre line
    ''' and both sides, so the three stay index-parallel as DeleteLastPointLineOrCurveColumn needs; the
    ''' outside click moves the outside point there and the centre point midway.
    ''' </summary>
    Private Sub AddColumnPoint(ByVal Q As PointF)
        Dim G As GraphicOject = MyCurrentGraphObject
        If G Is Nothing Then Exit Sub
        Dim Curve As Boolean = StartUp.MyTopForm.CurveColumnMenu.Checked, Last As Integer = G.PathPoints.Count - 1
        If IsOdd(CurrentColumnPoint) Then
            Dim Inside As PointF = G.ChildGraphic(0).PathPoints(Last)
            G.ChildGraphic(1).PathPoints(Last) = Q
            G.PathPoints(Last) = New PointF((Inside.X + Q.X) / 2, (Inside.Y + Q.Y) / 2)
            CurrentBiezerPoint1 = CurrentBiezerPoint0
            If CurrentBiezerPoint1 = 1 Then ColumnPoints1.Clear()
            ColumnPoints1.Add(Q)
            StartUp.MyTopForm.InstructionStatusBar.Text = If(Curve And (CurrentBiezerPoint0 = 1 Or CurrentBiezerPoint0 = 2), My.Resources.InsideCurveColumnControlPoint, My.Resources.InsideCurveColumnEndPoint)
        Else
            G.TypeOfStichLine = "Satin"
            G.SatinManual = True
            If Not Curve Then CurrentBiezerPoint0 = 0
            Dim Type As String = NextCurvePoint(CurrentBiezerPoint0, ColumnPoints0, Q)
            For Each Part In {G, G.ChildGraphic(0), G.ChildGraphic(1)}
                AddPathPoint(Part, Q, Type)
            Next
            StartUp.MyTopForm.InstructionStatusBar.Text = If(Type = "ControlPoint", My.Resources.OutsideCurveColumnControlPoint, My.Resources.OutsideCurveColumnEndPoint)
        End If
        CurrentColumnPoint += 1
    End Sub

    ' The first graphic whose outline is under the mouse, by the test SelectItems uses; -1 for none.
    Private Function GraphicUnderMouse() As Integer
        Return MyGraphicObjects.FindIndex(Function(G) (G.PathPoints.Count < 5000 Or CurrentZoomValue < 2) AndAlso G.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen))
    End Function

    ''' <summary>
    ''' Pastes the clipboard objects ("Pasting") or stitches with their centre at Q, then goes back
    ''' to selecting.
    ''' </summary>
    Private Sub PasteAt(ByVal Q As PointF)
        Dim R As RectangleF
        If CurrentMode = "Pasting" Then
            If StartUp.MyTopForm.MyCutCopyPasteGraphic.Count = 0 Then Exit Sub
            GetCopyPasteGraphicMaxRectangle(R)
            StartUp.MyTopForm.Paste(Q.X - (R.Left + R.Right) / 2, Q.Y - (R.Top + R.Bottom) / 2)
            UpdateUndoBuffer()
        Else
            Dim S As List(Of PointF) = StartUp.MyTopForm.MyCurrentStichObject
            If S.Count = 0 Then Exit Sub
            R = PointBounds(S)
            StartUp.MyTopForm.PasteStitches(Q.X - (R.Left + R.Right) / 2, Q.Y - (R.Top + R.Bottom) / 2)
        End If
        StartUp.MyTopForm.SelectingItems()
    End Sub
#End Region

#Region "Per-mode routines"
    ''' <summary>
    ''' Mirrors the clicked handle in X (or Y) about the centre of the points of its curve.
    ''' </summary>
    Public Sub MirrorPoint(ByVal InX As Boolean)
        Dim P, C, H As Integer, IsChild As Boolean
        If Not IsOverWhichCurveAndHandle(Me, P, C, H, IsChild) OrElse CheckIfAnObject(P) OrElse MyGraphicObjects(P).ConstructionLine Then Exit Sub
        Dim Part As GraphicOject = If(IsChild, MyGraphicObjects(P).ChildGraphic(C), MyGraphicObjects(P))
        Dim Pts As List(Of PointF) = Part.PathPoints, Q As PointF = Pts(H), B As RectangleF = PointBounds(Pts)
        Pts(H) = If(InX, New PointF(B.Left + B.Right - Q.X, Q.Y), New PointF(Q.X, B.Top + B.Bottom - Q.Y))
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Takes the underlay (or end path) out of the clicked graphic and puts it back in the list as a
    ''' graphic of its own after it: the reverse of AddUnderlay / AddEndPath.
    ''' </summary>
    Public Sub RemoveChildPath(ByVal Underlay As Boolean)
        Dim i As Integer = GraphicUnderMouse()
        If i < 0 OrElse CheckIfAnObject(i) Then Exit Sub
        Dim G As GraphicOject = MyGraphicObjects(i)
        Dim k As Integer = G.ChildGraphic.FindIndex(Function(X) If(Underlay, X.IsUnderlay, X.IsEndPath))
        If k < 0 Then Exit Sub
        Dim Child As GraphicOject = G.ChildGraphic(k)
        G.ChildGraphic.RemoveAt(k)
        Child.IsUnderlay = False
        Child.IsEndPath = False
        MyGraphicObjects.Insert(i + 1, Child)
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Splits the curve at the clicked inner end point into two graphics (the reverse of
    ''' JoinTheseTwoCurves); both keep the settings and are open. Manual satin sides split alike.
    ''' </summary>
    Public Sub SplitCurve()
        Dim P, C, H As Integer, IsChild As Boolean
        If Not IsOverWhichCurveAndHandle(Me, P, C, H, IsChild) OrElse IsChild OrElse CheckIfAnObject(P) Then Exit Sub
        Dim First As GraphicOject = MyGraphicObjects(P), N As Integer = First.PathPoints.Count
        If H = 0 Or H = N - 1 OrElse First.PointTypes(H) <> "EndPoint" Then Exit Sub
        Dim Second As GraphicOject = CopyClasses.CopyClass(First)
        Second.InitializeNonSerialiableComponents()
        Dim Parts As New List(Of GraphicOject) From {First}, Copies As New List(Of GraphicOject) From {Second}
        If First.SatinManual Then
            Parts.AddRange(First.ChildGraphic.Take(2))
            Copies.AddRange(Second.ChildGraphic.Take(2))
        End If
        For j = 0 To Parts.Count - 1
            For Each L As IList In New IList() {Parts(j).PathPoints, Parts(j).PointTypes, Parts(j).NodeSnaps}
                While L.Count > H + 1
                    L.RemoveAt(H + 1)
                End While
            Next
            For Each L As IList In New IList() {Copies(j).PathPoints, Copies(j).PointTypes, Copies(j).NodeSnaps}
                For k = 1 To H
                    L.RemoveAt(0)
                Next
            Next
        Next
        First.Closed = False
        Second.Closed = False
        Second.Selected = False
        MyGraphicObjects.Insert(P + 1, Second)
        UpdateUndoBuffer()
    End Sub
#End Region

End Class
End Namespace
