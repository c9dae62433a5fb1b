Imports System.Threading
Imports System.Drawing.Drawing2D

Namespace QuadaFen
Partial Public Class TopForm

    ''' <summary>Unchecks every tool-mode item; the display toggles keep their state.</summary>
    Public Sub DeselectToolBoxes()
        ' The array mixes menu items and tool-strip buttons, so it is typed Object and Checked is
        ' set late-bound. An item left off this list keeps its check when another mode starts.
        For Each Item As Object In New Object() {LineMenu, CurveMenu, SelectMenu, PanMenu, UnselectMenu, LineColumnMenu, CurveColumnMenu,
                AlignPointXMenu, AlignPointYMenu, AlignPointXYMenu, AlignPointToGridMenu, MirrorPointInXMenu, MirrorPointInYMenu,
                ReversePointOrderMenu, ReverserPointOrderTabletMenu, MakePointsHorizontalMenu, MakePointsVerticalMenu,
                SpaceSelectedPointsMenu, SpaceSelectPointsHorizontalMenu, SpaceSelectedPointsVerticalMenu, SpaceSelectedPointsBothMenu,
                MoveSelectedPixelsMenu, AlignCurvesXMenu, AlignCurvesYMenu, AlignCurvesXYMenu, AlignCurveToGridMenu, SpaceCurvesEquallyMenu,
                SpaceCurveEquallyHorizontalMenu, SpaceCurveEquallyVerticalMenu, SpaceCurveEquallyBothMenu, Rotate90Menu, Rotate180Menu,
                Rotate270Menu, RotateAtThisAngleMenu, RotateClickHereWhenDoneButton, ScaleThisAmountMenu, AboutCenterClickHereWhenDoneMenu,
                AboutOriginClickHereWhenReadyMenu, JoinCurvesMenu, JoinCurvesTabletButton, SplitCurvesMenu, SplitCurvesTabletButton,
                AddHoleToolStripMenu, RemoveHoleToolStripMenu, AddUnderlayOrStartPathMenu, RemoveUnderlayMenu, AddEndPathMenu, RemoveEndPathMenu,
                PasteAtMouseClickMenuItem, PasteStitchesToNewPathAtMouseClickMenu, ModifyPointsMenu, EditPointsQuickMenu, MoveGraphicMenu,
                ScaleUsingTwoPointsMenu, ScaleUsingTwoPointsTabletButton, FreeRotateMenu, RotateUsingTwoPointsTabletButton,
                DeleteLineOrCurveBeforeMenu, AddLineBeforeMenu, AddCurveBeforeMenu, AddLineAfterMenu, AddCurveAfterMenu, MirrorCurveInXMenu,
                MirrorCurveInYMenu, MirrorCurveAboutTwoPointsMenu, SwapInsideOutsideSatinLineMenu, SwapInsideAndOutsideSatinMenu,
                AddGraphicMenu, RemoveGraphicMenu, CircleMenu, FreeHandByLengthMenu, FreeHandByTimeMenu, ZigZagByStitchesPerMinuteFixedWidthMenu,
                ZigZagByStitchesPerMinuteVariableWidthMenu, MakeTangentMenu, RemoveTangentMenu, OffsetCurveMenu, PickAPointOnCurveMenu,
                PickAPointOnCurveTabletMenu, PickAPercentagePointOnCurveMenuItem, MazeToolStripMenuItem,
                AddEmbossToolStripMenuItem, RemoveEmbossToolStripMenuItem, SelectThenEditMenu, SelectThenMoveMenu, SelectThenScaleMenu, SelectThenRotateMenu}
            Item.Checked = False
        Next
        ' This clears the hover-highlight flag that EnterMode switches on.
        IsOverHighlightedActive = False
        ' The guard is needed because this also runs when no document is open.
        If Not IsNothing(MyNewCurrentDocument) Then MyNewCurrentDocument.OrderGraphicObjectsButton.Checked = False
    End Sub

    ''' <summary>Back to select mode; the selection is kept.</summary>
    Public Sub SelectingItems()
        ' Deselecting comes first, so SelectMenu ends up the only checked tool.
        DeselectToolBoxes()
        SelectMenu.Checked = True
        InstructionStatusBar.Text = My.Resources.BlankString
        ' With no document, MyNewCurrentDocument is Nothing; the exception is swallowed and only
        ' the menus and status text change.
        Try
            ' Setting MultiStepIndex to 0 restarts any multi-click operation from its first step.
            MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = "Selecting"
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub UnSelectingItems()
        EnterMode("UnSelecting", My.Resources.BlankString, UnselectMenu)
    End Sub

    Public Sub LineColumnButtonMode()
        ColumnButtonMode(LineColumnMenu)
    End Sub

    Public Sub CurveColumnButtonMode()
        ColumnButtonMode(CurveColumnMenu)
    End Sub

    ''' <summary>Starts a column (centre line plus inside and outside child) unless one is being drawn.</summary>
    Private Sub ColumnButtonMode(ByVal ToolButton As ToolStripButton)
        Try
            Dim Canvas As CanvasControl = MyNewCurrentDocument.MyCanvasControl
            ' Re-entering while a column is being drawn keeps its points and counters and only
            ' refreshes the checked button and prompt. Switching between line and curve column in
            ' mid-drawing therefore continues the same column.
            If Canvas.CurrentMode <> "CreatingColumn" Then
                ' An ordinary drawing in progress is finished first, so it is added rather than
                ' replaced by the new object.
                If Canvas.CurrentMode = "Creating" Then DoneDrawingAddGraphicToList()
                UnselectAll()
                ' Fresh point lists and all three counters at 0 make the new column start from its
                ' first point.
                Canvas.ColumnPoints0 = New List(Of PointF)
                Canvas.ColumnPoints1 = New List(Of PointF)
                Canvas.CurrentBiezerPoint0 = 0
                Canvas.CurrentBiezerPoint1 = 0
                Canvas.CurrentColumnPoint = 0
                Canvas.CreateNewGraphObject()
                ' The loop tops the new object up to two children, whatever CreateNewGraphObject
                ' added. More than two are left as they are.
                Do While Canvas.MyCurrentGraphObject.ChildGraphic.Count < 2
                    Canvas.MyCurrentGraphObject.ChildGraphic.Add(New GraphicOject)
                Loop
            End If
            DeselectToolBoxes()
            ToolButton.Checked = True
            ' The parity of CurrentColumnPoint picks the prompt: point 0 asks for the inside,
            ' point 1 for the outside, point 2 for the inside again.
            Dim Outside As Boolean = IsOdd(Canvas.CurrentColumnPoint)
            ' The control-point prompt appears only for the curve column while CurrentBiezerPoint0
            ' is 1 or 2. Every other value gives the end-point prompt.
            If ToolButton Is CurveColumnMenu And (Canvas.CurrentBiezerPoint0 = 1 Or Canvas.CurrentBiezerPoint0 = 2) Then
                InstructionStatusBar.Text = If(Outside, My.Resources.OutsideCurveColumnControlPoint, My.Resources.InsideCurveColumnControlPoint)
            Else
                InstructionStatusBar.Text = If(Outside, My.Resources.OutsideCurveColumnEndPoint, My.Resources.InsideCurveColumnEndPoint)
            End If
            Canvas.CurrentMode = "CreatingColumn"
            Canvas.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Adds the object being drawn to the document; nothing happens when none is drawn.</summary>
    Public Sub DoneDrawingAddGraphicToList()
        Try
            Dim Canvas As CanvasControl = MyNewCurrentDocument.MyCanvasControl
            Dim Graphic As GraphicOject = Canvas.MyCurrentGraphObject
            ' With no current object nothing is added, and SelectingItems is not called either.
            If IsNothing(Graphic) Then Exit Sub
            ' The object is cleared before the count test, so a drawing that is too short is
            ' dropped, not left half-made.
            Canvas.MyCurrentGraphObject = Nothing
            ' At least two path points are needed. A single click leaves one point, and that
            ' object is discarded.
            If Graphic.PathPoints.Count > 1 Then
                Canvas.MyGraphicObjects.Add(Graphic)
                Canvas.UpdateUndoBuffer()
            End If
            ' Every finished drawing returns to select mode, which is why
            ' DoneAddgraphicToListAndStartANewGraphic re-enters the tool afterwards.
            SelectingItems()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub DoneAddgraphicToListAndStartANewGraphic()
        ' The tool states are read before DoneDrawingAddGraphicToList, because its call to
        ' SelectingItems unchecks them all.
        Dim WasLine As Boolean = LineMenu.Checked, WasCurve As Boolean = CurveMenu.Checked
        Dim WasLineColumn As Boolean = LineColumnMenu.Checked, WasCurveColumn As Boolean = CurveColumnMenu.Checked
        ' FirstOrDefault returns the first checked freehand or zigzag item, or Nothing when none
        ' is checked.
        Dim Freehand As ToolStripMenuItem = {FreeHandByLengthMenu, FreeHandByTimeMenu, ZigZagByStitchesPerMinuteFixedWidthMenu, ZigZagByStitchesPerMinuteVariableWidthMenu}.FirstOrDefault(Function(Item) Item.Checked)
        DoneDrawingAddGraphicToList()
        ' Clicking the remembered item re-enters its mode through its own Click handler.
        If Freehand IsNot Nothing Then Freehand.PerformClick()
        If WasLine Then LineButtonMode()
        If WasCurve Then CurveButtonMode()
        ' After the finish CurrentMode is "Selecting", so ColumnButtonMode starts a fresh column
        ' instead of continuing the old one.
        If WasLineColumn Then LineColumnButtonMode()
        If WasCurveColumn Then CurveColumnButtonMode()
    End Sub

    ''' <summary>The mode-entry template of TopForm.PointsCurves.vb and TopForm.SpaceAlignGroup.vb: check the items, reset the steps, set the mode.</summary>
    Private Sub EnterMode(ByVal Mode As String, ByVal Instruction As String, ByVal ParamArray Items() As Object)
        Try
            DeselectToolBoxes()
            ' Several items can be checked together, such as a menu item and its tablet-button
            ' twin, so both show the active mode.
            For Each Item As Object In Items
                Item.Checked = True
            Next
            ' The hover highlight is on in these modes; DeselectToolBoxes switches it off again.
            IsOverHighlightedActive = True
            MyNewCurrentDocument.MyCanvasControl.MultiStepIndex = 0
            ' The group id is reset along with the step index, so no part of an unfinished earlier
            ' operation carries into the new mode.
            MyNewCurrentDocument.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            MyNewCurrentDocument.MyCanvasControl.CurrentMode = Mode
            InstructionStatusBar.Text = Instruction
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ModifyPoints()
        EnterMode("ModifyPoints", My.Resources.BlankString, ModifyPointsMenu, EditPointsQuickMenu)
    End Sub

    Public Sub MoveGraphic()
        EnterMode("MoveGraphic", My.Resources.BlankString, MoveGraphicMenu)
        Try
            ' This runs after EnterMode, so every entry into move mode starts with MoveActivated
            ' False.
            MyNewCurrentDocument.MyCanvasControl.MoveActivated = False
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ScaleUsingTwoPoints()
        EnterMode("ScaleUsingTwoPoints", My.Resources.ScaleTwoPointStep1, ScaleUsingTwoPointsMenu, ScaleUsingTwoPointsTabletButton)
    End Sub

    Public Sub FreeRotate()
        EnterMode("FreeRotate", My.Resources.FreeRotateStep1, FreeRotateMenu, RotateUsingTwoPointsTabletButton)
    End Sub

    Public Sub DeleteLine()
        EnterMode("DeleteLine", My.Resources.BlankString, DeleteLineOrCurveBeforeMenu)
    End Sub

    Public Sub AddLineBefore()
        EnterMode("AddLineBefore", My.Resources.InsertLineBeforeStep1, AddLineBeforeMenu)
    End Sub

    Public Sub AddCurveBefore()
        EnterMode("AddCurveBefore", My.Resources.BlankString, AddCurveBeforeMenu)
    End Sub

    Public Sub UpdateShowHideStitchesMenu()
        ' The shown image is copied from whichever entry matches the current check state of
        ' StichLinesMenu.
        ShowOrHideStitchesMenu.Image = If(StichLinesMenu.Checked, ShowStitchesMenu.Image, HideStitchesMenu.Image)
    End Sub

    Public Sub UpdateStitchMarkerQuickMenu()
        SnapToMarkerQuickMenu.Image = If(StitchDistanceGuideMarkerMenu.Checked, SnapToMarkerOnMenu.Image, SnapToMarkerOffMenu.Image)
    End Sub

    Public Sub TurnQuickEditOnAndOff()
        QuickEditBoxMenu.Checked = Not QuickEditBoxMenu.Checked
        ' The tablet item copies the main item's new state, so the two never disagree.
        QuickEditBoxTabletMenu.Checked = QuickEditBoxMenu.Checked
        Try
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Renders the stitches shaded (dark at each needle point) on a background thread, then puts the
    ''' picture on the canvas. Callers wait on the thread from the UI thread, so it only posts back.
    ''' </summary>
    Public Sub SetAndDraw3DView()
        Try
            Dim Canvas As CanvasControl = MyNewCurrentDocument.MyCanvasControl
            ' Translate followed by Scale (both prepended) scales a point first and then offsets
            ' it. With zoom 2 and start (10,5), the stitch point (3,4) maps to (16,13).
            Dim Screen As New Matrix
            Screen.Translate(Canvas.CanvasStartX, Canvas.CanvasStartY)
            Screen.Scale(Canvas.CurrentZoomValue, Canvas.CurrentZoomValue)
            Dim Stitches As New List(Of PointF()), Colors As New List(Of Color)
            ' Points and colours are collected on the UI thread before the thread starts. Only
            ' parents and their direct children are used, and the children of a hidden parent are
            ' skipped with it.
            For Each Graphic As GraphicOject In Canvas.MyGraphicObjects
                If Not Graphic.Hide Then
                    For Each Part As GraphicOject In {Graphic}.Concat(Graphic.ChildGraphic)
                        If Part.StichLinePoints.Count > 1 Then
                            ' TransformPoints works on the array from ToArray, so StichLinePoints
                            ' itself keeps document coordinates.
                            Dim Points() As PointF = Part.StichLinePoints.ToArray
                            Screen.TransformPoints(Points)
                            Stitches.Add(Points)
                            Colors.Add(Part.Color)
                        End If
                    Next
                End If
            Next
            ' Math.Max keeps the bitmap at least 1 by 1, because a Bitmap cannot have zero width
            ' or height, as with a minimised canvas.
            Dim Picture As New Bitmap(Math.Max(1, Canvas.Width), Math.Max(1, Canvas.Height))
            ' Settings are read here for the thread to use. The pen width is 6 scaled by zoom, so
            ' zoom 0.5 gives 3.
            Dim Background As Color = AppSettings.CanvasColor, PenWidth As Single = 6 * Canvas.CurrentZoomValue, Shadow As Integer = AppSettings.ThreeDShadowColor
            ThreeDButton.Checked = True
            ' Setting MovieState to "Stop" elsewhere ends the drawing at the next segment check;
            ' the picture is then not posted.
            Canvas.MovieState = "Play"
            Play3DViewMovieThread = New Thread(
                Sub()
                    Try
                        Using Gb As Graphics = Graphics.FromImage(Picture)
                            Gb.Clear(Background)
                            For N As Integer = 0 To Stitches.Count - 1
                                ' Shadow acts as a percentage with integer division. For example,
                                ' 50 applied to red 200 gives 100.
                                Dim Dark As Color = Color.FromArgb(Colors(N).R * Shadow \ 100, Colors(N).G * Shadow \ 100, Colors(N).B * Shadow \ 100)
                                ' Each stitch is shaded dark, then full colour, then dark, so both
                                ' needle points are dark and the middle is the thread colour.
                                Dim Blend As New ColorBlend(3) With {.Colors = {Dark, Colors(N), Dark}, .Positions = {0, 0.5F, 1}}
                                For I As Integer = 0 To Stitches(N).Length - 2
                                    If Canvas.MovieState = "Stop" Then Exit Sub
                                    ' Zero-length stitches are skipped, because a linear gradient
                                    ' needs two distinct points.
                                    If Stitches(N)(I) <> Stitches(N)(I + 1) Then
                                        ' The black end colours are replaced by
                                        ' InterpolationColors on the next line.
                                        Using Shade As New LinearGradientBrush(Stitches(N)(I), Stitches(N)(I + 1), Color.Black, Color.Black)
                                            Shade.InterpolationColors = Blend
                                            Gb.DrawLine(New Pen(Shade, PenWidth), Stitches(N)(I), Stitches(N)(I + 1))
                                        End Using
                                    End If
                                Next
                            Next
                        End Using
                        ' BeginInvoke posts the painting to the UI thread. The picture is drawn
                        ' only if 3D is still switched on when that post runs.
                        Canvas.BeginInvoke(Sub()
                                               If ThreeDButton.Checked Then
                                                   ' Drawing through CreateGraphics goes straight to
                                                   ' the screen, so the next repaint of the canvas
                                                   ' replaces it.
                                                   Using G As Graphics = Canvas.CreateGraphics()
                                                       G.DrawImage(Picture, 0, 0)
                                                   End Using
                                               End If
                                           End Sub)
                    Catch ex As Exception
                    End Try
                End Sub)
            ' As a background thread it does not keep the process alive on exit.
            Play3DViewMovieThread.IsBackground = True
            Play3DViewMovieThread.Start()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Clears the border of every palette swatch before the clicked one marks itself.</summary>
    Public Sub ResetControls()
        ' OfType skips any control in the panel that is not a swatch.
        For Each Swatch As ThreadColorControl In TableLayoutPanel1.Controls.OfType(Of ThreadColorControl)()
            Swatch.PictureBox1.BorderStyle = BorderStyle.None
        Next
    End Sub

    ''' <summary>Fills the palette with one swatch per thread colour (index 1 up) and lays it out.</summary>
    Public Sub FillColorPalette()
        TableLayoutPanel1.Controls.Clear()
        ' Index 0 is skipped, so a table of N colours gives N-1 swatches, each given its own
        ' index.
        For I As Integer = 1 To BrotherThreadColors.Count - 1
            TableLayoutPanel1.Controls.Add(New ThreadColorControl(I) With {.BackColor = getColorFromIndex(I), .Margin = New Padding(0), .Size = New Size(20, 20)})
        Next
        ' Layout runs after the swatches are filled, and again on every resize below.
        RedrawColorPalette()
    End Sub

    Private Sub TableLayoutPanel1_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TableLayoutPanel1.SizeChanged
        RedrawColorPalette()
    End Sub

    ''' <summary>Moves, scales and rotates a graphic with all its children.</summary>
    Private Sub TransformGraphic(ByVal Graphic As GraphicOject, ByVal Transform As Matrix)
        ' TransformPoints works on arrays, so each list is copied, transformed and assigned back.
        ' Empty lists are skipped.
        If Graphic.PathPoints.Count > 0 Then
            Dim Points() As PointF = Graphic.PathPoints.ToArray
            Transform.TransformPoints(Points)
            Graphic.PathPoints = Points.ToList
        End If
        If Graphic.JumpAnchorPoints.Count > 0 Then
            Dim Points() As PointF = Graphic.JumpAnchorPoints.ToArray
            Transform.TransformPoints(Points)
            Graphic.JumpAnchorPoints = Points.ToList
        End If
        ' Both flags force the path and stitches to be regenerated from the moved points.
        Graphic.PathNeedsUpdate = True
        Graphic.StichesNeedUpdate = True
        ' The recursion applies the same matrix to the whole child tree.
        For Each Child As GraphicOject In Graphic.ChildGraphic
            TransformGraphic(Child, Transform)
        Next
    End Sub

    ''' <summary>Takes the selected graphics, construction lines excepted, out of the canvas, in their order.</summary>
    Private Function TakeSelected(ByVal Canvas As CanvasControl) As List(Of GraphicOject)
        ' One predicate drives both FindAll and RemoveAll, so exactly the returned graphics leave
        ' the canvas, and their relative order is kept.
        Dim Picked As Predicate(Of GraphicOject) = Function(G) G.Selected And Not G.ConstructionLine
        Dim Taken As List(Of GraphicOject) = Canvas.MyGraphicObjects.FindAll(Picked)
        Canvas.MyGraphicObjects.RemoveAll(Picked)
        Return Taken
    End Function

    ''' <summary>
    ''' Wraps the selected graphics into one "Object": PathPoints 0-3 are the corners of their bounds,
    ''' the children are kept relative to corner 3, as the stitch generator places them.
    ''' </summary>
    Public Sub MakeObject()
        Try
            Dim Canvas As CanvasControl = MyNewCurrentDocument.MyCanvasControl
            Dim Bounds As New RectangleF
            ' The bounds are computed before TakeSelected removes the graphics from the canvas.
            Canvas.GetMaxRectangle(Bounds)
            Dim Holder As New GraphicOject With {.ChildGraphic = TakeSelected(Canvas)}
            ' With nothing selected, nothing was removed, and the method exits without changes.
            If Holder.ChildGraphic.Count = 0 Then Exit Sub
            Dim Shift As New Matrix
            ' This puts the bottom-left of the bounds at the origin. With Left 10 and Bottom 40, a
            ' child point (12,35) becomes (2,-5).
            Shift.Translate(-Bounds.Left, -Bounds.Bottom)
            For Each Child As GraphicOject In Holder.ChildGraphic
                Child.Selected = False
                TransformGraphic(Child, Shift)
            Next
            Dim NewObject As New GraphicOject
            NewObject.SetToDefaults(CurrentColorNumber, getColorFromIndex(CurrentColorNumber))
            NewObject.TypeOfStichLine = "Object"
            ' The corner order is top-left, top-right, bottom-right, bottom-left. ExplodeObject
            ' reads position, angle and scale from these indices.
            For Each Corner As PointF In {New PointF(Bounds.Left, Bounds.Top), New PointF(Bounds.Right, Bounds.Top), New PointF(Bounds.Right, Bounds.Bottom), New PointF(Bounds.Left, Bounds.Bottom)}
                AddPathPoint(NewObject, Corner, "EndPoint")
            Next
            ' The original size is kept so ExplodeObject can turn the current corner distances
            ' into scale factors.
            NewObject.OriginalBoundingRectangle = Bounds
            ' Holder adds one level: object, then Holder, then graphics. ExplodeObject and
            ' SaveObjectChanges read ChildGraphic(0).ChildGraphic.
            NewObject.ChildGraphic.Add(Holder)
            NewObject.Selected = True
            Canvas.MyGraphicObjects.Add(NewObject)
            Canvas.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Replaces each selected "Object" by its children, placed as the object now stands.</summary>
    Public Sub ExplodeObject()
        Try
            Dim Canvas As CanvasControl = MyNewCurrentDocument.MyCanvasControl
            For I As Integer = Canvas.MyGraphicObjects.Count - 1 To 0 Step -1
                Dim Graphic As GraphicOject = Canvas.MyGraphicObjects(I)
                If Graphic.Selected And Graphic.TypeOfStichLine = "Object" Then
                    Dim P As List(Of PointF) = Graphic.PathPoints
                    Dim Place As New Matrix
                    ' Children are scaled by current size over original size, rotated by the angle
                    ' of edge 3 to 2, then moved to corner 3. For an untouched object the scale is
                    ' 1 and the angle is atan2(0, width) = 0, so only MakeObject's shift is
                    ' undone.
                    Place.Translate(P(3).X, P(3).Y)
                    Place.Rotate(CSng(Math.Atan2(P(2).Y - P(3).Y, P(2).X - P(3).X) * 180 / Math.PI))
                    Place.Scale(Distance(P(0), P(1)) / Graphic.OriginalBoundingRectangle.Width, Distance(P(0), P(3)) / Graphic.OriginalBoundingRectangle.Height)
                    Canvas.MyGraphicObjects.RemoveAt(I)
                    Dim Children As List(Of GraphicOject) = Graphic.ChildGraphic(0).ChildGraphic
                    For N As Integer = Children.Count - 1 To 0 Step -1
                        TransformGraphic(Children(N), Place)
                        Children(N).Selected = True
                        Canvas.MyGraphicObjects.Insert(I, Children(N))
                    Next
                End If
            Next
            ' The undo buffer is updated once, after all objects have been replaced.
            Canvas.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ends an object edit begun by MyDocument.EditObjectNow: the edit document's graphics become the
    ''' children of the object being modified, and the edit document closes.
    ''' </summary>
    Public Sub SaveObjectChanges()
        Try
            Dim EditDocument As MyDocument = MyNewCurrentDocument
            If Not EditDocument.EditingObject Then Exit Sub
            ' This searches every other MDI child for the Object whose ID equals that child's
            ' ObjectBeingModified.
            For Each Original As MyDocument In MdiChildren.OfType(Of MyDocument)()
                If Original IsNot EditDocument Then
                    For Each Graphic As GraphicOject In Original.MyCanvasControl.MyGraphicObjects
                        If Graphic.TypeOfStichLine = "Object" And Graphic.ID = Original.MyCanvasControl.ObjectBeingModified Then
                            ' A new list holds the edit document's graphics, so later changes to
                            ' that document's list do not change the object's children.
                            Graphic.ChildGraphic(0).ChildGraphic = New List(Of GraphicOject)(EditDocument.MyCanvasControl.MyGraphicObjects)
                            Graphic.PathNeedsUpdate = True
                            Graphic.StichesNeedUpdate = True
                            ' Setting -1 clears the mark, so a later save does not find this
                            ' object again.
                            Original.MyCanvasControl.ObjectBeingModified = -1
                            EditDocument.DocumentStatus = "Saved"
                            EditDocument.Close()
                            MyNewCurrentDocument = Original
                            Original.MyCanvasControl.UpdateUndoBuffer()
                            ' For a linked object, the original is also saved under its Text and
                            ' closed, and the active MDI child becomes current.
                            If Original.EditingLinkedObject Then
                                Save(Original.Text)
                                Original.Close()
                                MyNewCurrentDocument = ActiveMdiChild
                            End If
                            MyNewCurrentDocument.MyCanvasControl.UpdateObjectsNow()
                            ' The method stops at the first match, after the edit document has
                            ' already closed.
                            Exit Sub
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ForceUpdate()
        Try
            ' Only parents and their direct children are flagged; deeper levels keep their flags.
            For Each Graphic As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                Graphic.PathNeedsUpdate = True
                Graphic.StichesNeedUpdate = True
                For Each Child As GraphicOject In Graphic.ChildGraphic
                    Child.PathNeedsUpdate = True
                    Child.StichesNeedUpdate = True
                Next
            Next
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Moves the selection so its left edge is at X 0 and its bottom at Y 0; returns the offsets.</summary>
    Public Sub MoveObjectsToOrigin(ByVal MoveX As Boolean, ByVal MoveY As Boolean, ByRef LastX As Single, ByRef LastY As Single)
        Dim MoveByDimension As New MoveByDimensionForm()
        ' The form is shown before its move methods run and is closed afterwards.
        MoveByDimension.Show()
        If MoveX Then MoveByDimension.MoveToXOrigin(LastX)
        If MoveY Then MoveByDimension.MoveToYOrigin(LastY)
        MoveByDimension.Close()
    End Sub

    ''' <summary>Engineering font building: the selected layers, moved to the origin, become one letter.</summary>
    Public Sub AddFontLetterNow(ByVal Letter As String, ByVal MoveX As Boolean, ByVal MoveY As Boolean)
        Try
            ' The selection is moved first, so the letter's children are taken at their origin
            ' positions.
            MoveObjectsToOrigin(MoveX, MoveY, 0, 0)
            Dim Canvas As CanvasControl = MyNewCurrentDocument.MyCanvasControl
            Dim NewLetter As New GraphicOject
            NewLetter.SetToDefaults(CurrentColorNumber, getColorFromIndex(CurrentColorNumber))
            NewLetter.TypeOfStichLine = "EmbroideryFont"
            NewLetter.LetterID = Letter
            NewLetter.ChildGraphic = TakeSelected(Canvas)
            ' With nothing selected, no letter is added.
            If NewLetter.ChildGraphic.Count = 0 Then Exit Sub
            ' SetMaxEndOffset runs on the letter before it joins the canvas.
            Canvas.SetMaxEndOffset(NewLetter)
            Canvas.MyGraphicObjects.Add(NewLetter)
            Canvas.UpdateUndoBuffer()
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
