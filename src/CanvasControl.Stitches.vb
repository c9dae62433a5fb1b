Namespace QuadaFen
    Partial Public Class CanvasControl
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Regenerates Graphic.StichLinePoints together with the parallel Graphic.StitchLineInfo
        ''' list according to Graphic.TypeOfStichLine, normally one info entry per stitch. Cutwork,
        ''' FillPattern and Fill build their stitches in the first Select and leave with Exit Sub.
        ''' Every other type flattens the main path, runs a per-type setup, then enters a Do loop
        ''' that walks distances along the flattened polyline through ReturnPoint and appends points
        ''' until the path or PatternCount runs out. Satin feathering, the Double/Triple/Quad
        ''' repetition, and underlay, end path and lock stitches follow. PreviousGraphic is read
        ''' only by the Fill branch, when a route starts from an earlier graphic.
        ''' </summary>
        Public Sub CreateTheStitches(ByRef Graphic As GraphicOject, ByRef PreviousGraphic As GraphicOject) 'this only for the one graphic

            ' PatternStitch is the distance advanced per stitch along the path. This first value
            ' is replaced before the stitch loop, either by the Case Else setup (StichLength times
            ' PatternScale) or, for StitchPattern and DistortToLine lettering, by each motif
            ' point's X step.
            Dim PatternStitch As Single = Graphic.StichLength
            Dim CounterX As Integer = 0
            ' Two-element scratch array. Element 0 receives the on-path point from ReturnPoint,
            ' and element 1 is built from it with a Y offset. The pair is then handed to
            ' RotatePointArray with the local StitchAngle before element 1 is stored.
            Dim StichLines(1) As PointF
            Dim PointsInGraphic As New List(Of PointF)
            ' TempMatrix1 ends up as the identity (translate by zero, scale by one), so the
            ' Flatten calls below only turn curves into line segments without moving or resizing
            ' the path; the flatness tolerance is what changes per stitch type.
            Dim TempMatrix1 As New Drawing2D.Matrix
            Dim TrueAngle As Single, StitchAngle As Single
            Dim CutworkCount As Integer
            Dim AcualBottomPointonX As PointF
            Dim StartAngleGradient As Single, GradientScaling As Single
            Dim MaxSegmentSize As Integer, ObjectStartX As Integer
            Dim StartSectionID As Integer
            Dim ListPoint1 As PointF
            Dim satinStep1 As Single, satinStep2 As Single, SatinRemainder As Single
            Dim StartOffsetSoFar As Single
            Dim StartPoint1 As PointF
            Dim ImageLength As Single

            TempMatrix1.Translate(0, 0)
            TempMatrix1.Scale(1, 1)
            ' Flatten works in place on MainPathFlattened, and its second argument is the largest
            ' allowed gap between curve and segments. The tolerance is 0.005 for StitchPattern and
            ' Cutwork, 0.001 for Lettering, the user's CurveCloseness for Satin, and a coarse 1
            ' for every other type. Smaller values give more, shorter segments for ReturnPoint to
            ' walk.
            Select Case Graphic.TypeOfStichLine
                Case "StitchPattern"
                    Graphic.MainPathFlattened.Flatten(TempMatrix1, 5 / 1000)
                Case "Lettering"
                    Graphic.MainPathFlattened.Flatten(TempMatrix1, 1 / 1000)
                Case "Satin"
                    'we have to take points for each line segment just to smooth the radius.
                    Graphic.MainPathFlattened.Flatten(TempMatrix1, Graphic.CurveCloseness)

                ' Cutwork stitches come from a separate walk. One child graphic is created per
                ' cutting needle, points every CutterSpacing along the path are handed to the
                ' children, and the parent's stitch list is then rebuilt by concatenating the
                ' children.
                Case "Cutwork"
                    Dim CounterForInsertedStitches As Integer
                    Dim CutWorkNeedles As Integer
                    Dim CutworkPosition As Integer
                    CounterForInsertedStitches = 0
                    CutWorkNeedles = 0
                    ' Children are cleared first so a regeneration does not stack new needle
                    ' children on top of the old ones; the needle Select below relies on the
                    ' children sitting at indices 0 to 3 in creation order.
                    Graphic.ChildGraphic.Clear()
                    Graphic.MainPathFlattened.Flatten(TempMatrix1, 5 / 1000)
                    'now convert to actual drawing points
                    PointsInGraphic = CopyClasses.CopyClass(Graphic.MainPathFlattened.PathData.Points).ToList
                    ' Only the two exact texts below create children. Any other NumberOfCutters
                    ' value creates none and matches no case in the loop, which leaves the parent
                    ' with empty stitch lists after the merge.
                    Select Case Graphic.NumberOfCutters
                        Case "2 Cutwork Needles"
                            ' Each child is initialised before use, and its Color is looked up
                            ' from its ColorNumber straight after the number is set so the two
                            ' agree.
                            Graphic.ChildGraphic.Add(New GraphicOject)
                            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                            Graphic.ChildGraphic.Last.ColorNumber = 5
                            Graphic.ChildGraphic.Last.Color = getColorFromIndex(Graphic.ChildGraphic.Last.ColorNumber)
                            Graphic.ChildGraphic.Add(New GraphicOject)
                            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                            Graphic.ChildGraphic.Last.ColorNumber = 13
                            Graphic.ChildGraphic.Last.Color = getColorFromIndex(Graphic.ChildGraphic.Last.ColorNumber)

                        ' Four needles are created in a fixed order. The angle bands in the loop
                        ' address them by position 0 to 3, so reordering these blocks changes
                        ' which needle cuts which direction.
                        Case "4 Cutwork Needles"
                            Graphic.ChildGraphic.Add(New GraphicOject)
                            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                            Graphic.ChildGraphic.Last.ColorNumber = 5
                            Graphic.ChildGraphic.Last.Color = getColorFromIndex(Graphic.ChildGraphic.Last.ColorNumber)
                            Graphic.ChildGraphic.Add(New GraphicOject)
                            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                            Graphic.ChildGraphic.Last.ColorNumber = 13
                            Graphic.ChildGraphic.Last.Color = getColorFromIndex(Graphic.ChildGraphic.Last.ColorNumber)
                            Graphic.ChildGraphic.Add(New GraphicOject)
                            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                            Graphic.ChildGraphic.Last.ColorNumber = 14
                            Graphic.ChildGraphic.Last.Color = getColorFromIndex(Graphic.ChildGraphic.Last.ColorNumber)
                            Graphic.ChildGraphic.Add(New GraphicOject)
                            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                            Graphic.ChildGraphic.Last.ColorNumber = 2
                            Graphic.ChildGraphic.Last.Color = getColorFromIndex(Graphic.ChildGraphic.Last.ColorNumber)
                    End Select

                    CutworkPosition = 0
                    CutWorkNeedles = 0
                    CounterForInsertedStitches = 0
                    ' The walk continues as long as ReturnPoint reports True for the distance
                    ' CutworkPosition; on each success it has set TrueAngle and put the point at
                    ' that distance into StichLines(0).
                    Do While ReturnPoint(CutworkPosition, TrueAngle, PointsInGraphic, StichLines(0))

                        ' The distance advances after the lookup, so the first cut point sits at
                        ' distance 0; with CutterSpacing 10 the points are taken at 0, 10, 20 and
                        ' so on.
                        CutworkPosition += Graphic.CutterSpacing
                        ' Negative angles are moved into 0..360 so the bands below can match them;
                        ' for example -45 becomes 315, which falls in 292.5 To 337.5 and goes to
                        ' child 0.
                        If TrueAngle < 0 Then TrueAngle += 360

                        ' A TabSize of zero cuts at every point. Any other value leaves uncut tabs
                        ' along the line, handled in the Else part.
                        If Graphic.TabSize = 0 Then
                            Select Case Graphic.NumberOfCutters
                                Case "2 Cutwork Needles"
                                    ' With two needles the same point is given to both children,
                                    ' so both needles travel the whole outline.
                                    Graphic.ChildGraphic(0).StichLinePoints.Add(StichLines(0))
                                    Graphic.ChildGraphic(0).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(0).ColorNumber))
                                    Graphic.ChildGraphic(1).StichLinePoints.Add(StichLines(0))
                                    Graphic.ChildGraphic(1).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(1).ColorNumber))

                                Case "4 Cutwork Needles"
                                    ' Each needle takes a 45 degree band of directions plus the
                                    ' opposite band 180 degrees away: child 0 around 135/315,
                                    ' child 1 around 0/180, child 2 around 45/225 and child 3
                                    ' around 90/270. Select Case takes the first matching Case, so
                                    ' a boundary angle of 112.5 goes to child 0 and 22.5 goes to
                                    ' child 1.
                                    Select Case TrueAngle
                                        Case 112.5 To 157.5, 292.5 To 337.5
                                            Graphic.ChildGraphic(0).StichLinePoints.Add(StichLines(0))
                                            Graphic.ChildGraphic(0).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(0).ColorNumber))
                                        Case 0 To 22.5, 337.5 To 360, 157.5 To 202.5
                                            Graphic.ChildGraphic(1).StichLinePoints.Add(StichLines(0))
                                            Graphic.ChildGraphic(1).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(1).ColorNumber))
                                        Case 22.5 To 67.5, 202.5 To 247.5
                                            Graphic.ChildGraphic(2).StichLinePoints.Add(StichLines(0))
                                            Graphic.ChildGraphic(2).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(2).ColorNumber))
                                        Case 67.5 To 112.5, 247.5 To 292.5
                                            Graphic.ChildGraphic(3).StichLinePoints.Add(StichLines(0))
                                            Graphic.ChildGraphic(3).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(3).ColorNumber))
                                    End Select
                            End Select
                        Else
                            ' Tabs alternate cut runs with gaps. Points are handed out while
                            ' CounterForInsertedStitches, the distance cut in this run, is below
                            ' CutLineLength. After that, points are skipped and CutWorkNeedles
                            ' adds up the skipped distance until it exceeds TabSize, when both
                            ' counters reset. With CutterSpacing 10, CutLineLength 30 and TabSize
                            ' 15, distances 0, 10 and 20 are cut, 30 and 40 skipped, 50 and 60
                            ' cut, and 70 and 80 skipped.
                            If CounterForInsertedStitches < Graphic.CutLineLength Then
                                Select Case Graphic.NumberOfCutters
                                    Case "2 Cutwork Needles"
                                        Graphic.ChildGraphic(0).StichLinePoints.Add(StichLines(0))
                                        Graphic.ChildGraphic(0).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(0).ColorNumber))
                                        Graphic.ChildGraphic(1).StichLinePoints.Add(StichLines(0))
                                        Graphic.ChildGraphic(1).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(1).ColorNumber))

                                    Case "4 Cutwork Needles"
                                        Select Case TrueAngle
                                            Case 112.5 To 157.5, 292.5 To 337.5
                                                Graphic.ChildGraphic(0).StichLinePoints.Add(StichLines(0))
                                                Graphic.ChildGraphic(0).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(0).ColorNumber))
                                            Case 0 To 22.5, 337.5 To 360, 157.5 To 202.5
                                                Graphic.ChildGraphic(1).StichLinePoints.Add(StichLines(0))
                                                Graphic.ChildGraphic(1).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(1).ColorNumber))
                                            Case 22.5 To 67.5, 202.5 To 247.5
                                                Graphic.ChildGraphic(2).StichLinePoints.Add(StichLines(0))
                                                Graphic.ChildGraphic(2).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(2).ColorNumber))
                                            Case 67.5 To 112.5, 247.5 To 292.5
                                                Graphic.ChildGraphic(3).StichLinePoints.Add(StichLines(0))
                                                Graphic.ChildGraphic(3).StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ChildGraphic(3).ColorNumber))
                                        End Select
                                End Select
                            Else
                                ' While in a gap, the skipped distance grows by one CutterSpacing
                                ' per point, and the gap ends on the first point where it passes
                                ' TabSize.
                                CutWorkNeedles += Graphic.CutterSpacing
                                If CutWorkNeedles > Graphic.TabSize Then
                                    CutWorkNeedles = 0
                                    CounterForInsertedStitches = 0
                                End If
                            End If

                            ' This runs for every tab-mode point, including straight after a
                            ' reset, so a new run restarts at one CutterSpacing rather than zero.
                            ' That is why later runs in the example above are one point shorter
                            ' than the first.
                            CounterForInsertedStitches += Graphic.CutterSpacing
                        End If
                    Loop

                    ' The parent's own lists are rebuilt from the children in child order, so the
                    ' parent holds all points of child 0, then all of child 1 and so on, each
                    ' tagged with its child's ColorNumber and section -1.
                    Graphic.StichLinePoints.Clear()
                    Graphic.StitchLineInfo.Clear()
                    For Each AGraphicObject As GraphicOject In Graphic.ChildGraphic
                        For repeatI2 As Integer = 0 To AGraphicObject.StichLinePoints.Count - 1
                            Graphic.StichLinePoints.Add(New PointF(AGraphicObject.StichLinePoints(repeatI2).X, AGraphicObject.StichLinePoints(repeatI2).Y))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), AGraphicObject.StitchLineInfo(repeatI2).ColorNumber))
                        Next
                    Next
                    ' Leaving here skips the shared stitch loop and the underlay, end path and
                    ' lock stitch steps at the end of the method.
                    Exit Sub

                ' FillPattern builds one tile of pattern points inside a ProgWidth by ProgHeight
                ' cell from the path outline, then repeats that tile in a 5 by 5 block around the
                ' origin.
                Case "FillPattern"
                    Dim FloatRowValue As Single, ColOffset As Object
                    ' OutlinePen is a field of the control; the previous pen is disposed before a
                    ' new 0.05 wide pen replaces it.
                    If OutlinePen IsNot Nothing Then OutlinePen.Dispose()
                    OutlinePen = New Pen(Brushes.Yellow, 5 / 100)
                    ' Widen replaces the flattened path with the outline of its stroke at that pen
                    ' width, so the IsVisible tests below are true for points lying within that
                    ' thin band around the drawn line.
                    Graphic.MainPathFlattened.Widen(OutlinePen)
                    Graphic.StichLinePoints.Clear()
                    ' A new Random seeded from the clock is made on each call, so random offsets
                    ' change on every regeneration.
                    Dim RandObject As New Random

                    ' A zero width or height produces no points; StichLinePoints has already been
                    ' cleared above.
                    If Graphic.ProgWidth <> 0 And Graphic.ProgHeight <> 0 Then
                        ' Only FillState "Auto" regenerates the tile points. Any other state keeps
                        ' the StichObjectPoints already stored on the graphic and just repeats
                        ' them below.
                        Select Case Graphic.FillState
                            Case "Auto"
                                Graphic.StichObjectPoints.Clear()
                                ' row runs over X positions 0 to ProgWidth-1 and col over Y
                                ' positions, so each pass tests one vertical line of integer grid
                                ' points.
                                For row As Integer = 0 To Graphic.ProgWidth - 1
                                    'go through and generate the pattern.
                                    If Graphic.ProgOffset <> 0 Then
                                        ' The vertical shift for this line is random between
                                        ' -ProgOffset/2 and +ProgOffset/2 when ProgRandom is set;
                                        ' otherwise it is ProgOffset on odd lines and 0 on even
                                        ' ones. With ProgOffset 4, the random shift lies between
                                        ' -2 and 2.
                                        If Graphic.ProgRandom Then
                                            ColOffset = -Graphic.ProgOffset / 2 + RandObject.NextDouble * Graphic.ProgOffset
                                        Else
                                            If IsOdd(row) Then
                                                ColOffset = Graphic.ProgOffset
                                            Else
                                                ColOffset = 0
                                            End If
                                        End If
                                    Else
                                        ColOffset = 0
                                    End If

                                    For col As Integer = 0 To Graphic.ProgHeight - 1
                                        If Graphic.MainPathFlattened.IsVisible(New PointF(row, col)) Then
                                            ' CutworkCount is reused here as the last column that
                                            ' was a hit, and a hit directly after that column adds
                                            ' nothing. For example, hits at columns 3, 4, 5 and 9
                                            ' add points for 3 and 9.
                                            If CutworkCount <> col - 1 Then
                                                ' The shifted Y is clamped to 0..ProgHeight; with
                                                ' ProgHeight 20, column 18 and a shift of 4, the
                                                ' point lands at 20.
                                                FloatRowValue = col + ColOffset

                                                If FloatRowValue > Graphic.ProgHeight Then FloatRowValue = Graphic.ProgHeight
                                                If FloatRowValue < 0 Then FloatRowValue = 0
                                                Graphic.StichObjectPoints.Add(New PointF(row, FloatRowValue))
                                            End If
                                            CutworkCount = col
                                        End If
                                    Next col

                                    ' For any positive ProgHeight this sentinel is below every col
                                    ' - 1 value (which is at least -1), so the first hit on the
                                    ' next line is not treated as following a previous hit.
                                    CutworkCount = -Graphic.ProgHeight - 10
                                Next row
                        End Select

                        ' Each tile point is copied at offsets of -2 to +2 tile widths in X and -2
                        ' to +2 tile heights in Y, giving 25 copies per point. With ProgWidth 10,
                        ' the X offsets are -20, -10, 0, 10 and 20. StitchLineInfo gets one entry
                        ' per copy.
                        For Each point1 As PointF In Graphic.StichObjectPoints
                            For rowcounter As Integer = -2 * Graphic.ProgWidth To 2 * Graphic.ProgWidth Step Graphic.ProgWidth
                                For colcounter As Integer = -2 * Graphic.ProgHeight To 2 * Graphic.ProgHeight Step Graphic.ProgHeight
                                    Graphic.StichLinePoints.Add(New PointF(point1.X + rowcounter, point1.Y + colcounter))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Next
                            Next
                        Next
                    End If
                    ' Like Cutwork, FillPattern returns here without underlay, end path or lock
                    ' stitches.
                    Exit Sub

                ' Fill builds a region and rotates it by Graphic.Angle, then samples it in
                ' vertical columns with one point per unit of Y. The inside runs of neighbouring
                ' columns are grouped into sections, and consecutive sections are linked through a
                ' maze solver working on a 0/1 grid. The section stitches are then emitted column
                ' by column, and everything is finally rotated back.
                Case "Fill"
                    ' The working region starts as the area of the main path.
                    Dim tempregion As New Drawing.Region(Graphic.MainPathFlattened)
                    Dim BoundingBox(4) As PointF
                    Dim BoundingBox2(4) As PointF
                    ' moreMatrix maps canvas coordinates to screen coordinates for the handle
                    ' paths of new start-path children. Because Translate and then Scale each
                    ' prepend, points are scaled first and shifted second: with zoom 2 and canvas
                    ' start (10, 5), the point (3, 4) lands at (16, 13).
                    Dim moreMatrix As New System.Drawing.Drawing2D.Matrix
                    ' Mytimestamp and the DiffTimes string built after the column pass only record
                    ' elapsed ticks.
                    Mytimestamp = GetTickCount()
                    moreMatrix.Translate(CanvasStartX, CanvasStartY)
                    moreMatrix.Scale(CurrentZoomValue, CurrentZoomValue)
                    Graphic.StichLinePoints.Clear()
                    Graphic.StitchLineInfo.Clear()
                    ' Three path points are the minimum. Below that, the graphic is switched to a
                    ' Single line and the user is told, and this call returns with both stitch
                    ' lists empty.
                    If Graphic.PathPoints.Count <= 2 Then
                        Graphic.TypeOfStichLine = "Single"
                        MsgBox("Cannot create a fill with a two point graphic.")
                        Exit Sub
                    End If

                    Dim TempGraphicObject As GraphicOject
                    ' Added children are merged into the region before any hole is cut, so a hole
                    ' also removes area that an added child covered; cutting holes first would let
                    ' a later union fill them back in.
                    If Graphic.ChildGraphic.Count > 0 Then
                        For s As Integer = 0 To Graphic.ChildGraphic.Count - 1
                            TempGraphicObject = Graphic.ChildGraphic(s)
                            If TempGraphicObject.IsAdded = True Then
                                Dim tempRegion3 As New Drawing.Region(TempGraphicObject.MainPathFlattened)
                                tempregion.Union(tempRegion3)
                            End If
                        Next
                        For s As Integer = 0 To Graphic.ChildGraphic.Count - 1
                            TempGraphicObject = Graphic.ChildGraphic(s)
                            If TempGraphicObject.IsHole = True Then
                                Dim tempRegion3 As New Drawing.Region(TempGraphicObject.MainPathFlattened)
                                tempregion.Exclude(tempRegion3)
                            End If
                        Next
                    End If
                    'we now have the combined main paths but we need to rotate that path if need be.
                    GetBoundingBox(Graphic, BoundingBox)
                    ' The region is rotated by Angle about BoundingBox(0). Every later rotation in
                    ' this branch uses the same pivot, with Angle to enter the rotated frame and
                    ' -Angle to leave it, so the two cancel.
                    Dim predictionmatrix As New System.Drawing.Drawing2D.Matrix
                    predictionmatrix.RotateAt(Graphic.Angle, BoundingBox(0))
                    'rotates the temp path here
                    tempregion.Transform(predictionmatrix)
                    ' BoundingBox2 is the box of the rotated shape. This branch uses element 1 as
                    ' the start corner, the X of element 2 as the right limit for columns, and the
                    ' Y of element 4 as the bottom of each column.
                    GetBoundingBox(Graphic, BoundingBox2, Graphic.Angle)

                    ' Each PointColumn here is one vertical sampling line holding its points, a
                    ' segment number per point, a pattern flag per point, and the start and end
                    ' indices of its inside runs.
                    Dim CurrentColumnArray As New List(Of PointColumn)
                    Dim PatternCounter As Single = 0
                    Dim FillImageGrid(0, 0) As Boolean
                    Dim GradientGraphic As New GraphicOject
                    ' Open reports through its result whether the pattern image grid and the
                    ' gradient graphic loaded. Grid cells are read only when ImageFileFound is
                    ' True, and the gradient is used only when GradientFileFound is True.
                    Dim ImageFileFound As Boolean = StartUp.MyTopForm.Open(Graphic.Filename, FillImageGrid)
                    Dim GradientFileFound As Boolean = StartUp.MyTopForm.Open(Graphic.GradientFilename, GradientGraphic)
                    Dim ImageOffsetX As Single = Graphic.FillOffsetX
                    Dim ImageOffsetY As Single = Graphic.FillOffsetY

                    'each column is filled up and then we cycle then
                    'column spacing is in smaller group of columns
                    If Graphic.Spacing = 0 Then Graphic.Spacing = 2
                    ' Spacing falls back to 2 when it is zero, and SpacingMax is raised to twice
                    ' Spacing when it is smaller (Spacing 3 with SpacingMax 1 gives 6). Both
                    ' fallbacks are written back to the graphic.
                    If Graphic.SpacingMax < Graphic.Spacing Then Graphic.SpacingMax = 2 * Graphic.Spacing
                    Dim ColumnSpacing As Single = Graphic.Spacing

                    Dim ListOfPointToCreateGradient As New List(Of PointF)
                    Dim maxValue As Single = 0

                    ' The gradient graphic is flattened to a polyline whose horizontal extent is
                    ' mapped across the fill width; its height, read as -Y, sets the spacing of
                    ' each column.
                    If GradientFileFound Then
                        CreatePaths(GradientGraphic)
                        'this is the movement of the gradient across the image.
                        Dim GradientMatrix As New System.Drawing.Drawing2D.Matrix
                        GradientMatrix.Scale(1, 1)
                        GradientMatrix.Translate(0, 0)
                        GradientGraphic.MainPathFlattened.Flatten(GradientMatrix, 5 / 1000)
                        ListOfPointToCreateGradient = CopyClasses.CopyClass(GradientGraphic.MainPathFlattened.PathData.Points).ToList

                        ' StartAngleGradient sums the X steps, which adds up to last X minus first
                        ' X (100 for points at X 0, 50 and 100). maxValue becomes the largest -Y
                        ' among all points, staying 0 when no point lies above the X axis.
                        For CounterGradient As Integer = 1 To ListOfPointToCreateGradient.Count - 1
                            StartAngleGradient = StartAngleGradient + (ListOfPointToCreateGradient(CounterGradient).X - ListOfPointToCreateGradient(CounterGradient - 1).X)
                            If maxValue <= -ListOfPointToCreateGradient(CounterGradient - 1).Y Then
                                maxValue = (-ListOfPointToCreateGradient(CounterGradient - 1).Y)
                            End If
                        Next
                        If maxValue <= -ListOfPointToCreateGradient(ListOfPointToCreateGradient.Count - 1).Y Then
                            maxValue = -ListOfPointToCreateGradient(ListOfPointToCreateGradient.Count - 1).Y
                        End If

                        ' GradientScaling converts a distance across the fill into a distance
                        ' along the gradient. A gradient 100 wide over a fill 400 wide gives 0.25,
                        ' so a column 200 from the left edge reads the gradient at 50.
                        GradientScaling = StartAngleGradient / (BoundingBox2(2).X - BoundingBox2(1).X)
                    End If

                    Dim StartPointX As Single = BoundingBox2(1).X
                    Dim GradientPosition As Single
                    Dim CurrentColumn As PointColumn
                    ' Columns are laid from the left edge until StartPointX reaches the right
                    ' limit. Each pass either creates a column and steps by that column's spacing
                    ' or, when the spacing comes out zero or less, steps by Spacing without making
                    ' a column.
                    Do
                        'the gradient should be mapped from the end of the gradient to the start of the gradient, The relative distance from the start of the
                        'gradient to the end of the gradient.
                        If GradientFileFound Then
                            GradientPosition = GradientScaling * (StartPointX - BoundingBox2(1).X)
                            ' The gradient height h (= -Y at this position) is mapped linearly so
                            ' that h = 100 gives Spacing and h = maxValue gives SpacingMax. With
                            ' Spacing 2, SpacingMax 6, maxValue 300 and h 200, the spacing is
                            ' (200-100)*4/200+2 = 4. A height of zero or less turns the column
                            ' off.
                            ReturnPointXLength(GradientPosition, ListOfPointToCreateGradient, AcualBottomPointonX)
                            ' simply scale the ycoordinate to the length of the column.
                            ColumnSpacing = CSng((-AcualBottomPointonX.Y - 100) * (Graphic.SpacingMax - Graphic.Spacing) / (maxValue - 100) + Graphic.Spacing)

                            If -AcualBottomPointonX.Y <= 0 Then ColumnSpacing = 0
                        Else
                            ColumnSpacing = CSng(Graphic.Spacing)
                        End If
                        If ColumnSpacing > 0 Then
                            'create a new column.
                            CurrentColumn = New PointColumn()

                            CurrentColumnArray.Add(CurrentColumn)

                            ' The column keeps its own spacing, which is copied into each section
                            ' column built from it.
                            CurrentColumnArray.Last.ColumnSpacing = CSng(ColumnSpacing)

                            ' One sample point is taken per unit of Y from the top to the bottom
                            ' of the box, inclusive. Every column therefore has the same number of
                            ' points, which the grid built later depends on.
                            For ColumnPointY As Single = BoundingBox2(1).Y To BoundingBox2(4).Y
                                CurrentColumnArray.Last.Points.Add(New PointF(StartPointX, ColumnPointY))
                                CurrentColumnArray.Last.Segment.Add(0)
                                ' With an image, the grid cell at the rounded offsets decides the
                                ' flag. The Y offset advances by PatternIncY per point and wraps
                                ' to 0 past the last row of the grid.
                                If ImageFileFound = True Then
                                    If FillImageGrid(CInt(ImageOffsetX), CInt(ImageOffsetY)) = True Then
                                        CurrentColumnArray.Last.Pattern.Add(True)
                                    Else
                                        CurrentColumnArray.Last.Pattern.Add(False)
                                    End If
                                    ImageOffsetY = ImageOffsetY + Graphic.PatternIncY
                                    If ImageOffsetY > FillImageGrid.GetLength(1) - 1 Then
                                        ImageOffsetY = 0
                                    End If
                                Else
                                    ' Without an image, every StichLength-th point is flagged.
                                    ' PatternCounter carries over between columns, so the flagged
                                    ' rows shift: with StichLength 4 and 10 points per column, the
                                    ' first column flags indices 3 and 7 and the next flags 1, 5
                                    ' and 9.
                                    PatternCounter += 1
                                    If PatternCounter >= Graphic.StichLength Then
                                        PatternCounter = 0
                                        CurrentColumnArray.Last.Pattern.Add(True)
                                    Else
                                        CurrentColumnArray.Last.Pattern.Add(False)
                                    End If
                                End If
                            Next
                            ' The image X offset moves once per column and wraps, while the Y
                            ' offset restarts at 0 for the next column.
                            ImageOffsetX = ImageOffsetX + Graphic.PatternIncX
                            If ImageOffsetX > FillImageGrid.GetLength(0) - 1.0F Then
                                ImageOffsetX = 0
                            End If
                            ImageOffsetY = 0

                            StartPointX = StartPointX + ColumnSpacing
                        Else
                            StartPointX += Graphic.Spacing
                        End If
                    Loop While StartPointX < BoundingBox2(2).X
                    DiffTimes = "Add Point col " & GetTickCount() - Mytimestamp & ":"

                    ' TheMatrix is indexed (row, column), with 0 for sample points inside the
                    ' region and 1 for points outside. It is sized from the last column, which
                    ' works because all columns have the same number of points. The same grid goes
                    ' to every MazeSolver below, with the cells of finished sections later set to
                    ' 1.
                    Dim TheMatrix(CurrentColumnArray.Last.Points.Count - 1, CurrentColumnArray.Count - 1) As Integer
                    Dim LastPixelWithinSegment As Boolean
                    Dim CurrentSegmentCounter As Integer
                    LastPixelWithinSegment = False
                    CurrentSegmentCounter = 0
                    ' Each column is scanned from row 0 upward in index, and each run of inside
                    ' points becomes a segment numbered from 1. The run's first row is added to
                    ' ColumnStartPointIndex, and its last row to ColumnEndPointIndex when an
                    ' outside point follows. Inside rows 2 to 5 and 9 to 12 give segment 1 (rows
                    ' 2-5) and segment 2 (rows 9-12), with Segment 0 on every outside point.
                    For CounterColumnArray As Integer = 0 To CurrentColumnArray.Count - 1
                        CurrentSegmentCounter = 0
                        LastPixelWithinSegment = False
                        For Row1 As Integer = 0 To CurrentColumnArray(CounterColumnArray).Points.Count - 1
                            If tempregion.IsVisible(CurrentColumnArray(CounterColumnArray).Points(Row1)) = True Then
                                TheMatrix(Row1, CounterColumnArray) = 0
                                If LastPixelWithinSegment = False Then
                                    CurrentSegmentCounter += 1
                                    If CurrentSegmentCounter > MaxSegmentSize Then MaxSegmentSize = CurrentSegmentCounter
                                    LastPixelWithinSegment = True
                                    CurrentColumnArray(CounterColumnArray).ColumnStartPointIndex.Add(Row1)
                                End If
                                CurrentColumnArray(CounterColumnArray).Segment(Row1) = CurrentSegmentCounter
                            Else
                                TheMatrix(Row1, CounterColumnArray) = 1
                                CurrentColumnArray(CounterColumnArray).Segment(Row1) = 0
                                If LastPixelWithinSegment = True Then
                                    LastPixelWithinSegment = False
                                    CurrentColumnArray(CounterColumnArray).ColumnEndPointIndex.Add(Row1 - 1)
                                End If
                            End If
                        Next
                        CurrentColumnArray(CounterColumnArray).NumberOfSegments = CurrentSegmentCounter
                    Next

                    'now we need all the segments with the same MaxSegment Size to have the same section in the plot.
                    Dim LastSegmentNumber As Integer = 0
                    ' Sections collect matching segments of neighbouring columns; each Sections
                    ' entry holds one PointColumn per source column it spans.
                    Dim ListOfSections As New List(Of Sections)
                    Dim SectionnumberID As Integer, ObjectPtY As Integer

                    ' Whenever a column's segment count differs from the previous column's, a new
                    ' block of that many sections is appended and ObjectStartX restarts. Segment k
                    ' of an n-segment column therefore goes to the k-th of the last n sections.
                    ' For counts 1, 1, 2, 2, 1 the sections are A for columns 0-1, B and C for
                    ' columns 2-3, and D for column 4.
                    For CurrentCounterColumnArray As Integer = 0 To CurrentColumnArray.Count - 1
                        'create the maximum number of plots for each column.
                        'the maximum number of plots beong the current max segment size .
                        If LastSegmentNumber <> CurrentColumnArray(CurrentCounterColumnArray).NumberOfSegments Then
                            'increase the number of segments
                            LastSegmentNumber = CurrentColumnArray(CurrentCounterColumnArray).NumberOfSegments
                            For CounterSegments As Integer = 1 To CurrentColumnArray(CurrentCounterColumnArray).NumberOfSegments
                                ListOfSections.Add(New Sections)
                            Next CounterSegments
                            ObjectStartX = 0
                        End If
                        ' ObjectStartX counts columns within the current block. A section gains a
                        ' new PointColumn only when it has fewer columns than that count, so each
                        ' source column adds at most one column to a section.
                        ObjectStartX = ObjectStartX + 1
                        'NOW WE SHALL ADD THE COLUMNS with the correct segment to the correct Class (Sections)
                        'I shall run through the column from start to end. and the reverse;
                        If IsOdd(CurrentCounterColumnArray) = True Then
                            'filling up
                            For i As Integer = 0 To CurrentColumnArray(CurrentCounterColumnArray).Points.Count - 1
                                ' Odd columns are walked with rising row index and even columns
                                ' with falling index, so consecutive columns of a section run in
                                ' opposite directions.
                                SectionnumberID = CurrentColumnArray(CurrentCounterColumnArray).Segment(i)

                                If SectionnumberID <> 0 Then 'only if this point is on a segment
                                    ' The section index counts back from the end of the list. In
                                    ' the example above, column 2's segment 1 goes to index 3 - (2
                                    ' - 1) - 1 = 1 (B), and its segment 2 goes to index 2 (C).
                                    ObjectPtY = ListOfSections.Count - (CurrentColumnArray(CurrentCounterColumnArray).NumberOfSegments - SectionnumberID) - 1
                                    If ListOfSections(ObjectPtY).Columns.Count < ObjectStartX Then
                                        ListOfSections(ObjectPtY).Columns.Add(New PointColumn)
                                        ' BaseColumnIndexX and the row indices stored below tie
                                        ' this section column back to its grid column and rows;
                                        ' the routing step builds its grid coordinates from them
                                        ' and maps solved grid points back through them.
                                        ListOfSections(ObjectPtY).Columns.Last.BaseColumnIndexX = CurrentCounterColumnArray
                                        ListOfSections(ObjectPtY).Columns.Last.ColumnSpacing = CurrentColumnArray(CurrentCounterColumnArray).ColumnSpacing
                                    End If

                                    ' When the walk reaches the first or last row of this segment,
                                    ' that point and its row index are stored as the column's
                                    ' start or end.
                                    If CurrentColumnArray(CurrentCounterColumnArray).ColumnStartPointIndex(SectionnumberID - 1) = i Then
                                        ListOfSections(ObjectPtY).Columns.Last.ColumnStartPoint = New PointF(
                                        CurrentColumnArray(CurrentCounterColumnArray).Points(i).X, CurrentColumnArray(CurrentCounterColumnArray).Points(i).Y)
                                        ListOfSections(ObjectPtY).Columns.Last.BaseColumnStartPointY = i
                                    End If
                                    If CurrentColumnArray(CurrentCounterColumnArray).ColumnEndPointIndex(SectionnumberID - 1) = i Then
                                        ListOfSections(ObjectPtY).Columns.Last.ColumnEndPoint = New PointF(
                                        CurrentColumnArray(CurrentCounterColumnArray).Points(i).X, CurrentColumnArray(CurrentCounterColumnArray).Points(i).Y)
                                        ListOfSections(ObjectPtY).Columns.Last.BaseColumnEndPointY = i
                                    End If
                                    ' Flagged points always become stitches, and unflagged
                                    ' boundary points are kept too, except that SoftFillEdge drops
                                    ' the first boundary point the walk reaches. With rising
                                    ' indices that is the start row, so here the start point
                                    ' depends on SoftFillEdge while the end point is always kept.
                                    If CurrentColumnArray(CurrentCounterColumnArray).Pattern(i) = True Then
                                        ListOfSections(ObjectPtY).Columns.Last.Points.Add(New PointF(CurrentColumnArray(CurrentCounterColumnArray).Points(i).X, CurrentColumnArray(CurrentCounterColumnArray).Points(i).Y))
                                        ListOfSections(ObjectPtY).SectionNumber = CurrentColumnArray(CurrentCounterColumnArray).Segment(i)
                                    Else
                                        If Not Graphic.SoftFillEdge = True Then
                                            If CurrentColumnArray(CurrentCounterColumnArray).ColumnStartPointIndex(SectionnumberID - 1) = i Then
                                                ListOfSections(ObjectPtY).Columns.Last.Points.Add(New PointF(CurrentColumnArray(CurrentCounterColumnArray).Points(i).X, CurrentColumnArray(CurrentCounterColumnArray).Points(i).Y))
                                                ListOfSections(ObjectPtY).SectionNumber = CurrentColumnArray(CurrentCounterColumnArray).Segment(i)
                                            End If
                                        End If
                                        If CurrentColumnArray(CurrentCounterColumnArray).ColumnEndPointIndex(SectionnumberID - 1) = i Then
                                            ListOfSections(ObjectPtY).Columns.Last.Points.Add(New PointF(CurrentColumnArray(CurrentCounterColumnArray).Points(i).X, CurrentColumnArray(CurrentCounterColumnArray).Points(i).Y))
                                            ListOfSections(ObjectPtY).SectionNumber = CurrentColumnArray(CurrentCounterColumnArray).Segment(i)
                                        End If
                                    End If

                                End If 'only if this point is on a segment
                            Next
                        Else
                            'filling down
                            For i As Integer = CurrentColumnArray(CurrentCounterColumnArray).Points.Count - 1 To 0 Step -1
                                ' This branch applies the same mapping as above, with rows visited
                                ' from the highest index down.
                                SectionnumberID = CurrentColumnArray(CurrentCounterColumnArray).Segment(i)

                                If SectionnumberID <> 0 Then 'only if this point is on a segment
                                    ObjectPtY = ListOfSections.Count - (CurrentColumnArray(CurrentCounterColumnArray).NumberOfSegments - SectionnumberID) - 1
                                    If ListOfSections(ObjectPtY).Columns.Count < ObjectStartX Then
                                        ListOfSections(ObjectPtY).Columns.Add(New PointColumn)
                                        ListOfSections(ObjectPtY).Columns.Last.BaseColumnIndexX = CurrentCounterColumnArray
                                        ListOfSections(ObjectPtY).Columns.Last.ColumnSpacing = CurrentColumnArray(CurrentCounterColumnArray).ColumnSpacing
                                    End If

                                    If CurrentColumnArray(CurrentCounterColumnArray).ColumnStartPointIndex(SectionnumberID - 1) = i Then
                                        ListOfSections(ObjectPtY).Columns.Last.ColumnStartPoint = New PointF(
                                        CurrentColumnArray(CurrentCounterColumnArray).Points(i).X, CurrentColumnArray(CurrentCounterColumnArray).Points(i).Y)
                                        ListOfSections(ObjectPtY).Columns.Last.BaseColumnStartPointY = i
                                    End If
                                    If CurrentColumnArray(CurrentCounterColumnArray).ColumnEndPointIndex(SectionnumberID - 1) = i Then
                                        ListOfSections(ObjectPtY).Columns.Last.ColumnEndPoint = New PointF(
                                        CurrentColumnArray(CurrentCounterColumnArray).Points(i).X, CurrentColumnArray(CurrentCounterColumnArray).Points(i).Y)
                                        ListOfSections(ObjectPtY).Columns.Last.BaseColumnEndPointY = i
                                    End If
                                    ' With falling indices the first boundary reached is the end
                                    ' row. In this branch it is therefore the end point that
                                    ' SoftFillEdge drops, while the start point is always kept.
                                    If CurrentColumnArray(CurrentCounterColumnArray).Pattern(i) = True Then
                                        ListOfSections(ObjectPtY).Columns.Last.Points.Add(New PointF(CurrentColumnArray(CurrentCounterColumnArray).Points(i).X, CurrentColumnArray(CurrentCounterColumnArray).Points(i).Y))
                                        ListOfSections(ObjectPtY).SectionNumber = CurrentColumnArray(CurrentCounterColumnArray).Segment(i)
                                    Else
                                        If CurrentColumnArray(CurrentCounterColumnArray).ColumnStartPointIndex(SectionnumberID - 1) = i Then
                                            ListOfSections(ObjectPtY).Columns.Last.Points.Add(New PointF(CurrentColumnArray(CurrentCounterColumnArray).Points(i).X, CurrentColumnArray(CurrentCounterColumnArray).Points(i).Y))
                                            ListOfSections(ObjectPtY).SectionNumber = CurrentColumnArray(CurrentCounterColumnArray).Segment(i)
                                        End If
                                        If Not Graphic.SoftFillEdge = True Then
                                            If CurrentColumnArray(CurrentCounterColumnArray).ColumnEndPointIndex(SectionnumberID - 1) = i Then
                                                ListOfSections(ObjectPtY).Columns.Last.Points.Add(New PointF(CurrentColumnArray(CurrentCounterColumnArray).Points(i).X, CurrentColumnArray(CurrentCounterColumnArray).Points(i).Y))
                                                ListOfSections(ObjectPtY).SectionNumber = CurrentColumnArray(CurrentCounterColumnArray).Segment(i)
                                            End If
                                        End If
                                    End If

                                End If 'only if this point is on a segment
                            Next
                        End If
                    Next

                    'now we have a set of lists the next step is to separated any sections actually isolated in that specific plane.
                    'once they are separated into a list we need to order them in numerical order. that is the first stage.
                    SplitDisjoinedSections(ListOfSections)

                    'once done reorder them into the correct list order
                    For CounterListSections As Integer = 0 To ListOfSections.Count - 2
                        ' OrderSectionList is called for every index except the last, after
                        ' SplitDisjoinedSections and before GroupSectionList. The list order these
                        ' calls leave is what the section IDs and SectionOrdering below refer to.
                        OrderSectionList(CounterListSections, ListOfSections)
                    Next

                    GroupSectionList(ListOfSections, Graphic)

                    Dim iGraphic As Integer
                    Dim ListOfPoints As List(Of PointF)
                    Dim StartColumnX, StartRowY, EndColumnX, EndRowY As Integer
                    ' "Auto" rebuilds the section order and one start-path child per section.
                    ' Otherwise, a non-empty CombineSections merges the listed sections and
                    ' rebuilds the order only if the section count changed. When neither applies,
                    ' the stored SectionOrdering is used as it is.
                    If Graphic.EditFillOrder = "Auto" Then

                        Graphic.SectionOrdering.Clear()
                        Graphic.CombineSections = ""
                        ' Old start-path children are removed before new ones are added, so
                        ' repeated regenerations keep one per section.
                        ClearSectionChildGraphics(Graphic)
                        For CounterSections As Integer = 0 To ListOfSections.Count - 1
                            'between every section we need to add a partial hidden graphic and ensure that the point that meet are equidistant.
                            ListOfSections(CounterSections).ID = CounterSections + 1
                            Graphic.SectionOrdering.Add(New SectionOrderingClass(CounterSections, 0, -1, 0))
                            ' Each section gets a child drawn as an AsDrawnSingle line with
                            ' StichLength 25 and flagged as a section start path. Its SectionID is
                            ' the list index plus one, the same +1 used when
                            ' ReturnGraphicForSectionID looks it up further down.
                            Graphic.ChildGraphic.Add(New GraphicOject)
                            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                            Graphic.ChildGraphic.Last.SectionID = CounterSections + 1
                            Graphic.ChildGraphic.Last.TypeOfStichLine = "AsDrawnSingle"
                            Graphic.ChildGraphic.Last.StichLength = CSng(25)
                            Graphic.ChildGraphic.Last.IsSectionStartPath = True
                            CreateHandles(Me, Graphic.ChildGraphic.Last)
                            ' The handle paths are moved into screen coordinates with moreMatrix,
                            ' one HandlePath per path point.
                            For i2 As Integer = 0 To Graphic.ChildGraphic.Last.PathPoints.Count - 1
                                Graphic.ChildGraphic.Last.HandlePath(i2).Transform(moreMatrix)
                            Next
                        Next CounterSections

                        ' The routing and emission steps below read SectionOrdering as
                        ' CreateListOrderAndDirection leaves it.
                        CreateListOrderAndDirection(ListOfSections, Graphic)

                        ' iGraphic is the first routing index. A value of 0 routes only between
                        ' consecutive sections; -1 adds one extra route from the previous
                        ' graphic's last stitch to the first section.
                        iGraphic = 0
                        ListOfPoints = New List(Of PointF)

                        ' The previous graphic's last stitch comes from PreviousGraphic when one
                        ' is passed, otherwise from MyGraphicObjects at index ID - 2. Both cases
                        ' need an ID of at least 2 and UsePreviousGraphicsLastPointForStartPath,
                        ' and the point is rotated into the fill's rotated frame before use.
                        If Not IsNothing(PreviousGraphic) Then
                            'this should check the previous graphic and adjust the offset variable.
                            If Graphic.UsePreviousGraphicsLastPointForStartPath = True And Graphic.ID - 2 >= 0 Then
                                ListOfPoints.Add(New PointF(PreviousGraphic.StichLinePoints.Last.X, PreviousGraphic.StichLinePoints.Last.Y))
                                RotatePointArray(Graphic.Angle, ListOfPoints, BoundingBox(0))
                                iGraphic = -1
                            End If
                        Else
                            If Graphic.UsePreviousGraphicsLastPointForStartPath = True And Graphic.ID - 2 >= 0 Then
                                ListOfPoints.Add(New PointF(MyGraphicObjects(CInt(Graphic.ID - 2)).StichLinePoints.Last.X, MyGraphicObjects(CInt(Graphic.ID - 2)).StichLinePoints.Last.Y))
                                RotatePointArray(Graphic.Angle, ListOfPoints, BoundingBox(0))
                                iGraphic = -1
                            End If
                        End If

                        ' Each pass routes from the exit of one section to the entry of the next
                        ' in SectionOrdering. A fresh MazeSolver is built from TheMatrix on every
                        ' pass, so cells set in earlier passes are part of the grid later routes
                        ' are solved on.
                        For finishID As Integer = iGraphic To Graphic.SectionOrdering.Count - 2

                            Dim Solver As New MazeSolverModule.MazeSolver(TheMatrix)
                            Dim MyIntegerPathList As New List(Of Point)

                            'findout what is the last column and last row and link it to the next column and the next row
                            If finishID >= 0 Then
                                ' A section is left from its last column, or from its first when
                                ' IsBackwards. The exit row is the end row for an odd column
                                ' (walked with rising index) and the start row for an even one.
                                ' The direction flag is read from the SectionOrdering entry at the
                                ' position equal to the section ID.
                                StartSectionID = Graphic.SectionOrdering(finishID).SectionID
                                If Graphic.SectionOrdering(StartSectionID).IsBackwards Then
                                    StartColumnX = ListOfSections(StartSectionID).Columns.First.BaseColumnIndexX  'section number is the column number
                                Else
                                    StartColumnX = ListOfSections(StartSectionID).Columns.Last.BaseColumnIndexX  'section number is the column number
                                End If
                                If IsOdd(StartColumnX) Then
                                    If Graphic.SectionOrdering(StartSectionID).IsBackwards Then
                                        StartRowY = ListOfSections(StartSectionID).Columns.First.BaseColumnEndPointY
                                    Else
                                        StartRowY = ListOfSections(StartSectionID).Columns.Last.BaseColumnEndPointY
                                    End If
                                Else
                                    If Graphic.SectionOrdering(StartSectionID).IsBackwards Then
                                        StartRowY = ListOfSections(StartSectionID).Columns.First.BaseColumnStartPointY
                                    Else
                                        StartRowY = ListOfSections(StartSectionID).Columns.Last.BaseColumnStartPointY
                                    End If
                                End If
                            Else
                                ' For the extra first route, the start point is turned into grid
                                ' coordinates: column = (X - left) / Spacing and row = Y - top,
                                ' both rounded. With left 100, Spacing 2 and X 111, the column is
                                ' CInt(5.5) = 6.
                                StartColumnX = CInt((ListOfPoints(0).X - BoundingBox2(1).X) / Graphic.Spacing)
                                StartRowY = CInt((ListOfPoints(0).Y - BoundingBox2(1).Y))
                            End If
                            ' The next section is entered by the mirror of the exit rule: at its
                            ' first column, or its last when IsBackwards, using the end row for
                            ' odd columns and the start row for even ones.
                            Dim EndSectionID As Integer = Graphic.SectionOrdering(finishID + 1).SectionID

                            If Graphic.SectionOrdering(EndSectionID).IsBackwards Then
                                EndColumnX = ListOfSections(EndSectionID).Columns.Last.BaseColumnIndexX  'section number is the column number
                            Else
                                EndColumnX = ListOfSections(EndSectionID).Columns.First.BaseColumnIndexX  'section number is the column number
                            End If
                            If IsOdd(EndColumnX) Then
                                If Graphic.SectionOrdering(EndSectionID).IsBackwards Then
                                    EndRowY = ListOfSections(EndSectionID).Columns.Last.BaseColumnEndPointY
                                Else
                                    EndRowY = ListOfSections(EndSectionID).Columns.First.BaseColumnEndPointY
                                End If
                            Else
                                If Graphic.SectionOrdering(EndSectionID).IsBackwards Then
                                    EndRowY = ListOfSections(EndSectionID).Columns.Last.BaseColumnStartPointY
                                Else
                                    EndRowY = ListOfSections(EndSectionID).Columns.First.BaseColumnStartPointY
                                End If
                            End If

                            Solver.AllowDiagonals = True

                            ' The route comes back as grid points with X as the column index and Y
                            ' as the row index, which is how the loop below reads it.
                            Solver.GetSolvedPath(StartColumnX, StartRowY, EndColumnX, EndRowY, MyIntegerPathList)
                            'draw from start to end of the solved path

                            CreateNewGraphObject()

                            ' The route graphic is tagged with the destination section's ID plus
                            ' one, matching that section's start-path child.
                            MyCurrentGraphObject.SectionID = EndSectionID + 1

                            Dim repeatProg As Integer, index1 As Integer
                            Dim TempColumn As PointColumn
                            ' Any exception in this block skips the rest of this route without a
                            ' message, and routing continues with the next pair.
                            Try
                                Dim TempListOfPoints1 As New List(Of PointF)
                                ' Every grid point is mapped back to a real point through each
                                ' section column that covers it. At a section's first or last
                                ' column the route's own row is kept; in inner columns the
                                ' column's midpoint row is used, so rows 10 to 30 give row 20. A
                                ' grid point covered by several section columns adds several
                                ' points.
                                For Each pT As Point In MyIntegerPathList
                                    For SectionCounter As Integer = 0 To ListOfSections.Count - 1
                                        For ColumnIndex As Integer = 0 To ListOfSections(SectionCounter).Columns.Count - 1
                                            If pT.X = ListOfSections(SectionCounter).Columns(ColumnIndex).BaseColumnIndexX And
                                            pT.Y >= ListOfSections(SectionCounter).Columns(ColumnIndex).BaseColumnStartPointY And pT.Y <= ListOfSections(SectionCounter).Columns(ColumnIndex).BaseColumnEndPointY Then

                                                If ColumnIndex = 0 Or ColumnIndex = ListOfSections(SectionCounter).Columns.Count - 1 Then
                                                    repeatProg = pT.Y
                                                Else
                                                    repeatProg = CInt((ListOfSections(SectionCounter).Columns(ColumnIndex).BaseColumnStartPointY + ListOfSections(SectionCounter).Columns(ColumnIndex).BaseColumnEndPointY) / 2)
                                                End If
                                                index1 = pT.X
                                                TempListOfPoints1.Add(New PointF(CurrentColumnArray(index1).Points(repeatProg).X, CurrentColumnArray(index1).Points(repeatProg).Y))

                                            End If
                                        Next
                                    Next
                                Next
                                If TempListOfPoints1.Count > 0 Then

                                    ' The extra first route begins exactly at the previous
                                    ' graphic's last stitch.
                                    If finishID = -1 Then
                                        TempListOfPoints1.Insert(0, New PointF(ListOfPoints(0).X, ListOfPoints(0).Y))
                                    End If
                                    ' Route points are passed through RemoveShortStitches at
                                    ' StichLength and rotated back out of the fill frame, then
                                    ' appended to the route graphic. AddStartPathGraphic is then
                                    ' given the fill graphic.
                                    TempListOfPoints1 = RemoveShortStitches(TempListOfPoints1, Graphic.StichLength)
                                    RotatePointArray(-Graphic.Angle, TempListOfPoints1, BoundingBox(0))
                                    For Each SolvedPoint As PointF In TempListOfPoints1
                                        'adding a line between the next point from where we just finished to this point.
                                        AddPointsToCurrentGraphic(New PointF(SolvedPoint.X, SolvedPoint.Y))
                                    Next
                                    AddStartPathGraphic(Graphic)

                                End If
                            Catch ex As Exception

                            End Try

                            ' After routing away from a section, all its grid cells are set to 1,
                            ' the value used for outside cells, so later solvers see them the same
                            ' way as outside cells.
                            If finishID >= 0 Then
                                For ColumnCounter As Integer = 0 To ListOfSections(StartSectionID).Columns.Count - 1
                                    TempColumn = ListOfSections(StartSectionID).Columns(ColumnCounter)
                                    For repeat3 As Integer = TempColumn.BaseColumnStartPointY To TempColumn.BaseColumnEndPointY
                                        TheMatrix(repeat3, TempColumn.BaseColumnIndexX) = 1
                                    Next
                                Next
                            End If

                        Next finishID
                    ElseIf Not Graphic.CombineSections = "" Then
                        Dim SplitValuM() As String

                        ' CombineSections is read as colon-separated pairs of integers, so
                        ' "a:b:c:d" means (a, b) then (c, d). Each pair goes to
                        ' GroupColSectionList, so the text needs an even number of integer fields.
                        SplitValuM = Split(Graphic.CombineSections, ":")
                        'here we need to group the elements of the split value 220:225

                        For combinationOf As Integer = 0 To SplitValuM.Count - 1 Step 2

                            GroupColSectionList(ListOfSections, CInt(SplitValuM(combinationOf)), CInt(SplitValuM(combinationOf + 1)))

                        Next
                        ' The ordering and start-path children are rebuilt only when grouping
                        ' changed the section count, so a stored manual order survives as long as
                        ' the count still matches.
                        If Not Graphic.SectionOrdering.Count = ListOfSections.Count Then
                            Graphic.SectionOrdering.Clear()
                            ClearSectionChildGraphics(Graphic)
                            For CounterSections As Integer = 0 To ListOfSections.Count - 1
                                Graphic.SectionOrdering.Add(New SectionOrderingClass(CounterSections, 0, -1, 0))
                                Graphic.ChildGraphic.Add(New GraphicOject)
                                Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                                Graphic.ChildGraphic.Last.SectionID = CounterSections + 1
                                Graphic.ChildGraphic.Last.TypeOfStichLine = "AsDrawnSingle"
                                Graphic.ChildGraphic.Last.StichLength = CSng(25)
                                Graphic.ChildGraphic.Last.IsSectionStartPath = True
                                CreateHandles(Me, Graphic.ChildGraphic.Last)
                                For i2 As Integer = 0 To Graphic.ChildGraphic.Last.PathPoints.Count - 1
                                    Graphic.ChildGraphic.Last.HandlePath(i2).Transform(moreMatrix)
                                Next
                            Next
                        End If

                    End If

                    Dim combinationOfsectionHasBeenadded As Boolean
                    Dim startColumn2 As Integer
                    Dim beginningSectionValue As Integer
                    Dim SectionDirection As Integer
                    Dim startposition1 As Integer, endColumn1 As Integer, RC As Integer
                    combinationOfsectionHasBeenadded = False

                    ' Sections are stitched in SectionOrdering order. For each one, an optional
                    ' start-path line comes first, then its columns from first to last, or from
                    ' last to first when IsBackwards. startColumn2 holds the first column visited
                    ' and beginningSectionValue the last.
                    For CounterSection2 As Integer = 0 To Graphic.SectionOrdering.Count - 1
                        SectionnumberID = Graphic.SectionOrdering(CounterSection2).SectionID

                        If Graphic.SectionOrdering(SectionnumberID).IsBackwards Then
                            startColumn2 = ListOfSections(SectionnumberID).Columns.Count - 1
                            beginningSectionValue = 0
                            SectionDirection = -1
                        Else
                            startColumn2 = 0
                            beginningSectionValue = ListOfSections(SectionnumberID).Columns.Count - 1
                            SectionDirection = 1
                        End If
                        Dim tempGraphicObject3 As GraphicOject = ReturnGraphicForSectionID(Graphic, SectionnumberID + 1)
                        Dim ObjectStitched As Boolean = False
                        Dim ListOfPointstemp As List(Of PointF)
                        Dim PointList1 As List(Of PointF)

                        If Not IsNothing(tempGraphicObject3) Then
                            ' When the section's start-path child has points, it is stitched
                            ' first. Its path points are passed through AddStichesToLongLines at
                            ' StichLength and rotated into the fill frame, so the final
                            ' back-rotation treats them like the section points.
                            If tempGraphicObject3.PathPoints.Count > 0 And tempGraphicObject3.IsSectionStartPath = True Then
                                ObjectStitched = True

                                ' ObjectStitched allows the gap to the section's first point to be
                                ' filled further down even in Auto mode.
                                ListOfPointstemp = CopyClasses.CopyClass(tempGraphicObject3.PathPoints)
                                AddStichesToLongLines(ListOfPointstemp, Graphic.StichLength)
                                RotatePointArray(Graphic.Angle, ListOfPointstemp, BoundingBox(0))
                                For repeatTemp As Integer = 0 To ListOfPointstemp.Count - 1

                                    ' With AddStitchesToLines, the jump from the last stitch so
                                    ' far to the start path's first point is passed through
                                    ' AddStichesToLongLines. Only the points it gains between the
                                    ' two ends are added, since the start already exists and the
                                    ' end is added right after.
                                    If Graphic.AddStitchesToLines = True And
                                                        repeatTemp = 0 Then ' we need to create the points on a line then and this maybe the place to do it.
                                        PointList1 = New List(Of PointF)

                                        If Graphic.StichLinePoints.Count > 0 Then

                                            PointList1.Add(New PointF(Graphic.StichLinePoints.Last.X, Graphic.StichLinePoints.Last.Y))
                                            PointList1.Add(New PointF(ListOfPointstemp(repeatTemp).X, ListOfPointstemp(repeatTemp).Y))
                                            AddStichesToLongLines(PointList1, Graphic.StichLength)

                                            If PointList1.Count > 2 Then

                                                For c As Integer = 1 To PointList1.Count - 2

                                                    Graphic.StichLinePoints.Add(New PointF(PointList1(c).X, PointList1(c).Y))
                                                    Graphic.StitchLineInfo.Add(
                                    New StitchPointProperties(
                                        SectionnumberID, 0, False, False, False,
                                        ReturnAppliqueType(Graphic.AppliqueStep),
                                        Graphic.ColorNumber))

                                                Next
                                            End If
                                        End If
                                    End If
                                    Graphic.StichLinePoints.Add(New PointF(ListOfPointstemp(repeatTemp).X, ListOfPointstemp(repeatTemp).Y))
                                    Graphic.StitchLineInfo.Add(
                                    New StitchPointProperties(
                                        SectionnumberID, 0, False, False, False,
                                        ReturnAppliqueType(Graphic.AppliqueStep),
                                        Graphic.ColorNumber))

                                Next

                            End If
                        End If

                        For startColumn As Integer = startColumn2 To beginningSectionValue Step SectionDirection

                            ' IsStartStopReversed runs every column of the section from its last
                            ' point to its first instead of from first to last.
                            If Graphic.SectionOrdering(SectionnumberID).IsStartStopReversed Then
                                startposition1 = ListOfSections(SectionnumberID).Columns(startColumn).Points.Count - 1
                                endColumn1 = 0
                                RC = -1  'end is at top
                            Else
                                startposition1 = 0
                                endColumn1 = ListOfSections(SectionnumberID).Columns(startColumn).Points.Count - 1
                                RC = 1 'end is at bottom
                            End If

                            For startColumn1 As Integer = startposition1 To endColumn1 Step RC 'StartColumn1 is the point on the column
                                'add here so that the first point is added aswel as the last point.
                                If Graphic.AddStitchesToLines = True And
                                           startColumn = startColumn2 And startColumn1 = startposition1 Then ' we need to create the points on a line then and this maybe the place to do it.
                                    ' The gap from the previous stitch to the section's first
                                    ' point gets the same treatment, but only in Manual mode or
                                    ' after a start path was stitched; otherwise the list stays at
                                    ' two points and nothing is inserted.
                                    Dim pointlist4 As New List(Of PointF)
                                    If Graphic.StichLinePoints.Count > 0 Then

                                        pointlist4.Add(New PointF(Graphic.StichLinePoints.Last.X, Graphic.StichLinePoints.Last.Y))
                                        pointlist4.Add(New PointF(ListOfSections(SectionnumberID).Columns(startColumn).Points(startColumn1).X, ListOfSections(SectionnumberID).Columns(startColumn).Points(startColumn1).Y))
                                        If Graphic.EditFillOrder = "Manual" Then
                                            AddStichesToLongLines(pointlist4, Graphic.StichLength)

                                        ElseIf ObjectStitched = True Then
                                            AddStichesToLongLines(pointlist4, Graphic.StichLength)
                                        End If

                                        If pointlist4.Count > 2 Then

                                            For c As Integer = 1 To pointlist4.Count - 2

                                                Graphic.StichLinePoints.Add(New PointF(pointlist4(c).X, pointlist4(c).Y))
                                                Graphic.StitchLineInfo.Add(New StitchPointProperties(SectionnumberID, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))

                                            Next
                                        End If

                                    End If
                                End If
                                Graphic.StichLinePoints.Add(New PointF(ListOfSections(SectionnumberID).Columns(startColumn).Points(startColumn1).X, ListOfSections(SectionnumberID).Columns(startColumn).Points(startColumn1).Y))
                                ' The point in the middle column at the middle index gets True as
                                ' the third flag. CInt rounds halves to even, so 5 columns pick
                                ' column 2 and 7 columns pick column 4. Otherwise, the section's
                                ' first point gets the fourth flag and its last point the fifth.
                                If startColumn = CInt(ListOfSections(SectionnumberID).Columns.Count / 2) And startColumn1 = CInt(ListOfSections(SectionnumberID).Columns(startColumn).Points.Count / 2) Then
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(SectionnumberID, 0, True, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Else
                                    combinationOfsectionHasBeenadded = False
                                    If startColumn1 = startposition1 And startColumn = startColumn2 Then
                                        Graphic.StitchLineInfo.Add(New StitchPointProperties(SectionnumberID, 0, False, True, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                        combinationOfsectionHasBeenadded = True
                                    End If
                                    If startColumn1 = endColumn1 And startColumn = beginningSectionValue Then
                                        Graphic.StitchLineInfo.Add(New StitchPointProperties(SectionnumberID, 0, False, False, True, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                        combinationOfsectionHasBeenadded = True
                                    End If
                                    If combinationOfsectionHasBeenadded = False Then
                                        Graphic.StitchLineInfo.Add(New StitchPointProperties(SectionnumberID, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))

                                    End If

                                End If

                            Next
                        Next

                    Next

                    ' All stitches of this fill are rotated back by -Angle about the same pivot,
                    ' undoing the region rotation. Underlay, end path and lock stitches are then
                    ' added in the same order as for line types, and Exit Sub keeps those steps
                    ' from running again.
                    RotatePointArray(-Graphic.Angle, Graphic.StichLinePoints, BoundingBox(0))
                    AddUnderlay(Graphic)
                    AddEndPath(Graphic)
                    AddLockStiches(Graphic)

                    Exit Sub

                Case Else
                    Graphic.MainPathFlattened.Flatten(TempMatrix1, 1)
            End Select

            ' The walk list is refreshed from the flattened path for every type that reaches here.
            PointsInGraphic = CopyClasses.CopyClass(Graphic.MainPathFlattened.PathData.Points).ToList

            ' An empty path leaves the stitch lists as they were.
            If PointsInGraphic.Count > 0 Then
                'only if there are already points we need to create the stitches.
                Dim PathNumber As Single = 0
                ' ChainStep is the position inside the repeating cycle of Chain, Hand and Wide
                ' stitches, and it carries over between loop passes.
                Dim ChainStep As Integer = 0
                Dim ColumnPointObject As New List(Of PointF)
                Dim TotalLength As Single = 0
                Dim stepSize As Single = 0
                Dim StichLineLength As Single = 0
                Dim lengthOfFigure1 As Single
                Dim SpacingPoint1 As Integer
                Dim satinDistance1 As Single = 0
                Dim satinDistance2 As Single = 0
                Dim SatinPointIndex As Integer, loopCounter As Integer
                ' Set once the user agrees to go past 100000 stitches, so the question is asked at
                ' most once per call.
                Dim ContinuePastStitchLimit As Boolean = False
                Dim NoOffScreenGraphics As System.Drawing.Graphics
                Dim NoThumbNailBitMap As Bitmap

                Select Case Graphic.TypeOfStichLine
                    ' The motif in StichObjectPoints is laid along the path starting from the
                    ' path's first point. Each motif point's X step becomes a distance along the
                    ' path, and its Y becomes an offset from the path.
                    Case "StitchPattern"
                        'The plan here is to actually make the stitchline be a copy of the current path but flattened.
                        ' that way we can manipulate the stitchway as much as we like but at all times still maintain the 
                        'ability to recreate the original path as needed.
                        Graphic.StichLinePoints.Clear()
                        Graphic.StitchLineInfo.Clear()
                        StichLines(0) = New PointF(CType(PointsInGraphic(0).X, Single), CType(PointsInGraphic(0).Y, Single))
                        Graphic.StichLinePoints.Add(StichLines(0))
                        Graphic.StitchLineInfo.Add(
                                New StitchPointProperties(
                                    -1, 0, False, False, False,
                                    ReturnAppliqueType(Graphic.AppliqueStep),
                                    Graphic.ColorNumber))
                        ' An empty motif leaves just the start point.
                        If Graphic.StichObjectPoints.Count = 0 Then
                            Exit Sub
                        End If

                        ' PatternAuto fits whole motif copies to the path. PatternCount is path
                        ' length over motif width, rounded, and PatternScale stretches the motif
                        ' so the copies fill the path exactly: a path 100 long with a motif 30
                        ' wide gives 3 copies scaled by 100/90, about 1.11. stepSize ends as the
                        ' motif width, and StichLineLength holds the largest running width.
                        If Graphic.PatternAuto = True Then
                            For CounterPoint1 As Integer = 1 To PointsInGraphic.Count - 1
                                TotalLength = TotalLength + ((PointsInGraphic(CounterPoint1).X - PointsInGraphic(CounterPoint1 - 1).X) ^ 2 + (PointsInGraphic(CounterPoint1).Y - PointsInGraphic(CounterPoint1 - 1).Y) ^ 2) ^ 0.5
                            Next
                            For CounterPoint1 As Integer = 1 To Graphic.StichObjectPoints.Count - 1
                                stepSize = stepSize + (Graphic.StichObjectPoints(CounterPoint1).X - Graphic.StichObjectPoints(CounterPoint1 - 1).X)
                                If stepSize > StichLineLength Then
                                    StichLineLength = stepSize
                                End If
                            Next
                            Graphic.PatternCount = CInt(TotalLength / stepSize)

                            Graphic.PatternScale = TotalLength / (stepSize * Graphic.PatternCount)
                        End If

                        ' Scales of zero or less fall back to 1, which also covers stored values
                        ' when PatternAuto is off.
                        If Graphic.PatternScale <= 0 Then Graphic.PatternScale = 1
                        If Graphic.PatternScaleY <= 0 Then Graphic.PatternScaleY = 1

                        For counter1 As Integer = 0 To Graphic.StichObjectPoints.Count - 1
                            ' The motif is scaled once here, and the stitch loop lays this scaled
                            ' copy PatternCount times.
                            ListPoint1 = New PointF(Graphic.PatternScale * Graphic.StichObjectPoints(counter1).X, Graphic.PatternScaleY * Graphic.StichObjectPoints(counter1).Y)
                            ColumnPointObject.Add(ListPoint1)
                        Next
                        'and create the object scaled
                        ListPoint1 = New PointF(0, 0)
                        ' AdjustLastPoint fills ListPoint1 from StichLineLength and the path, and
                        ' that point is appended as an extra final point of the walk list.
                        AdjustLastPoint(StichLineLength, PointsInGraphic, ListPoint1)
                        PointsInGraphic.Add(ListPoint1)

                        If Graphic.PatternAuto = False Then
                            ' Without PatternAuto, the first copy starts PatternOffset along the
                            ' path.
                            PathNumber = Graphic.PatternOffset
                        End If

                    ' An Object graphic places a stored design. Its child design is copied and
                    ' rendered to get its stitches, then scaled to the size of the handle frame,
                    ' rotated to the frame's angle and moved to the frame's corner 3.
                    Case "Object"
                        PointsInGraphic = CopyClasses.CopyClass(Graphic.MainPathFlattened.PathData.Points).ToList
                        Dim NewGraphic2 As New GraphicOject
                        Dim ObjectWidth, ObjectHeight As Single
                        Dim scalefactorX, scalefactorY As Single, Angle As Single
                        Dim LoadObjectFileStream2 As IO.FileStream
                        Dim ListOfGraphicObjectsCast As List(Of GraphicOject)

                        If Graphic.LinkObjectToFileName = True Then

                            ' With a linked file, the stored design's children are replaced by the
                            ' child list of the first loaded object's first child, read through a
                            ' BinaryFormatter with StoredTypesBinder. The stream is closed in
                            ' Finally whether or not reading succeeds.
                            LoadObjectFileStream2 = New IO.FileStream(Graphic.LinkObjectFileName, IO.FileMode.Open, IO.FileAccess.Read)
                            Try
                                Dim LoadMyGraphicObjects As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter With {.Binder = New StoredTypesBinder}
                                ListOfGraphicObjectsCast = CType(LoadMyGraphicObjects.Deserialize(LoadObjectFileStream2), List(Of GraphicOject))
                                Graphic.ChildGraphic(0).ChildGraphic = CopyClasses.CopyClass(Of List(Of GraphicOject))(ListOfGraphicObjectsCast(0).ChildGraphic(0).ChildGraphic)
                            Finally
                                LoadObjectFileStream2.Close()
                            End Try
                        End If

                        Graphic.StichObjectPoints.Clear()
                        Graphic.StichLinePoints.Clear()
                        Graphic.StitchLineInfo.Clear()
                        ' The (0, 0) seed is the centre given to RotatePoints below. The copy loop
                        ' skips it, so the stitch and info lists end up the same length.
                        Graphic.StichObjectPoints.Add(New PointF(0, 0))
                        ' The design is worked on as a copy, so scaling and rendering leave the
                        ' stored child untouched. The copy, its children and its grandchildren are
                        ' initialised, three levels in all.
                        NewGraphic2 = CopyClasses.CopyClass(Of GraphicOject)(Graphic.ChildGraphic.Item(0))

                        NewGraphic2.InitializeNonSerialiableComponents()
                        For Each ChildgraphicObject1 As GraphicOject In NewGraphic2.ChildGraphic
                            ChildgraphicObject1.InitializeNonSerialiableComponents()
                            For Each ChildgraphicObject2 As GraphicOject In ChildgraphicObject1.ChildGraphic
                                ChildgraphicObject2.InitializeNonSerialiableComponents()
                            Next
                        Next
                        ' Width is the length of the frame edge from corner 0 to corner 1, and
                        ' height is the length from corner 0 to corner 3; corners (0, 0) and (30,
                        ' 40) give a width of 50.
                        ObjectWidth = ((Graphic.PathPoints(1).X - Graphic.PathPoints(0).X) ^ 2 + (Graphic.PathPoints(1).Y - Graphic.PathPoints(0).Y) ^ 2) ^ 0.5
                        ObjectHeight = ((Graphic.PathPoints(3).X - Graphic.PathPoints(0).X) ^ 2 + (Graphic.PathPoints(3).Y - Graphic.PathPoints(0).Y) ^ 2) ^ 0.5
                        ' The scale factors compare the frame with the design's original bounding
                        ' rectangle. A zero X factor is replaced by 1; a zero Y factor is not.
                        scalefactorX = ObjectWidth / Graphic.OriginalBoundingRectangle.Width
                        scalefactorY = ObjectHeight / Graphic.OriginalBoundingRectangle.Height
                        If scalefactorX = 0 Then scalefactorX = 1
                        For Each ChildgraphicObject1 As GraphicOject In NewGraphic2.ChildGraphic
                            ' Cutwork children are always passed to ScaleOnlyThisGraphic; other
                            ' children are passed only when a factor differs from 1.
                            If ChildgraphicObject1.TypeOfStichLine = "Cutwork" Then
                                ScaleOnlyThisGraphic(ChildgraphicObject1, scalefactorX, scalefactorY)
                            Else
                                If scalefactorX <> 1 Or scalefactorY <> 1 Then ScaleOnlyThisGraphic(ChildgraphicObject1, scalefactorX, scalefactorY)
                            End If
                        Next

                        ' The design's angle is the direction, in degrees, of the edge from corner
                        ' 3 to corner 2; a difference of (10, 10) between them gives 45.
                        Angle = CSng(Math.Atan2((Graphic.PathPoints(2).Y - Graphic.PathPoints(3).Y),
                                           (Graphic.PathPoints(2).X - Graphic.PathPoints(3).X)) * (180 / Math.PI))
                        NewGraphic2.Hide = False
                        NewGraphic2.PathNeedsUpdate = True
                        NewGraphic2.StichesNeedUpdate = True
                        ' The copy is marked visible and out of date, then rendered through
                        ' DrawPathAlreadyCreated with no drawing surface; its children's
                        ' StichLinePoints are read straight afterwards.
                        NewGraphic2.TypeOfStichLine = "ObjectsChildren"
                        NoOffScreenGraphics = Nothing
                        Dim DrawControlPoints As Boolean = False
                        NoThumbNailBitMap = Nothing
                        DrawPathAlreadyCreated(NewGraphic2, Nothing, NoOffScreenGraphics, DrawControlPoints, NoThumbNailBitMap)
                        For Each ChildGraphicA As GraphicOject In NewGraphic2.ChildGraphic
                            For CounterInteger As Integer = 0 To ChildGraphicA.StichLinePoints.Count - 1

                                Graphic.StichObjectPoints.Add(
                                    New PointF(ChildGraphicA.StichLinePoints(CounterInteger).X, ChildGraphicA.StichLinePoints(CounterInteger).Y))

                                ' Cutwork children keep each point's own color from their info
                                ' list; other children use the child's single color and applique
                                ' step.
                                If ChildGraphicA.TypeOfStichLine = "Cutwork" Then
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), ChildGraphicA.StitchLineInfo(CounterInteger).ColorNumber))
                                Else
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(ChildGraphicA.AppliqueStep), ChildGraphicA.ColorNumber))
                                End If

                            Next
                        Next

                        ' RotatePoints is given (0, 0) as the centre and the frame angle; the copy
                        ' loop then shifts each point by corner 3 on its way into StichLinePoints.
                        Graphic.StichObjectPoints = RotatePoints(Graphic.StichObjectPoints, New PointF(0, 0), Angle)
                        If Graphic.StichObjectPoints.Count = 0 Then
                            Exit Sub
                        End If

                        For counter1 As Integer = 1 To Graphic.StichObjectPoints.Count - 1
                            Graphic.StichLinePoints.Add(New PointF(Graphic.PathPoints(3).X + Graphic.StichObjectPoints(counter1).X, Graphic.PathPoints(3).Y + Graphic.StichObjectPoints(counter1).Y))
                        Next

                    ' Lettering lays out glyph graphics from Graphic.ChildGraphic, matched by
                    ' LetterID to each character of LetteringText, into one run of points. It then
                    ' either places each glyph whole on the path or bends every point along it.
                    Case "Lettering"
                        Mytimestamp = GetTickCount()
                        PointsInGraphic = CopyClasses.CopyClass(Graphic.MainPathFlattened.PathData.Points).ToList
                        Dim texttemp As Integer
                        Dim SelectedText As String
                        Dim newchildcharGraphic As New GraphicOject
                        Dim NewGraphicExists3 As New List(Of Boolean)
                        Dim ChildGraphicPointList As New List(Of List(Of PointF))
                        Dim TextStartStitches As New List(Of List(Of Integer))
                        Dim TotalTextSpacing As New List(Of Single)
                        Dim TextOffset As New List(Of Single)
                        Dim AppliqueType As New List(Of Integer)
                        Dim ObjectAdded As Boolean = False

                        Graphic.StichObjectPoints.Clear()
                        Graphic.StichLinePoints.Clear()
                        Graphic.StitchLineInfo.Clear()
                        TextStartStitches.Clear()
                        AppliqueType.Clear()
                        ' FitToLine sets LetteringScale to the path length divided by the text's
                        ' total advance, where each found glyph adds its TextEndOffset plus its
                        ' TextSpacing entry. A path 300 long for a text advancing 200 gives 1.5.
                        ' Characters with no matching glyph add nothing.
                        If Graphic.FitToLine = True Then
                            For CounterSelectedTextLength As Integer = 1 To Graphic.LetteringText.Length

                                SelectedText = Mid(Graphic.LetteringText, CounterSelectedTextLength, 1)
                                For Each ChildGraphicA As GraphicOject In Graphic.ChildGraphic

                                    If ChildGraphicA.LetterID = SelectedText Then
                                        texttemp = 0
                                        Try
                                            ' A missing TextSpacing entry raises an exception,
                                            ' which is ignored, so that spacing counts as 0.
                                            texttemp = Graphic.TextSpacing(CounterSelectedTextLength - 1)
                                        Catch ex As Exception

                                        End Try
                                        SetMaxEndOffset(ChildGraphicA)
                                        StartOffsetSoFar += ChildGraphicA.TextEndOffset + texttemp
                                        Exit For
                                    End If
                                Next
                            Next
                            For CounterTotatLengthFloat As Integer = 1 To PointsInGraphic.Count - 1
                                TotalLength = TotalLength + ((PointsInGraphic(CounterTotatLengthFloat).X - PointsInGraphic(CounterTotatLengthFloat - 1).X) ^ 2 +
            (PointsInGraphic(CounterTotatLengthFloat).Y - PointsInGraphic(CounterTotatLengthFloat - 1).Y) ^ 2) ^ 0.5

                            Next
                            Graphic.LetteringScale = TotalLength / StartOffsetSoFar

                        End If
                        ' StartOffsetSoFar is reused as the X at which the next glyph starts, and
                        ' it restarts at 0 for the layout pass.
                        StartOffsetSoFar = 0
                        ' A zero scale becomes 1, and OnlyScaleLettersUp raises any scale below 1
                        ' to 1.
                        If Graphic.LetteringScale = 0 Then Graphic.LetteringScale = 1

                        If Graphic.OnlyScaleLettersUp = True And Graphic.LetteringScale < 1 Then
                            Graphic.LetteringScale = 1
                        End If
                        ' The (0, 0) seed starts the run of points. AppliqueType gets no entry for
                        ' it, which is why DistortToLine reads AppliqueType at index - 1.
                        Graphic.StichObjectPoints.Add(New PointF(0, 0))
                        ' Every character adds one entry to each per-character list, indexed by
                        ' character position minus one, whether or not it is stitched.
                        For CounterSelectedTextLength As Integer = 1 To Graphic.LetteringText.Length
                            ObjectAdded = False
                            ChildGraphicPointList.Add(New List(Of PointF))
                            TextStartStitches.Add(New List(Of Integer))
                            TotalTextSpacing.Add(0)
                            TextOffset.Add(0)
                            NewGraphicExists3.Add(False)
                            SelectedText = Mid(Graphic.LetteringText, CounterSelectedTextLength, 1)

                            For Each ChildGraphicA As GraphicOject In Graphic.ChildGraphic
                                ' A character is matched to the first child whose LetterID equals
                                ' it. A space or an unmatched character falls back to the " "
                                ' glyph and is marked so that it only takes room.
                                If ChildGraphicA.LetterID = SelectedText And ChildGraphicA.LetterID <> " " Then

                                    newchildcharGraphic = CopyClasses.CopyClass(Of GraphicOject)(ChildGraphicA)
                                    If Graphic.IsApplique = True Then

                                        newchildcharGraphic.AppliqueSatinWidth = Graphic.AppliqueSatinWidth

                                        For Each ChildgraphicObjectn As GraphicOject In newchildcharGraphic.ChildGraphic
                                            ChildgraphicObjectn.AppliqueSatinWidth = Graphic.AppliqueSatinWidth
                                        Next
                                    End If
                                    ObjectAdded = True
                                    Exit For
                                End If
                            Next
                            If ObjectAdded = False Then
                                SelectedText = " "
                                For Each ChildGraphicA As GraphicOject In Graphic.ChildGraphic
                                    If ChildGraphicA.LetterID = SelectedText Then

                                        newchildcharGraphic = CopyClasses.CopyClass(Of GraphicOject)(ChildGraphicA)
                                        NewGraphicExists3(CounterSelectedTextLength - 1) = True

                                        Exit For
                                    End If
                                Next
                            End If
                            ' Characters flagged in LetterIsNotStitched also only take room.
                            If Graphic.LetterIsNotStitched(CounterSelectedTextLength - 1) = True Then NewGraphicExists3(CounterSelectedTextLength - 1) = True
                            newchildcharGraphic.InitializeNonSerialiableComponents()

                            For Each ChildgraphicObject3 As GraphicOject In newchildcharGraphic.ChildGraphic
                                ChildgraphicObject3.InitializeNonSerialiableComponents()
                                For Each ChildgraphicObject4 As GraphicOject In ChildgraphicObject3.ChildGraphic
                                    ChildgraphicObject4.InitializeNonSerialiableComponents()
                                Next
                            Next

                            texttemp = 0
                            Try
                                ' The spacing after this character is scaled with the lettering
                                ' and rounded to an integer; a missing entry leaves it at 0.
                                texttemp = CInt(Graphic.TextSpacing.Item(CounterSelectedTextLength - 1) * Graphic.LetteringScale)
                            Catch ex As Exception

                            End Try
                            ' Each part of the glyph copy is scaled by LetteringScale before
                            ' rendering.
                            If Graphic.LetteringScale <> 1 Then
                                For Each ChildgraphicObject3 As GraphicOject In newchildcharGraphic.ChildGraphic
                                    ScaleOnlyThisGraphic(ChildgraphicObject3, Graphic.LetteringScale)
                                Next

                            End If

                            newchildcharGraphic.Hide = False
                            newchildcharGraphic.PathNeedsUpdate = True
                            newchildcharGraphic.StichesNeedUpdate = True
                            NoOffScreenGraphics = Nothing
                            Dim DrawPathFlag As Boolean = False
                            NoThumbNailBitMap = Nothing
                            ' Rendering the copy fills its children's StichLinePoints, which are
                            ' read next; after SetMaxEndOffset, the copy's TextEndOffset is used
                            ' as the glyph's width.
                            DrawPathAlreadyCreated(newchildcharGraphic, Nothing, NoOffScreenGraphics, DrawPathFlag, NoThumbNailBitMap)
                            SetMaxEndOffset(newchildcharGraphic)

                            ' TotalTextSpacing holds the glyph's width and TextOffset its scaled
                            ' spacing; the "None" shaping uses both to find each glyph's centre.
                            TotalTextSpacing(CounterSelectedTextLength - 1) = newchildcharGraphic.TextEndOffset
                            'need to add to this the spacing in the text
                            TextOffset(CounterSelectedTextLength - 1) = texttemp
                            For Each ChildGraphic1 As GraphicOject In newchildcharGraphic.ChildGraphic

                                For CounterPlease As Integer = 0 To ChildGraphic1.StichLinePoints.Count - 1
                                    ' For a stitched character, each kept child point is added
                                    ' twice: shifted by the spacing plus StartOffsetSoFar into
                                    ' StichObjectPoints, and unshifted into this character's own
                                    ' list. For applique, each step is kept only when its Use flag
                                    ' is on, and it is tagged 1 for placement, 2 for cutting, 3
                                    ' for tackdown or 0 for top stitch in both TextStartStitches
                                    ' and AppliqueType.
                                    If NewGraphicExists3(CounterSelectedTextLength - 1) = False Then

                                        If Graphic.IsApplique = True Then
                                            Select Case ChildGraphic1.AppliqueStep
                                                Case "PlacementLine"
                                                    If Graphic.UsePlacementLine = True Then
                                                        Graphic.StichObjectPoints.Add(
                                                        New PointF(ChildGraphic1.StichLinePoints(CounterPlease).X + texttemp + StartOffsetSoFar,
                                                        ChildGraphic1.StichLinePoints(CounterPlease).Y))
                                                        ChildGraphicPointList.Last.Add(
                                                        New PointF(ChildGraphic1.StichLinePoints(CounterPlease).X,
                                                        ChildGraphic1.StichLinePoints(CounterPlease).Y))
                                                        TextStartStitches.Last.Add(1)
                                                        AppliqueType.Add(1)
                                                    End If
                                                Case "CuttingLine"
                                                    If Graphic.UseCuttingLine = True Then
                                                        Graphic.StichObjectPoints.Add(
                                                        New PointF(ChildGraphic1.StichLinePoints(CounterPlease).X + texttemp + StartOffsetSoFar,
                                                        ChildGraphic1.StichLinePoints(CounterPlease).Y))
                                                        ChildGraphicPointList.Last.Add(
                                                        New PointF(ChildGraphic1.StichLinePoints(CounterPlease).X,
                                                        ChildGraphic1.StichLinePoints(CounterPlease).Y))
                                                        TextStartStitches.Last.Add(2)
                                                        AppliqueType.Add(2)
                                                    End If
                                                Case "Tackdown"
                                                    If Graphic.UseTackdown = True Then
                                                        Graphic.StichObjectPoints.Add(
                                                        New PointF(ChildGraphic1.StichLinePoints(CounterPlease).X + texttemp + StartOffsetSoFar,
                                                        ChildGraphic1.StichLinePoints(CounterPlease).Y))
                                                        ChildGraphicPointList.Last.Add(
                                                        New PointF(ChildGraphic1.StichLinePoints(CounterPlease).X,
                                                        ChildGraphic1.StichLinePoints(CounterPlease).Y))
                                                        TextStartStitches.Last.Add(3)
                                                        AppliqueType.Add(3)
                                                    End If
                                                Case Else
                                                    If Graphic.UseTopStitch = True Then
                                                        Graphic.StichObjectPoints.Add(
                                                        New PointF(ChildGraphic1.StichLinePoints(CounterPlease).X + texttemp + StartOffsetSoFar,
                                                        ChildGraphic1.StichLinePoints(CounterPlease).Y))
                                                        ChildGraphicPointList.Last.Add(
                                                        New PointF(ChildGraphic1.StichLinePoints(CounterPlease).X,
                                                        ChildGraphic1.StichLinePoints(CounterPlease).Y))
                                                        TextStartStitches.Last.Add(0)
                                                        AppliqueType.Add(0)
                                                    End If
                                            End Select
                                        Else
                                            Graphic.StichObjectPoints.Add(
                                                    New PointF(ChildGraphic1.StichLinePoints(CounterPlease).X + texttemp + StartOffsetSoFar,
                                                    ChildGraphic1.StichLinePoints(CounterPlease).Y))
                                            ChildGraphicPointList.Last.Add(
                                                        New PointF(ChildGraphic1.StichLinePoints(CounterPlease).X,
                                                        ChildGraphic1.StichLinePoints(CounterPlease).Y))
                                            TextStartStitches.Last.Add(0)
                                            AppliqueType.Add(0)
                                        End If

                                    End If
                                Next

                            Next
                            ' An unstitched character moves the next start by its width plus
                            ' spacing. A stitched one sets the next start from the last point in
                            ' StichObjectPoints (already shifted by the spacing) plus
                            ' TextEndOffset minus TextStartOffset.
                            If NewGraphicExists3(CounterSelectedTextLength - 1) = True Then
                                StartOffsetSoFar += newchildcharGraphic.TextEndOffset + texttemp
                            Else
                                StartOffsetSoFar = Graphic.StichObjectPoints.Last.X + newchildcharGraphic.TextEndOffset - newchildcharGraphic.TextStartOffset
                            End If

                        Next

                        If Graphic.StichObjectPoints.Count = 0 Then
                            Exit Sub
                        End If
                        ' stepSize sums the X steps of the run, and StichLineLength keeps the
                        ' largest running value, which is the length AdjustLastPoint receives
                        ' below.
                        For counter1 As Integer = 1 To Graphic.StichObjectPoints.Count - 1
                            stepSize = stepSize + (Graphic.StichObjectPoints(counter1).X - Graphic.StichObjectPoints(counter1 - 1).X)
                            If stepSize > StichLineLength Then StichLineLength = stepSize
                        Next
                        ListPoint1 = New PointF(0, 0)
                        AdjustLastPoint(StichLineLength, PointsInGraphic, ListPoint1)
                        PointsInGraphic.Add(ListPoint1)

                        If Graphic.StichObjectPoints.Count = 0 Then
                            Exit Sub
                        End If

                        Select Case Graphic.ShapeLettersType

                            ' In "None" mode each glyph is placed whole at its centre along the
                            ' path. The first centre is half its width plus its spacing; each
                            ' later one adds half the previous width, half its own width and its
                            ' spacing. Widths 40 and 60 with spacings 0 and 5 put the centres at
                            ' 20 and 75. Skipped characters still advance the centre.
                            Case "None", ""

                                For CounterChildGraphicPointList As Integer = 0 To ChildGraphicPointList.Count - 1

                                    If CounterChildGraphicPointList = 0 Then
                                        PathNumber += TotalTextSpacing(CounterChildGraphicPointList) / 2 + TextOffset(CounterChildGraphicPointList)
                                    Else
                                        'needs to be the sum of the two -/2 + sum of the last/2 + the offset 
                                        PathNumber += TotalTextSpacing(CounterChildGraphicPointList - 1) / 2 + TotalTextSpacing(CounterChildGraphicPointList) / 2 + TextOffset(CounterChildGraphicPointList)
                                    End If

                                    If NewGraphicExists3(CounterChildGraphicPointList) = False Then

                                        ' ReturnPoint gives the point and direction at the centre.
                                        ' The glyph's local points are then passed to
                                        ' TranslateThenRotatePointArray with that direction minus
                                        ' the character's TextRotation, the centre point, the
                                        ' glyph width, and the negated Y offset and skews.
                                        ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0))

                                        TranslateThenRotatePointArray(StitchAngle - Graphic.TextRotation(CounterChildGraphicPointList),
                                                    ChildGraphicPointList(CounterChildGraphicPointList), StichLines(0),
                                                    TotalTextSpacing(CounterChildGraphicPointList), -Graphic.TextYOffset(CounterChildGraphicPointList),
                                                    -Graphic.TextSkewX(CounterChildGraphicPointList), -Graphic.TextSkewY(CounterChildGraphicPointList))

                                        For p As Integer = 0 To ChildGraphicPointList(CounterChildGraphicPointList).Count - 1

                                            Graphic.StichLinePoints.Add(ChildGraphicPointList(CounterChildGraphicPointList)(p))
                                            ' Each point's applique code comes from that
                                            ' character's TextStartStitches list.
                                            Graphic.StitchLineInfo.Add(New StitchPointProperties(
                                              -1, 0, False, False, False, TextStartStitches(CounterChildGraphicPointList)(p), Graphic.ColorNumber))

                                        Next
                                    End If

                                Next

                            ' In DistortToLine mode every point is placed on its own: each X step
                            ' of the run advances along the path, and the point's Y becomes an
                            ' offset from the path at that spot.
                            Case "DistortToLine"

                                For CounterStichObjects As Integer = 1 To Graphic.StichObjectPoints.Count - 1
                                    'here stichlength is being applied to the x axis on the object.
                                    PatternStitch = Graphic.StichObjectPoints(CounterStichObjects).X - Graphic.StichObjectPoints(CounterStichObjects - 1).X
                                    PathNumber += PatternStitch

                                    ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0))
                                    StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y + Graphic.StichObjectPoints(CounterStichObjects).Y)

                                    RotatePointArray(StitchAngle, StichLines)
                                    Graphic.StichLinePoints.Add(StichLines(1))
                                    Graphic.StitchLineInfo.Add(
                                                New StitchPointProperties(
                                                    -1, 0, False, False, False,
                                                    AppliqueType(CounterStichObjects - 1),
                                                    Graphic.ColorNumber))
                                Next
                        End Select
                    Case "Satin"

                        ' Satin uses two rail graphics, ChildGraphic(0) and ChildGraphic(1),
                        ' flattened with CurveCloseness unless SatinEditType is "Line".
                        Graphic.StichLinePoints.Clear()
                        Graphic.StitchLineInfo.Clear()
                        If Graphic.SatinEditType <> "Line" Then
                            Graphic.ChildGraphic(0).MainPathFlattened.Flatten(TempMatrix1, Graphic.CurveCloseness)
                            Graphic.ChildGraphic(1).MainPathFlattened.Flatten(TempMatrix1, Graphic.CurveCloseness)
                        End If

                        Graphic.FigureInsideEndpoints.Clear()
                        ' For each rail, the indices where a figure starts (point type 0) are
                        ' collected, and the rail's last index is appended at the end.
                        For Counter As Integer = 0 To Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points.Count - 1
                            If Graphic.ChildGraphic(0).MainPathFlattened.PathData.Types(Counter) = 0 Then
                                Graphic.FigureInsideEndpoints.Add(Counter)
                            End If
                        Next
                        Graphic.FigureInsideEndpoints.Add(Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points.Count - 1)
                        Graphic.FigureOutsideEndpoints.Clear()
                        For Counter As Integer = 0 To Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points.Count - 1
                            If Graphic.ChildGraphic(1).MainPathFlattened.PathData.Types(Counter) = 0 Then
                                Graphic.FigureOutsideEndpoints.Add(Counter)
                            End If
                        Next
                        Graphic.FigureOutsideEndpoints.Add(Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points.Count - 1)

                        lengthOfFigure1 = 0

                        For CounterFigureLength As Integer = 1 To Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points.Count - 1
                            lengthOfFigure1 += ((Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points(CounterFigureLength).X -
                                                      Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points(CounterFigureLength - 1).X) ^ 2 +
                                                      (Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points(CounterFigureLength).Y -
                                                       Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points(CounterFigureLength - 1).Y) ^ 2) ^ 0.5
                        Next
                        ' Rail 0's length over SatinSpacing, rounded, gives the number of stitch
                        ' steps, and both rails are divided into that same count so their points
                        ' pair up across the satin. Rails 100 and 150 long with SatinSpacing 4
                        ' give 25 steps of 4 and 6.
                        SpacingPoint1 = CInt(lengthOfFigure1 / Graphic.SatinSpacing)
                        satinStep1 = lengthOfFigure1 / SpacingPoint1

                        lengthOfFigure1 = 0

                        For CounterFigureLength As Integer = 1 To Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points.Count - 1

                            lengthOfFigure1 += ((Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points(CounterFigureLength).X -
                                                      Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points(CounterFigureLength - 1).X) ^ 2 +
                                                      (Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points(CounterFigureLength).Y -
                                                       Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points(CounterFigureLength - 1).Y) ^ 2) ^ 0.5

                        Next
                        satinStep2 = lengthOfFigure1 / SpacingPoint1

                        ' With EvenSpacing the satin begins with the first point of each rail; the
                        ' last points are added after the loop.
                        If Graphic.EvenSpacing = True Then
                            StichLines(0) = New PointF(Graphic.ChildGraphic(0).PathPoints.First.X, Graphic.ChildGraphic(0).PathPoints.First.Y)
                            Graphic.StichLinePoints.Add(StichLines(0))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))

                            StichLines(0) = New PointF(Graphic.ChildGraphic(1).PathPoints.First.X, Graphic.ChildGraphic(1).PathPoints.First.Y)
                            Graphic.StichLinePoints.Add(StichLines(0))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                        End If

                    Case Else

                        ' For line types the stitch length is fitted to the path: PatternCount is
                        ' length over StichLength, rounded, and PatternStitch shares the length
                        ' evenly. A path 100 long with StichLength 30 gives 3 stitches of about
                        ' 33.3. A zero StichLength is first set to 30 on the graphic.
                        For CounterPoint1 As Integer = 1 To PointsInGraphic.Count - 1
                            TotalLength = TotalLength + ((PointsInGraphic(CounterPoint1).X - PointsInGraphic(CounterPoint1 - 1).X) ^ 2 +
                                                   (PointsInGraphic(CounterPoint1).Y - PointsInGraphic(CounterPoint1 - 1).Y) ^ 2) ^ 0.5
                        Next

                        If Graphic.StichLength = 0 Then Graphic.StichLength = 30

                        Graphic.PatternCount = CInt(TotalLength / Graphic.StichLength)

                        Graphic.PatternScale = TotalLength / (Graphic.StichLength * Graphic.PatternCount)
                        PatternStitch = Graphic.StichLength * Graphic.PatternScale
                        Graphic.StichLinePoints.Clear()
                        Graphic.StitchLineInfo.Clear()
                        StichLines(0) = New PointF(PointsInGraphic(0).X, PointsInGraphic(0).Y)
                        Graphic.StichLinePoints.Add(StichLines(0))
                        Graphic.StitchLineInfo.Add(
                                    New StitchPointProperties(
                                        -1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                        ' As with StitchPattern, AdjustLastPoint supplies an extra final point for
                        ' the walk list, this time from PatternStitch.
                        AdjustLastPoint(PatternStitch, PointsInGraphic, ListPoint1)
                        PointsInGraphic.Add(ListPoint1)

                End Select

                ' The loop runs until a case leaves with Exit Do. Types with no case here,
                ' including Object and Lettering, take Exit Sub, so they return after their setup
                ' without feathering, repetition, underlay or lock stitches.
                SatinPointIndex = 0
                loopCounter = 0
                Do
                    'select the object type here.
                    Select Case Graphic.TypeOfStichLine

                        Case "Jump"
                            ' Jump copies the drawn path points directly and leaves on the first
                            ' pass.
                            Graphic.StichLinePoints = CopyClasses.CopyClass(Graphic.PathPoints)
                            Graphic.StitchLineInfo.Clear()
                            For CounterJump As Integer = 0 To Graphic.StichLinePoints.Count - 1
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                            Next
                            Exit Do

                        Case "AsDrawnSingle", "AsDrawnDouble", "AsDrawnTriple", "AsDrawnQuad"
                            ' The AsDrawn types also take the drawn points as they are, with one
                            ' info entry each, before any repetition below.
                            Graphic.StichLinePoints = CopyClasses.CopyClass(Graphic.PathPoints)
                            Graphic.StitchLineInfo.Clear()
                            For CounterAsDrawn As Integer = 0 To Graphic.StichLinePoints.Count - 1
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                            Next
                            If Graphic.AddStitchesToLines = True Then
                                AddStichesToLongLines(Graphic, Graphic.StichLength)
                            End If
                            Exit Do

                        Case "Single", "Double", "Triple", "Quad"
                            ' Each pass adds one stitch PatternStitch further along. The walk
                            ' stops when ReturnPoint reports False or once PatternCount stitches
                            ' have been added after the start point (at least one).
                            If PatternStitch = 0 Then Exit Do
                            PathNumber += PatternStitch
                            If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then
                                Exit Do
                            End If

                            Graphic.StichLinePoints.Add(StichLines(0))
                            Graphic.StitchLineInfo.Add(
                                    New StitchPointProperties(
                                        -1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep),
                                        Graphic.ColorNumber))

                            loopCounter += 1
                            If loopCounter >= Graphic.PatternCount Then
                                Exit Do
                            End If

                        ' Chain goes through four steps per cycle for one PatternStitch of net
                        ' progress. It steps forward onto the path, back to a point offset by
                        ' minus half a stitch, stays at that distance offset by plus half a
                        ' stitch, then steps forward onto the path again. With PatternStitch 10
                        ' the distances are 10, 0, 0, 10, then 20, 10, 10, 20. PatternCount counts
                        ' whole cycles.
                        Case "Chain"
                            If PatternStitch = 0 Then Exit Do
                            Select Case ChainStep
                                Case 0
                                    PathNumber += PatternStitch
                                    ChainStep = 1
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    Graphic.StichLinePoints.Add(StichLines(0))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 1
                                    PathNumber -= PatternStitch
                                    ChainStep = 2
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y - PatternStitch / 2)
                                    RotatePointArray(StitchAngle, StichLines)
                                    Graphic.StichLinePoints.Add(StichLines(1))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 2
                                    ChainStep = 3
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y + PatternStitch / 2)
                                    RotatePointArray(StitchAngle, StichLines)
                                    Graphic.StichLinePoints.Add(StichLines(1))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 3
                                    PathNumber += PatternStitch
                                    ChainStep = 0
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    Graphic.StichLinePoints.Add(StichLines(0))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                    loopCounter += 1
                                    If loopCounter >= Graphic.PatternCount Then Exit Do
                            End Select

                        ' Hand goes through seven steps whose moves, in sixths of PatternStitch,
                        ' are +5, -4, +4, -4, +4, -4, +5, a net gain of one stitch. The second and
                        ' third points of a cycle sit a sixth to one side, the fourth and fifth a
                        ' sixth to the other. With PatternStitch 12 the distances are 10, 2, 10,
                        ' 2, 10, 2, 12.
                        Case "Hand"
                            If PatternStitch = 0 Then Exit Do
                            Select Case ChainStep
                                Case 0
                                    PathNumber += PatternStitch * 5 / 6
                                    ChainStep = 1
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    Graphic.StichLinePoints.Add(StichLines(0))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 1
                                    PathNumber -= PatternStitch * 4 / 6
                                    ChainStep = 2
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y - PatternStitch / 6)
                                    RotatePointArray(StitchAngle, StichLines)
                                    Graphic.StichLinePoints.Add(StichLines(1))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 2
                                    PathNumber += PatternStitch * 4 / 6
                                    ChainStep = 3
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y - PatternStitch / 6)
                                    RotatePointArray(StitchAngle, StichLines)
                                    Graphic.StichLinePoints.Add(StichLines(1))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 3
                                    PathNumber -= PatternStitch * 4 / 6
                                    ChainStep = 4
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y + PatternStitch / 6)
                                    RotatePointArray(StitchAngle, StichLines)
                                    Graphic.StichLinePoints.Add(StichLines(1))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 4
                                    PathNumber += PatternStitch * 4 / 6
                                    ChainStep = 5
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y + PatternStitch / 6)
                                    RotatePointArray(StitchAngle, StichLines)
                                    Graphic.StichLinePoints.Add(StichLines(1))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 5
                                    PathNumber -= PatternStitch * 4 / 6
                                    ChainStep = 6
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    Graphic.StichLinePoints.Add(StichLines(0))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 6
                                    PathNumber += PatternStitch * 5 / 6
                                    ChainStep = 0
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    Graphic.StichLinePoints.Add(StichLines(0))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                    loopCounter += 1
                                    If loopCounter >= Graphic.PatternCount Then Exit Do
                            End Select

                        ' Wide uses the same seven-step layout with whole-stitch moves (+1, -1,
                        ' +1, -1, +1, -1, +1) and side offsets of a quarter stitch; with
                        ' PatternStitch 8 the distances are 8, 0, 8, 0, 8, 0, 8.
                        Case "Wide"
                            If PatternStitch = 0 Then Exit Do
                            Select Case ChainStep
                                Case 0
                                    PathNumber += PatternStitch * 6 / 6
                                    ChainStep = 1
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    Graphic.StichLinePoints.Add(StichLines(0))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 1
                                    PathNumber -= PatternStitch * 6 / 6
                                    ChainStep = 2
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y - PatternStitch / 4)
                                    RotatePointArray(StitchAngle, StichLines)
                                    Graphic.StichLinePoints.Add(StichLines(1))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 2
                                    PathNumber += PatternStitch * 6 / 6
                                    ChainStep = 3
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y - PatternStitch / 4)
                                    RotatePointArray(StitchAngle, StichLines)
                                    Graphic.StichLinePoints.Add(StichLines(1))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 3
                                    PathNumber -= PatternStitch * 6 / 6
                                    ChainStep = 4
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y + PatternStitch / 4)
                                    RotatePointArray(StitchAngle, StichLines)
                                    Graphic.StichLinePoints.Add(StichLines(1))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 4
                                    PathNumber += PatternStitch * 6 / 6
                                    ChainStep = 5
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y + PatternStitch / 4)
                                    RotatePointArray(StitchAngle, StichLines)
                                    Graphic.StichLinePoints.Add(StichLines(1))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 5
                                    PathNumber -= PatternStitch * 6 / 6
                                    ChainStep = 6
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    Graphic.StichLinePoints.Add(StichLines(0))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                Case 6
                                    PathNumber += PatternStitch * 6 / 6
                                    ChainStep = 0
                                    If ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0)) = False Then Exit Do
                                    Graphic.StichLinePoints.Add(StichLines(0))
                                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                    loopCounter += 1
                                    If loopCounter >= Graphic.PatternCount Then Exit Do
                            End Select

                        ' Each pass lays one scaled motif copy, continuing PathNumber from the
                        ' previous copy, and CounterX counts copies up to PatternCount.
                        Case "StitchPattern"
                            If ColumnPointObject.Count = 0 Then
                                Exit Sub
                            End If
                            For CounterPoint1 As Integer = 1 To ColumnPointObject.Count - 1

                                'here stichlength is being applied to the x axis on the object.
                                PatternStitch = ColumnPointObject(CounterPoint1).X - ColumnPointObject(CounterPoint1 - 1).X
                                PathNumber += PatternStitch

                                ReturnPoint(PathNumber, StitchAngle, PointsInGraphic, StichLines(0))
                                StichLines(1) = New PointF(StichLines(0).X, StichLines(0).Y + ColumnPointObject(CounterPoint1).Y)

                                RotatePointArray(StitchAngle, StichLines)
                                Graphic.StichLinePoints.Add(StichLines(1))
                                Graphic.StitchLineInfo.Add(
                                        New StitchPointProperties(
                                            -1, 0, False, False, False,
                                            ReturnAppliqueType(Graphic.AppliqueStep),
                                            Graphic.ColorNumber))
                            Next CounterPoint1
                            CounterX += 1
                            If CounterX >= Graphic.PatternCount Then
                                Exit Do
                            End If

                        ' With EvenSpacing, each pass adds one point on rail 0 and one on rail 1,
                        ' each advanced by its own step, and both lookups share SatinPointIndex
                        ' and SatinRemainder. Otherwise, a single ReturnPoint overload given both
                        ' rails and the graphic produces the satin in one call.
                        Case "Satin"
                            If Graphic.EvenSpacing = True Then
                                satinDistance1 += satinStep1
                                If ReturnPoint(satinDistance1, Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points.ToList, StichLines(0), SatinPointIndex, SatinRemainder) = False Then
                                    Exit Do
                                End If
                                Graphic.StichLinePoints.Add(StichLines(0))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                satinDistance2 += satinStep2
                                If ReturnPoint(satinDistance2, Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points.ToList, StichLines(0), SatinPointIndex, SatinRemainder) = False Then
                                    Exit Do
                                End If
                                Graphic.StichLinePoints.Add(StichLines(0))
                                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                            Else
                                ReturnPoint(Graphic.ChildGraphic(0).MainPathFlattened.PathData.Points.ToList,
                                        Graphic.ChildGraphic(1).MainPathFlattened.PathData.Points.ToList, Graphic, True)
                                Exit Do
                            End If

                        Case Else
                            Exit Sub
                    End Select

                    ' Past 100000 stitches the user is asked once. Answering No ends the loop, but
                    ' the post-processing below still runs.
                    If Graphic.StichLinePoints.Count > 100000 And Not ContinuePastStitchLimit Then
                        Select Case MsgBox("Design is more than 100000 stitches, do you want to continue?", MsgBoxStyle.YesNo)
                            Case MsgBoxResult.Yes
                                ContinuePastStitchLimit = True
                            Case MsgBoxResult.No
                                Exit Do
                        End Select
                    End If

                Loop

                Select Case Graphic.TypeOfStichLine

                    Case "Satin"

                        Dim RandomGenerator As Random
                        Dim MyChildGraphicClass As GraphicOject
                        Dim Graphic2 As GraphicOject
                        Dim OutsidePattern As Boolean
                        Dim PatternPosition As Single
                        Dim PointList5 As List(Of PointF)
                        Dim lastcounter As Integer

                        ' Feathering moves satin stitch ends and runs only when FeatherInside or
                        ' FeatherOutside is non-zero.
                        If Graphic.FeatherInside <> 0 Or Graphic.FeatherOutside <> 0 Then

                            RandomGenerator = New Random
                            MyChildGraphicClass = Nothing
                            Graphic2 = Nothing
                            ' OutsidePattern tells whether the edge pattern file loaded. Its
                            ' flattened polyline supplies the pattern shape, and ImageLength, its
                            ' X extent, starts from 0 at the top of the method.
                            OutsidePattern = StartUp.MyTopForm.Open(Graphic.EdgePatternFilename, MyChildGraphicClass)
                            StartUp.MyTopForm.Open(Graphic.Filename, Graphic2)
                            PointList5 = New List(Of PointF)

                            If OutsidePattern = True Then

                                CreatePaths(MyChildGraphicClass)
                                Dim TempMatrix9 As New System.Drawing.Drawing2D.Matrix

                                TempMatrix9.Scale(1, 1)

                                TempMatrix9.Translate(0, 0)
                                MyChildGraphicClass.MainPathFlattened.Flatten(TempMatrix9, 5 / 1000)
                                PointList5 = CopyClasses.CopyClass(MyChildGraphicClass.MainPathFlattened.PathData.Points).ToList

                                'then calculate the distance
                                For iCounter As Integer = 1 To PointList5.Count - 1
                                    ImageLength = ImageLength + (PointList5(iCounter).X - PointList5(iCounter - 1).X)
                                Next

                            End If
                            lastcounter = 0
                            ' Entries with SectionID above 0 are taken in pairs, a point and the
                            ' next one forming one satin stitch. The extra increment at the end of
                            ' the block skips the partner so it does not start a pair of its own.
                            For CounterStichLinePoints As Integer = 0 To Graphic.StitchLineInfo.Count - 1
                                If Graphic.StitchLineInfo(CounterStichLinePoints).SectionID > 0 Then
                                    StichLines(0) = New PointF(Graphic.StichLinePoints(CounterStichLinePoints).X, Graphic.StichLinePoints(CounterStichLinePoints).Y)
                                    StichLines(1) = New PointF(Graphic.StichLinePoints(CounterStichLinePoints + 1).X, Graphic.StichLinePoints(CounterStichLinePoints + 1).Y)
                                    If OutsidePattern = True Then
                                        ' The pattern is sampled SatinSpacing apart and wraps when
                                        ' the position passes ImageLength: with SatinSpacing 4 and
                                        ' ImageLength 10 the positions are 0, 4, 8, 0, 4, 8. The Y
                                        ' at that position, from ReturnPointXLength, drives the
                                        ' Pattern edge types.
                                        PatternPosition = lastcounter * Graphic.SatinSpacing
                                        If ImageLength < PatternPosition Then
                                            lastcounter = 0
                                            PatternPosition = lastcounter * Graphic.SatinSpacing
                                        End If
                                        lastcounter += 1
                                        ReturnPointXLength(PatternPosition, PointList5, StartPoint1)
                                    End If

                                    ' The first point of the pair is moved by ReturnPoint with the
                                    ' flags True, False. Random draws a new depth up to
                                    ' FeatherInside each time, and Scale and Offset use
                                    ' FeatherInside as it is. The Pattern types multiply it by the
                                    ' pattern Y (divided by 100 for PatternScale) and carry the
                                    ' opposite sign. Offset types pass True as the last flag, and
                                    ' unknown types behave as Random.
                                    If Graphic.FeatherInside <> 0 Then
                                        Select Case Graphic.FeatherEdgeType

                                            Case "Random"
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng(-(RandomGenerator.NextDouble * Graphic.FeatherInside)),
                                                StichLines(1),
                                                True, False, False)

                                            Case "Scale"
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng(-(Graphic.FeatherInside)),
                                                StichLines(1),
                                                True, False, False)

                                            Case "Offset"
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng(-(Graphic.FeatherInside)),
                                                StichLines(1),
                                                True, False, True)

                                            Case "PatternScale"
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng((Graphic.FeatherInside * StartPoint1.Y / 100)),
                                                StichLines(1),
                                                True, False, False)

                                            Case "PatternOffset"
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng((Graphic.FeatherInside * StartPoint1.Y)),
                                                StichLines(1),
                                                True, False, True)

                                            Case Else
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng(-(RandomGenerator.NextDouble * Graphic.FeatherInside)),
                                                StichLines(1),
                                                True, False, False)

                                        End Select

                                        Graphic.StichLinePoints(CounterStichLinePoints) = New PointF(ListPoint1.X, ListPoint1.Y)

                                    End If
                                    ' The second point is moved the same way, with the flags
                                    ' False, True and the signs reversed.
                                    If Graphic.FeatherOutside <> 0 Then

                                        Select Case Graphic.FeatherEdgeType

                                            Case "Random"
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng((RandomGenerator.NextDouble * Graphic.FeatherOutside)),
                                                StichLines(1),
                                                False, True, False)

                                            Case "Scale"
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng((Graphic.FeatherOutside)),
                                                StichLines(1),
                                                False, True, False)

                                            Case "Offset"
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng((Graphic.FeatherOutside)),
                                                StichLines(1),
                                                False, True, True)

                                            Case "PatternScale"
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng(-(Graphic.FeatherOutside * StartPoint1.Y / 100)),
                                                StichLines(1),
                                                False, True, False)

                                            Case "PatternOffset"
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng(-(Graphic.FeatherOutside * StartPoint1.Y)),
                                                StichLines(1),
                                                False, True, True)

                                            Case Else
                                                ListPoint1 = ReturnPoint(
                                                StichLines(0),
                                                CSng((RandomGenerator.NextDouble * Graphic.FeatherOutside)),
                                                StichLines(1),
                                                False, True, False)
                                        End Select

                                        Graphic.StichLinePoints(CounterStichLinePoints + 1) = New PointF(ListPoint1.X, ListPoint1.Y)

                                    End If
                                    CounterStichLinePoints += 1

                                End If

                            Next

                        End If

                        ' After feathering, the satin is passed through AddStichesToLongLines at
                        ' StichLength when AddStitchesToLines is set.
                        If Graphic.AddStitchesToLines = True Then
                            AddStichesToLongLines(Graphic, Graphic.StichLength)
                        End If

                        ' With EvenSpacing, the satin closes with the last point of each rail.
                        If Graphic.EvenSpacing = True Then
                            StichLines(0) = New PointF(Graphic.ChildGraphic(0).MainPathFlattened.PathPoints.Last.X, Graphic.ChildGraphic(0).MainPathFlattened.PathPoints.Last.Y)
                            Graphic.StichLinePoints.Add(StichLines(0))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))

                            StichLines(0) = New PointF(Graphic.ChildGraphic(1).MainPathFlattened.PathPoints.Last.X, Graphic.ChildGraphic(1).MainPathFlattened.PathPoints.Last.Y)
                            Graphic.StichLinePoints.Add(StichLines(0))
                            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                        End If
                End Select

                Select Case Graphic.TypeOfStichLine

                    ' Double runs the line forward then back, so A, B, C becomes A, B, C, C, B, A.
                    ' The info list is rebuilt with section -1 and the graphic's color, replacing
                    ' any per-point info.
                    Case "Double", "AsDrawnDouble"

                        Dim positivepoints As New List(Of PointF)
                        Dim totalpoints As New List(Of StitchPointProperties)

                        For c As Integer = 0 To Graphic.StichLinePoints.Count - 1
                            positivepoints.Add(Graphic.StichLinePoints(c))
                            totalpoints.Add(
                                              New StitchPointProperties(
                                                  -1, 0, False, False, False,
                                                  ReturnAppliqueType(Graphic.AppliqueStep),
                                                  Graphic.ColorNumber))

                        Next
                        For c As Integer = Graphic.StichLinePoints.Count - 1 To 0 Step -1

                            positivepoints.Add(Graphic.StichLinePoints(c))
                            totalpoints.Add(
                                              New StitchPointProperties(
                                                  -1, 0, False, False, False,
                                                  ReturnAppliqueType(Graphic.AppliqueStep),
                                                  Graphic.ColorNumber))

                        Next
                        Graphic.StichLinePoints = CopyClasses.CopyClass(positivepoints)

                        Graphic.StitchLineInfo = CopyClasses.CopyClass(Of List(Of StitchPointProperties))(totalpoints)

                    Case "Triple", "AsDrawnTriple"

                        Dim positivepoints As New List(Of PointF)
                        Dim totalpoints As New List(Of StitchPointProperties)

                        ' Triple stitches each segment three times (forward, back, forward), so A,
                        ' B, C becomes A, B, A, B, C, B, C.
                        positivepoints.Add((Graphic.StichLinePoints(0)))
                        totalpoints.Add(
                                              New StitchPointProperties(
                                                  -1, 0, False, False, False,
                                                  ReturnAppliqueType(Graphic.AppliqueStep),
                                                  Graphic.ColorNumber))
                        For c As Integer = 1 To Graphic.StichLinePoints.Count - 1

                            positivepoints.Add(Graphic.StichLinePoints(c))
                            totalpoints.Add(
                                              New StitchPointProperties(
                                                  -1, 0, False, False, False,
                                                  ReturnAppliqueType(Graphic.AppliqueStep),
                                                  Graphic.ColorNumber))

                            positivepoints.Add(Graphic.StichLinePoints(c - 1))
                            totalpoints.Add(
                                              New StitchPointProperties(
                                                  -1, 0, False, False, False,
                                                  ReturnAppliqueType(Graphic.AppliqueStep),
                                                  Graphic.ColorNumber))

                            positivepoints.Add(Graphic.StichLinePoints(c))
                            totalpoints.Add(
                                              New StitchPointProperties(
                                                  -1, 0, False, False, False,
                                                  ReturnAppliqueType(Graphic.AppliqueStep),
                                                  Graphic.ColorNumber))

                        Next
                        Graphic.StichLinePoints = CopyClasses.CopyClass(positivepoints)
                        Graphic.StitchLineInfo = CopyClasses.CopyClass(Of List(Of StitchPointProperties))(totalpoints)

                    Case "Quad", "AsDrawnQuad"

                        Dim positivepoints As New List(Of PointF)
                        Dim totalpoints As New List(Of StitchPointProperties)

                        ' Quad runs the line forward, back, forward and back, so A, B, C becomes
                        ' A, B, C, C, B, A, A, B, C, C, B, A.
                        For c As Integer = 0 To Graphic.StichLinePoints.Count - 1

                            positivepoints.Add(Graphic.StichLinePoints(c))
                            totalpoints.Add(
                                              New StitchPointProperties(
                                                  -1, 0, False, False, False,
                                                  ReturnAppliqueType(Graphic.AppliqueStep),
                                                  Graphic.ColorNumber))

                        Next
                        For c As Integer = Graphic.StichLinePoints.Count - 1 To 0 Step -1

                            positivepoints.Add(Graphic.StichLinePoints(c))
                            totalpoints.Add(
                                              New StitchPointProperties(
                                                  -1, 0, False, False, False,
                                                  ReturnAppliqueType(Graphic.AppliqueStep),
                                                  Graphic.ColorNumber))

                        Next

                        For c As Integer = 0 To Graphic.StichLinePoints.Count - 1

                            positivepoints.Add(Graphic.StichLinePoints(c))
                            totalpoints.Add(
                                              New StitchPointProperties(
                                                  -1, 0, False, False, False,
                                                  ReturnAppliqueType(Graphic.AppliqueStep),
                                                  Graphic.ColorNumber))

                        Next
                        For c As Integer = Graphic.StichLinePoints.Count - 1 To 0 Step -1

                            positivepoints.Add(Graphic.StichLinePoints(c))
                            totalpoints.Add(
                                              New StitchPointProperties(
                                                  -1, 0, False, False, False,
                                                  ReturnAppliqueType(Graphic.AppliqueStep),
                                                  Graphic.ColorNumber))

                        Next
                        Graphic.StichLinePoints = CopyClasses.CopyClass(positivepoints)
                        Graphic.StitchLineInfo = CopyClasses.CopyClass(Of List(Of StitchPointProperties))(totalpoints)

                End Select

                ' Every type that reaches this point except Jump gets underlay, end path and lock
                ' stitches, in that order.
                If Graphic.TypeOfStichLine <> "Cutwork" And Graphic.TypeOfStichLine <> "Jump" Then

                    AddUnderlay(Graphic)
                    AddEndPath(Graphic)

                    AddLockStiches(Graphic)

                End If

            End If

        End Sub

    End Class
End Namespace
