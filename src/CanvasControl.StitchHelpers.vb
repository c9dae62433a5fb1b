' Turns path outlines on a GraphicOject into stitch point lists: it places points along flattened
' polylines by arc length, rotates, shears and translates point sets with GDI+ matrices, and
' builds satin, underlay, end-path and lock stitches. Stitch data lives in two parallel lists,
' StichLinePoints and StitchLineInfo. Every method here that adds a point also adds a
' StitchPointProperties entry at the same index, so the two lists stay the same length. Underlay
' points go in at the front and end-path points at the back, and AddLockStiches works on whatever
' the lists hold first and last; if it runs before those two, the lock stitches end up inside the
' sequence rather than at its ends. The many ReturnPoint overloads share one pattern: walk the
' segments, add up their lengths, and interpolate linearly inside the segment where the target
' falls.
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Drawing.Text

Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' The ByVal parameters named RotationPoint in the List overloads below shadow this field, so
    ''' those methods rotate about their argument, not this value.
    ''' </summary>
    Public RotationPoint As PointF
    ''' <summary>
    ''' Maps an applique step name to the numeric code stored in each StitchPointProperties:
    ''' PlacementLine gives 1, CuttingLine 2, Tackdown 3, and any other text gives 0.
    ''' </summary>
    Function ReturnAppliqueType(ByVal AppliqueStep As String) As Integer
        Dim AppliqueType As Integer
        Select Case AppliqueStep
            Case "PlacementLine"
                AppliqueType = 1
            Case "CuttingLine"
                AppliqueType = 2
            Case "Tackdown"
                AppliqueType = 3
            Case Else
                AppliqueType = 0
        End Select
        ReturnAppliqueType = AppliqueType
    End Function
    ''' <summary>
    ''' Prepends the points of each child flagged IsUnderlay. Points are inserted at index 0 from
    ''' the last path point back to the first, so they land in their original order ahead of the
    ''' existing stitches. With two underlay children, the second one's points end up before the
    ''' first's. Each inserted point gets an info entry at the same index, which keeps the lists
    ''' aligned.
    ''' </summary>
    Sub AddUnderlay(ByVal Graphic As GraphicOject)
        For Each CurrentLine In Graphic.ChildGraphic
            If CurrentLine.IsUnderlay Then
                For i = CurrentLine.PathPoints.Count - 1 To 0 Step -1
                    Graphic.StichLinePoints.Insert(0, New PointF(CurrentLine.PathPoints(i).X, CurrentLine.PathPoints(i).Y))
                    Graphic.StitchLineInfo.Insert(0, New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                Next
                AddStichesToLongLines(Graphic, CurrentLine.StichLength, CurrentLine.PathPoints.Count + 1)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Appends the points of each child flagged IsEndPath after the existing stitches, in path
    ''' order and with matching info entries. It then hands the graphic and that child's stitch
    ''' length to AddStichesToLongLines.
    ''' </summary>
    Sub AddEndPath(ByVal Graphic As GraphicOject)
        For Each CurrentLine In Graphic.ChildGraphic
            If CurrentLine.IsEndPath Then
                For i = 0 To CurrentLine.PathPoints.Count - 1
                    Graphic.StichLinePoints.Add(New PointF(CurrentLine.PathPoints(i).X, CurrentLine.PathPoints(i).Y))
                    Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                Next
                AddStichesToLongLines(Graphic, CurrentLine.StichLength)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds back-and-forth tie-in stitches at the start and/or end of the stitch list. At the start
    ''' it takes the point 10 units from the first stitch toward the second, or the second stitch
    ''' itself if that is nearer. For stitches [S, A, ...] the list becomes [S, P, S, P, S, A, ...].
    ''' The end uses the last two stitches in the same way, giving [..., B, E, P, E, P, E]. Either
    ''' lock needs at least two points in the list.
    ''' </summary>
    Sub AddLockStiches(ByRef Graphic As GraphicOject)
        ' Declared Integer so the ReturnPoint call below binds to the (Point1, Distance As
        ' Integer, Point2) overload, which clamps the point so it never goes past the second
        ' stitch.
        Dim ShortStitchLength As Integer = 10
        If Graphic.LockAtStart Then
            Dim StartLockPoint As PointF = New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y)
            Dim Point = ReturnPoint(Graphic.StichLinePoints(0), ShortStitchLength, Graphic.StichLinePoints(1))
            For i = 0 To 1
                Graphic.StichLinePoints.Insert(0, New PointF(Point.X, Point.Y))
                Graphic.StitchLineInfo.Insert(0, New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                ' Each insert at 0 pushes the earlier ones to the right, so inserting the near
                ' point before the start point leaves the start point first.
                Graphic.StichLinePoints.Insert(0, New PointF(StartLockPoint.X, StartLockPoint.Y))
                Graphic.StitchLineInfo.Insert(0, New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
            Next
        End If

        ' Runs after the start lock, so when both flags are set the end lock still reads the
        ' original last two points, which the start inserts did not move.
        If Graphic.LockAtEnd Then
            Dim LastLockPoint As PointF = New PointF(Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 1).X, Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 1).Y)
            Dim Point = ReturnPoint(Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 1), ShortStitchLength, Graphic.StichLinePoints(Graphic.StichLinePoints.Count - 2))
            For i = 0 To 1
                Graphic.StichLinePoints.Add(New PointF(Point.X, Point.Y))
                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                Graphic.StichLinePoints.Add(New PointF(LastLockPoint.X, LastLockPoint.Y))
                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Projects the point at index 1 onto the line through indexes 0 and 2 and returns that foot
    ''' point. All three points are rotated about point 0 by minus the line's angle, which makes the
    ''' line horizontal. Point 0's Y is then copied into point 1, dropping its perpendicular part,
    ''' and the points are rotated back. Example: p0 (0,0), p2 (10,10), p1 (0,10) gives (5,5). The
    ''' caller's array elements change, and index 1 ends up holding the projected point.
    ''' </summary>
    Function ReturnTangentPoint(ByVal MyPointArray() As PointF) As PointF
        Dim MyTangentMatrix As Drawing2D.Matrix = New Drawing2D.Matrix
        Dim MyTangentInverseMatrix As Drawing2D.Matrix = New Drawing2D.Matrix
        ' A vertical line still works: Single division by zero gives infinity, and Atan of that is
        ' 90 degrees.
        Dim MySlope As Single = -Atan((MyPointArray(2).Y - MyPointArray(0).Y) / (MyPointArray(2).X - MyPointArray(0).X)) / PI * 180
        MyTangentMatrix.RotateAt(MySlope, (MyPointArray(0)))
        MyTangentMatrix.TransformPoints(MyPointArray)
        MyPointArray(1).Y = MyPointArray(0).Y
        MyTangentInverseMatrix.RotateAt(-MySlope, (MyPointArray(0)))
        MyTangentInverseMatrix.TransformPoints(MyPointArray)
        Dim MyBasePoint As PointF = New PointF(MyPointArray(1).X, MyPointArray(1).Y)
        ReturnTangentPoint = MyBasePoint
    End Function
    ''' <summary>
    ''' Rotates each element of the array in place about element 0 by RotationAngle degrees, using
    ''' the GDI+ convention (clockwise on a y-down screen). Element 0 itself stays put. Always
    ''' returns True.
    ''' </summary>
    Function RotatePointArray(ByVal RotationAngle As Single, ByRef MyPointArray() As PointF) As Boolean


        Dim MyMatrix As Matrix = New Matrix
        MyMatrix.RotateAt(RotationAngle, MyPointArray(0))
        MyMatrix.TransformPoints(MyPointArray)

        RotatePointArray = True
    End Function
    ''' <summary>
    ''' Rotates about the given point rather than about the first element. The ByRef list is
    ''' replaced with a new List built from the rotated array, so any other reference to the old
    ''' list does not see the change.
    ''' </summary>
    Function RotatePointArray(ByVal RotationAngle As Single, ByRef MyPointArray As List(Of PointF), ByVal RotationPoint As PointF) As Boolean
        Dim MyMatrix As Matrix = New Matrix
        Dim PointArray As PointF() = MyPointArray.ToArray
        MyMatrix.RotateAt(RotationAngle, RotationPoint)
        MyMatrix.TransformPoints(PointArray)
        MyPointArray = PointArray.ToList
        RotatePointArray = True
    End Function
    ''' <summary>
    ''' Applies three transforms in a fixed order: a shear about the origin, then a translation,
    ''' then a rotation about RotationPoint. The translation moves the local origin to
    ''' LetteringWidth/2 left of RotationPoint and LetteringYOffset below it. Because the shear
    ''' comes first, the slant is relative to the points' own origin rather than the canvas.
    ''' Example: width 100, RotationPoint (200,50), offset 10 and no shear send (0,0) to (150,60)
    ''' and (100,0) to (250,60), centring the span on X 200 before the rotation.
    ''' </summary>
    Function TranslateThenRotatePointArray(ByVal RotationAngle As Single, ByRef MyPointArray As List(Of PointF), ByVal RotationPoint As PointF, ByVal LetteringWidth As Single, ByVal LetteringYOffset As Integer, ByVal ShearValueX As Single, ByVal ShearValueY As Single) As Boolean
        Dim MyMatrix As Matrix = New Matrix
        Dim MyMatrix2 As Matrix = New Matrix
        Dim MyMatrix3 As Matrix = New Matrix
        Dim PointArray As PointF() = MyPointArray.ToArray
        MyMatrix.Shear(ShearValueX, ShearValueY)
        MyMatrix.TransformPoints(PointArray)
        MyMatrix2.Translate(RotationPoint.X - LetteringWidth / 2, RotationPoint.Y + LetteringYOffset)
        MyMatrix2.TransformPoints(PointArray)
        MyMatrix3.RotateAt(RotationAngle, RotationPoint)
        MyMatrix3.TransformPoints(PointArray)
        MyPointArray = PointArray.ToList
        TranslateThenRotatePointArray = True
    End Function
    ''' <summary>
    ''' Drops each child flagged IsSectionStartPath and keeps the rest in order. Each remaining
    ''' child is then reinitialised, its handles are recreated, and each handle path is mapped from
    ''' drawing to screen coordinates.
    ''' </summary>
    Sub ClearSectionChildGraphics(ByVal Graphic As GraphicOject)


        Dim MyNarrowList As List(Of GraphicOject) = New List(Of GraphicOject)
        For i = 0 To Graphic.ChildGraphic.Count - 1
            If Graphic.ChildGraphic(i).IsSectionStartPath = False Then
                MyNarrowList.Add(CopyClasses.CopyClass(Graphic.ChildGraphic(i)))
            End If
        Next
        Graphic.ChildGraphic = CopyClasses.CopyClass(MyNarrowList)
        ' Translate followed by Scale, in the default prepend order, applies the scale first. A
        ' point p therefore maps to p * zoom + (CanvasStartX, CanvasStartY); for example, zoom 2
        ' and start (10,20) send (5,5) to (20,30).
        Dim MyMatrixView As Matrix = New Matrix
        MyMatrixView.Translate(CanvasStartX, CanvasStartY)
        MyMatrixView.Scale(CurrentZoomValue, CurrentZoomValue)
        For Each CurrentLine In Graphic.ChildGraphic
            CurrentLine.InitializeNonSerialiableComponents()
            Misc.CreateHandles(Me, CurrentLine)
            ' Indexes HandlePath by path point index, so it relies on at least one handle path per
            ' path point.
            For i = 0 To CurrentLine.PathPoints.Count - 1
                CurrentLine.HandlePath(i).Transform(MyMatrixView)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Searches only the direct children for the first one with a matching SectionID. When none
    ''' matches it returns Nothing, so callers must check for that.
    ''' </summary>
    Function ReturnGraphicForSectionID(ByVal Graphic As GraphicOject, ByVal SectionID As Integer) As GraphicOject
        For Each CurrentGraphic In Graphic.ChildGraphic
            If CurrentGraphic.SectionID = SectionID Then
                Return CurrentGraphic
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Thins a point list so that kept points are at least Length apart along the path. The
    ''' distance is summed segment by segment since the last kept point, so it measures path length
    ''' rather than straight-line distance, and it resets to 0 at each kept point. The first point
    ''' is always kept; the last is kept only if the remaining run reaches Length. Example: X at 0,
    ''' 3, 6, 9, 12 with Length 5 keeps 0, 6 and 12. A Length of 0 or less keeps every point, and an
    ''' empty input throws on the index 0 access.
    ''' </summary>
    Function RemoveShortStitches(ByVal StartpointList As List(Of PointF), ByVal Length As Single) As List(Of PointF)
        Dim OutpointList As New List(Of PointF)
        Dim StitchLength As Single
        OutpointList.Add(New PointF(StartpointList(0).X, StartpointList(0).Y))
        For i = 1 To StartpointList.Count - 1
            Dim X1 As Single = StartpointList(i - 1).X
            Dim X2 As Single = StartpointList(i).X
            Dim Y1 As Single = StartpointList(i - 1).Y
            Dim Y2 As Single = StartpointList(i).Y
            StitchLength = StitchLength + ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            If StitchLength >= Length Then
                OutpointList.Add(New PointF(StartpointList(i).X, StartpointList(i).Y))
                StitchLength = 0
            End If
        Next
        RemoveShortStitches = CopyClasses.CopyClass(OutpointList)
    End Function
    ''' <summary>
    ''' Finds the point at arc length Length along the polyline. It also returns the segment index
    ''' and the fraction within that segment, so the (list, point, index, ratio) overload can
    ''' rebuild the same position. Segment lengths are added up until the running total first
    ''' exceeds Length. Example: (0,0), (10,0), (10,10) with Length 15 lands on segment 1 at ratio
    ''' 0.5, giving (10,5). It returns False, leaving the outputs untouched, when Length is at or
    ''' past the total length. A negative Length extrapolates before the first point.
    ''' </summary>
    Function ReturnPoint(ByRef Length As Single, ByVal MyFlattenCurvePoints As System.Collections.Generic.List(Of PointF), ByRef MyPoint As PointF, ByRef CurrentIndex As Integer, ByRef Ratio As Single) As Boolean
        Dim TotalCurveLength As Single
        Dim X1, X2, Y1, Y2, LineDistance, DistanceToLengthPercentage, StartlineToStopeLineDistance As Single

        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            X1 = MyFlattenCurvePoints(i).X
            X2 = MyFlattenCurvePoints(i + 1).X
            Y1 = MyFlattenCurvePoints(i).Y
            Y2 = MyFlattenCurvePoints(i + 1).Y
            LineDistance = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            TotalCurveLength = TotalCurveLength + LineDistance
            ' The strict greater-than means a Length exactly equal to the full curve length is
            ' reported as outside the curve.
            If TotalCurveLength > Length Then
                StartlineToStopeLineDistance = TotalCurveLength - LineDistance
                DistanceToLengthPercentage = Length - StartlineToStopeLineDistance
                Ratio = DistanceToLengthPercentage / LineDistance
                MyPoint.X = X1 + Ratio * (X2 - X1)
                MyPoint.Y = Y1 + Ratio * (Y2 - Y1)
                CurrentIndex = i
                'The point is within the cruve
                Return True
            End If
        Next
        'The point is not within the curve
        Return False
    End Function
    ''' <summary>
    ''' Performs the same arc-length walk as the previous overload but returns only the point. On
    ''' False, MyPoint keeps whatever it held before.
    ''' </summary>
    Function ReturnPoint(ByRef Length As Single, ByVal MyFlattenCurvePoints As System.Collections.Generic.List(Of PointF), ByRef MyPoint As PointF) As Boolean
        Dim TotalCurveLength As Single
        Dim X1, X2, Y1, Y2, LineDistance, DistanceToLengthPercentage, StartlineToStopeLineDistance As Single

        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            X1 = MyFlattenCurvePoints(i).X
            X2 = MyFlattenCurvePoints(i + 1).X
            Y1 = MyFlattenCurvePoints(i).Y
            Y2 = MyFlattenCurvePoints(i + 1).Y
            LineDistance = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            TotalCurveLength = TotalCurveLength + LineDistance
            If TotalCurveLength > Length Then
                StartlineToStopeLineDistance = TotalCurveLength - LineDistance
                DistanceToLengthPercentage = Length - StartlineToStopeLineDistance
                MyPoint.X = X1 + DistanceToLengthPercentage / LineDistance * (X2 - X1)
                MyPoint.Y = Y1 + DistanceToLengthPercentage / LineDistance * (Y2 - Y1)
                'The point is within the cruve
                Return True
            End If
        Next
        'The point is not within the curve
        Return False
    End Function
    ''' <summary>
    ''' Rebuilds a point from a segment index and fraction found earlier, without walking the curve.
    ''' Given a list indexed the same way, it places the point at the same relative position.
    ''' CurrentIndex must be below Count - 1, and the result is always True.
    ''' </summary>
    Function ReturnPoint(ByVal MyFlattenCurvePoints As System.Collections.Generic.List(Of PointF), ByRef MyPoint As PointF, ByRef CurrentIndex As Integer, ByRef Ratio As Single) As Boolean
        Dim X1, X2, Y1, Y2 As Single
        X1 = MyFlattenCurvePoints(CurrentIndex).X
        X2 = MyFlattenCurvePoints(CurrentIndex + 1).X
        Y1 = MyFlattenCurvePoints(CurrentIndex).Y
        Y2 = MyFlattenCurvePoints(CurrentIndex + 1).Y
        MyPoint.X = X1 + Ratio * (X2 - X1)
        MyPoint.Y = Y1 + Ratio * (Y2 - Y1)
        'The point is within the cruve
        Return True
    End Function
    ''' <summary>
    ''' Interpolates linearly between the two points: Ratio 0 gives Point1, 1 gives Point2, and 0.25
    ''' gives the point a quarter of the way along. Ratios outside 0 to 1 extrapolate along the
    ''' line, and Point2 is passed ByRef but not changed.
    ''' </summary>
    Function ReturnPoint(ByVal Point1 As PointF, ByRef Point2 As PointF, ByVal Ratio As Single) As PointF
        Dim X1, X2, Y1, Y2 As Single
        Dim OutPoint As PointF
        X1 = Point1.X
        X2 = Point2.X
        Y1 = Point1.Y
        Y2 = Point2.Y
        OutPoint.X = X1 + Ratio * (X2 - X1)
        OutPoint.Y = Y1 + Ratio * (Y2 - Y1)
        Return OutPoint
    End Function
    ''' <summary>
    ''' Fills elements 1 and 2 with the ends of a horizontal segment ZigZagLength long, centred on
    ''' element 0, then rotates all three about element 0. Example: centre (10,10), length 4 and
    ''' angle 0 give (8,10) and (12,10). The array needs at least three elements.
    ''' </summary>
    Function ReturnPoint(ByVal ZigZagLength As Single, ByVal RotationAngle As Single, ByRef MyPointArray() As PointF) As Boolean


        If RotationAngle < 0 Then
            RotationAngle = 90 - RotationAngle
        End If
        MyPointArray(1) = New PointF(MyPointArray(0).X - ZigZagLength / 2, MyPointArray(0).Y)
        MyPointArray(2) = New PointF(MyPointArray(0).X + ZigZagLength / 2, MyPointArray(0).Y)
        RotatePointArray(RotationAngle, MyPointArray)
        ReturnPoint = True
    End Function
    ''' <summary>
    ''' Returns the point Distance units from Point1 toward Point2, clamped so it never goes past
    ''' Point2. Example: (0,0) to (20,0) with Distance 10 gives (10,0); on a 4-unit segment the
    ''' ratio is capped at 1 and Point2 is returned.
    ''' </summary>
    Function ReturnPoint(ByVal Point1 As PointF, ByVal Distance As Integer, ByRef Point2 As PointF) As PointF
        Dim X1, X2, Y1, Y2 As Single
        Dim LineDistance, Ratio As Single
        Dim OutPoint As PointF
        X1 = Point1.X
        X2 = Point2.X
        Y1 = Point1.Y
        Y2 = Point2.Y
        LineDistance = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
        Ratio = Distance / LineDistance
        If Distance > LineDistance Then
            Ratio = 1
        End If
        OutPoint.X = X1 + Ratio * (X2 - X1)
        OutPoint.Y = Y1 + Ratio * (Y2 - Y1)
        Return OutPoint
    End Function
    'Return inside or outside offset point
    Function ReturnPoint(ByVal Point1 As PointF, ByVal RatioOrDistance As Single, ByRef Point2 As PointF, ByVal Inside As Boolean, ByVal Outside As Boolean, ByVal Offset As Boolean) As PointF
        ' With Offset True, RatioOrDistance is an absolute distance. Inside gives the point that
        ' far from Point1 toward Point2, and Outside gives the point that far beyond Point2 in the
        ' same direction; for (0,0) to (10,0) with 2 these are (2,0) and (12,0). With Offset
        ' False, RatioOrDistance is a fraction of the segment length instead. If both flags are
        ' set the Outside result overwrites Inside, and if neither is set the result is the
        ' default (0,0).
        Dim X1, X2, Y1, Y2 As Single
        Dim LineDistance, Ratio As Single
        Dim OutPoint As PointF
        X1 = Point1.X
        X2 = Point2.X
        Y1 = Point1.Y
        Y2 = Point2.Y
        If Offset Then
            LineDistance = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            ' Segments shorter than one unit are not scaled, which avoids dividing by a near-zero
            ' length: Inside returns Point1 and Outside returns Point2 as they are.
            If LineDistance < 1 Then
                If Inside Then
                    OutPoint.X = X1
                    OutPoint.Y = Y1
                End If
                If Outside Then
                    OutPoint.X = X2
                    OutPoint.Y = Y2
                End If
            Else
                If Inside Then
                    OutPoint.X = X1 + RatioOrDistance / LineDistance * (X2 - X1)
                    OutPoint.Y = Y1 + RatioOrDistance / LineDistance * (Y2 - Y1)
                End If
                If Outside Then
                    OutPoint.X = X2 + RatioOrDistance / LineDistance * (X2 - X1)
                    OutPoint.Y = Y2 + RatioOrDistance / LineDistance * (Y2 - Y1)
                End If
            End If
        Else
            If Inside Then
                OutPoint.X = X1 + RatioOrDistance * (X2 - X1)
                OutPoint.Y = Y1 + RatioOrDistance * (Y2 - Y1)
            End If
            If Outside Then
                OutPoint.X = X2 + RatioOrDistance * (X2 - X1)
                OutPoint.Y = Y2 + RatioOrDistance * (Y2 - Y1)
            End If
        End If
        Return OutPoint
    End Function
    ''' <summary>
    ''' Works like the clamping overload above but without the limit, so the point may lie past
    ''' Point2. Distance 30 on a 20-unit segment lands 10 units beyond it.
    ''' </summary>
    Function ReturnPoint(ByVal Point1 As PointF, ByVal Distance As Integer, ByRef Point2 As PointF, ByVal DoNotLimit As Boolean) As PointF
        Dim X1, X2, Y1, Y2 As Single
        Dim LineDistance, Ratio As Single
        Dim OutPoint As PointF
        X1 = Point1.X
        X2 = Point2.X
        Y1 = Point1.Y
        Y2 = Point2.Y
        LineDistance = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
        Ratio = Distance / LineDistance
        OutPoint.X = X1 + Ratio * (X2 - X1)
        OutPoint.Y = Y1 + Ratio * (Y2 - Y1)
        Return OutPoint
    End Function
    ''' <summary>
    ''' Performs the same arc-length lookup and also reports the direction of the segment containing
    ''' the point, in degrees from Atan2, between -180 and 180. Screen Y grows downward, so a
    ''' segment from (0,0) to (0,10) gives 90. Length is ByVal here, and Rotation is left unchanged
    ''' when False is returned.
    ''' </summary>
    Function ReturnPoint(ByVal Length As Single, ByRef Rotation As Single, ByVal MyFlattenCurvePoints As System.Collections.Generic.List(Of PointF), ByRef MyPoint As PointF) As Boolean
        Dim TotalCurveLength As Single
        Dim X1, X2, Y1, Y2, LineDistance, DistanceToLengthPercentage, StartlineToStopeLineDistance As Single
        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            X1 = MyFlattenCurvePoints(i).X
            X2 = MyFlattenCurvePoints(i + 1).X
            Y1 = MyFlattenCurvePoints(i).Y
            Y2 = MyFlattenCurvePoints(i + 1).Y
            LineDistance = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            TotalCurveLength = TotalCurveLength + LineDistance
            If TotalCurveLength > Length Then
                StartlineToStopeLineDistance = TotalCurveLength - LineDistance
                DistanceToLengthPercentage = Length - StartlineToStopeLineDistance
                MyPoint.X = X1 + DistanceToLengthPercentage / LineDistance * (X2 - X1)
                MyPoint.Y = Y1 + DistanceToLengthPercentage / LineDistance * (Y2 - Y1)

                Rotation = Atan2((Y2 - Y1), (X2 - X1)) * 180.0 / PI
                'The point is within the cruve
                Return True
            End If
        Next
        'The point is not within the curve
        Return False
    End Function
    ''' <summary>
    ''' Adds up only the X extent of each segment, so Length is a horizontal distance from the first
    ''' point. The point is still interpolated along the slanted segment. Example: (0,0), (10,5),
    ''' (20,5) with Length 5 gives (5,2.5). A segment running leftward has a negative extent and
    ''' lowers the running total.
    ''' </summary>
    Function ReturnPointXLength(ByRef Length As Single, ByVal MyFlattenCurvePoints As System.Collections.Generic.List(Of PointF), ByRef MyPoint As PointF) As Boolean
        Dim TotalCurveLength As Single
        Dim X1, X2, Y1, Y2, LineDistance, DistanceToLengthPercentage, StartlineToStopeLineDistance As Single
        For i As Integer = 0 To MyFlattenCurvePoints.Count - 2
            X1 = MyFlattenCurvePoints(i).X
            X2 = MyFlattenCurvePoints(i + 1).X
            Y1 = MyFlattenCurvePoints(i).Y
            Y2 = MyFlattenCurvePoints(i + 1).Y
            LineDistance = (X2 - X1)
            TotalCurveLength = TotalCurveLength + LineDistance
            If TotalCurveLength > Length Then
                StartlineToStopeLineDistance = TotalCurveLength - LineDistance
                DistanceToLengthPercentage = Length - StartlineToStopeLineDistance
                MyPoint.X = X1 + DistanceToLengthPercentage / LineDistance * (X2 - X1)
                MyPoint.Y = Y1 + DistanceToLengthPercentage / LineDistance * (Y2 - Y1)

                'The point is within the cruve
                Return True
            End If
        Next
        'The point is not within the curve
        Return False
    End Function
    ''' <summary>
    ''' Builds satin stitches between two parallel polylines by pairing segment i of the inside list
    ''' with segment i of the outside list. The outside list therefore needs at least as many points
    ''' as the inside list. For each pair it emits LineCount stitches, alternating inside then
    ''' outside, at fractions e / LineCount. The segment's far end is not emitted here, because the
    ''' next segment starts there. When Closed, the last inside point is appended to finish the run.
    ''' </summary>
    Function ReturnPoint(ByVal MyInsideCurvePoints As System.Collections.Generic.List(Of PointF), ByVal MyOutsideCurvePoints As System.Collections.Generic.List(Of PointF), ByRef Graphic As GraphicOject) As Boolean
        Dim X1, X2, Y1, Y2, Offset1X1, Offset2X1, Offset1Y1, Offset2Y1 As Single
        Dim LineDistance1, LineDistance2 As Single
        Dim OutPoint As PointF
        Dim LineCount As Integer
        For i As Integer = 0 To MyInsideCurvePoints.Count - 2
            X1 = MyInsideCurvePoints(i).X
            X2 = MyInsideCurvePoints(i + 1).X
            Y1 = MyInsideCurvePoints(i).Y
            Y2 = MyInsideCurvePoints(i + 1).Y
            LineDistance1 = ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
            Offset1X1 = MyOutsideCurvePoints(i).X
            Offset2X1 = MyOutsideCurvePoints(i + 1).X
            Offset1Y1 = MyOutsideCurvePoints(i).Y
            Offset2Y1 = MyOutsideCurvePoints(i + 1).Y
            LineDistance2 = ((Offset2X1 - Offset1X1) ^ 2 + (Offset2Y1 - Offset1Y1) ^ 2) ^ 0.5
            If LineDistance1 > LineDistance2 Then
                ' The longer of the two segments sets the count. Assigning the Single to an
                ' Integer rounds to the nearest even number: 40 / 4 gives 10 pairs at fractions 0
                ' to 0.9, 2.5 rounds to 2, and a result of 0 emits nothing for that segment.
                LineCount = LineDistance1 / Graphic.SatinSpacing
            Else
                LineCount = LineDistance2 / Graphic.SatinSpacing
            End If
            For e As Integer = 0 To LineCount - 1
                OutPoint = Nothing
                OutPoint.X = X1 + e / CSng(LineCount) * (X2 - X1)
                OutPoint.Y = Y1 + e / CSng(LineCount) * (Y2 - Y1)
                Graphic.StichLinePoints.Add(OutPoint)
                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                OutPoint = Nothing
                OutPoint.X = Offset1X1 + e / CSng(LineCount) * (Offset2X1 - Offset1X1)
                OutPoint.Y = Offset1Y1 + e / CSng(LineCount) * (Offset2Y1 - Offset1Y1)
                Graphic.StichLinePoints.Add(OutPoint)
                Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
            Next
        Next
        If Graphic.Closed Then
            OutPoint = Nothing
            OutPoint.X = MyInsideCurvePoints(MyInsideCurvePoints.Count - 1).X
            OutPoint.Y = MyInsideCurvePoints(MyInsideCurvePoints.Count - 1).Y
            Graphic.StichLinePoints.Add(OutPoint)
            Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
        End If
        Return True
    End Function
    ''' <summary>
    ''' Builds satin figure by figure. Consecutive entries of FigureInsideEndpoints and
    ''' FigureOutsideEndpoints give each figure's index range in the inside and outside lists, taken
    ''' together at the same position e. Within a figure both sides get the same number of steps,
    ''' each with its own step length, so a longer outside edge gets proportionally wider spacing.
    ''' Positions are found with the first ReturnPoint overload, by arc length measured from the
    ''' start of the whole list rather than of the figure. At the end, the last inside and outside
    ''' points are appended so the run finishes on both edges.
    ''' </summary>
    Function ReturnPoint(ByVal MyInsideCurvePoints As System.Collections.Generic.List(Of PointF), ByVal MyOutsideCurvePoints As System.Collections.Generic.List(Of PointF), ByRef Graphic As GraphicOject, ByVal GroupIt As Boolean) As Boolean
        Dim X1, X2, Y1, Y2, Offset1X1, Offset2X1, Offset1Y1, Offset2Y1 As Single
        Dim LineDistance1, LineDistance2, Ratio1, Ratio2 As Single
        Dim StartlineToStopeLineDistance As Single = 0
        Dim StartlineToStopeLineDistanceOffset As Single = 0
        Dim MyOutPointArray(1) As PointF
        Dim StartLookIndex As Integer = 0
        Dim CurrentRatio As Single
        Dim MyInsideLength As Single = 0
        Dim MyOutsideLength As Single = 0
        ' Counts the stitch pairs emitted across all figures and is passed as the first
        ' StitchPointProperties argument of each pair; the two closing points use -1 instead.
        Dim ColorNumber As Integer = 0
        Dim LineCount As Integer
        For e As Integer = 0 To Graphic.FigureOutsideEndpoints.Count - 2
            LineDistance1 = 0
            LineDistance2 = 0
            Try
                For i As Integer = Graphic.FigureInsideEndpoints(e) To Graphic.FigureInsideEndpoints(e + 1) - 1
                    X1 = MyInsideCurvePoints(i).X
                    X2 = MyInsideCurvePoints(i + 1).X
                    Y1 = MyInsideCurvePoints(i).Y
                    Y2 = MyInsideCurvePoints(i + 1).Y
                    LineDistance1 = LineDistance1 + ((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5
                Next
                For i As Integer = Graphic.FigureOutsideEndpoints(e) To Graphic.FigureOutsideEndpoints(e + 1) - 1
                    Offset1X1 = MyOutsideCurvePoints(i).X
                    Offset2X1 = MyOutsideCurvePoints(i + 1).X
                    Offset1Y1 = MyOutsideCurvePoints(i).Y
                    Offset2Y1 = MyOutsideCurvePoints(i + 1).Y
                    LineDistance2 = LineDistance2 + ((Offset2X1 - Offset1X1) ^ 2 + (Offset2Y1 - Offset1Y1) ^ 2) ^ 0.5
                Next
                If LineDistance1 > LineDistance2 Then
                    ' Example: an inside figure 20 long, an outside one 30 long and spacing 3 give
                    ' LineCount 10 and steps of 2 and 3. That yields ten pairs, from 0 to 18
                    ' inside and from 0 to 27 outside, before both offsets reach their figure
                    ' lengths.
                    LineCount = LineDistance1 / Graphic.SatinSpacing
                Else
                    LineCount = LineDistance2 / Graphic.SatinSpacing
                End If
                ' A figure too short for one stitch still advances both running distances by its
                ' lengths, so the next figure's lookups start at that figure's own beginning.
                If LineCount = 0 Then
                    StartlineToStopeLineDistance = StartlineToStopeLineDistance + LineDistance1
                    StartlineToStopeLineDistanceOffset = StartlineToStopeLineDistanceOffset + LineDistance2
                Else
                    Ratio1 = LineDistance1 / LineCount
                    Ratio2 = LineDistance2 / LineCount
                    Dim MyInsideLineDistanceOffset As Single = 0
                    Dim MyOutsideLineDistanceOffset As Single = 0

                    Do
                        ' Each point is looked up before its running distance advances, so the
                        ' first pair of a figure sits exactly at the figure's starting position on
                        ' each curve.
                        ReturnPoint(StartlineToStopeLineDistance, MyInsideCurvePoints, MyOutPointArray(0), StartLookIndex, CurrentRatio)
                        StartlineToStopeLineDistance = StartlineToStopeLineDistance + Ratio1
                        MyInsideLineDistanceOffset = MyInsideLineDistanceOffset + Ratio1
                        Graphic.StichLinePoints.Add(MyOutPointArray(0))
                        Graphic.StitchLineInfo.Add(New StitchPointProperties(ColorNumber, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                        ReturnPoint(StartlineToStopeLineDistanceOffset, MyOutsideCurvePoints, MyOutPointArray(0), StartLookIndex, CurrentRatio)
                        StartlineToStopeLineDistanceOffset = StartlineToStopeLineDistanceOffset + Ratio2
                        MyOutsideLineDistanceOffset = MyOutsideLineDistanceOffset + Ratio2
                        Graphic.StichLinePoints.Add(MyOutPointArray(0))
                        Graphic.StitchLineInfo.Add(New StitchPointProperties(ColorNumber, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                        ' The loop leaves as soon as either side has covered its figure length,
                        ' which keeps the two sides in step. The pair counter is bumped only when
                        ' another pair will follow.
                        If MyInsideLineDistanceOffset >= LineDistance1 OrElse MyOutsideLineDistanceOffset >= LineDistance2 Then
                            Exit Do
                        End If
                        ColorNumber = ColorNumber + 1
                    Loop
                End If
            Catch ex As Exception
            End Try
        Next

        Dim InsidePoint As PointF = Nothing
        InsidePoint.X = MyInsideCurvePoints(MyInsideCurvePoints.Count - 1).X
        InsidePoint.Y = MyInsideCurvePoints(MyInsideCurvePoints.Count - 1).Y
        Graphic.StichLinePoints.Add(InsidePoint)
        Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
        InsidePoint.X = MyOutsideCurvePoints(MyOutsideCurvePoints.Count - 1).X
        InsidePoint.Y = MyOutsideCurvePoints(MyOutsideCurvePoints.Count - 1).Y
        Graphic.StichLinePoints.Add(InsidePoint)
        Graphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
        Return True
    End Function
End Class
End Namespace
