' Densifies stitch paths by inserting extra points along their segments, reshapes point lists, and
' handles the canvas control's load, move, resize and mouse-release events. Each
' AddStichesToLongLines overload builds a fresh point list from the first point onward. For
' graphics, it also builds a StitchLineInfo list with one entry added or inserted per point, so
' the two stay the same length, and it assigns them back only after the whole walk is done. Mouse
' release converts the pointer into canvas coordinates through CanvasStartX/Y and
' CurrentZoomValue, which the load handler sets to the control's centre, and then hands over to
' LeftMouseUp or RightMouseUp. RotateTangentPoints reads that stored CurrentTransformedMousePoint
' together with the shared DXY array.
Imports System.Math
Imports System.Drawing.Drawing2D
Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' RotateTangentPoints pivots around DXY(1), so this array needs at least two entries before
    ''' that call.
    ''' </summary>
    Public DXY() As PointF
    ''' <summary>
    ''' Raw control-relative position of the last mouse release, stored before any canvas-origin or
    ''' zoom transform.
    ''' </summary>
    Public DragUpPoint As PointF
    ''' <summary>
    ''' Set to True on a left-button release in Freehand mode.
    ''' </summary>
    Public JustLayedDownFirstFreehandPoint As Boolean

    ''' <summary>
    ''' Rebuilds the graphic's points according to AddStitchesToLinesType. Every new info entry is
    ''' reset to defaults plus the graphic's applique type and colour, so any earlier per-point info
    ''' is replaced. At least one point is required.
    ''' </summary>
    Public Sub AddStichesToLongLines(ByVal graphic As GraphicOject, ByVal StichSize As Single)
        Dim DiffX As Single
        Dim DiffY As Single
        Dim X1 As Single
        Dim Y1 As Single
        Dim DeltaX As Single
        Dim DeltaY As Single
        Dim DiffBetweenPointsX As Single
        Dim DiffBetweenPointsY As Single
        Dim Length As Single
        Dim NumberOfSteps As Integer
        Dim I As Integer = 1
        Dim NewStichLinePoints As New List(Of PointF)
        Dim NewStichLineInfo As New List(Of StitchPointProperties)
        Dim MyRandom As New Random
        Dim Ran As Double
        ' A type string that matches no case leaves the graphic untouched.
        Select Case Graphic.AddStitchesToLinesType
            ' An empty type string is treated the same as "Normal". The first point is copied as
            ' is, and every later original point is kept, with any subdivisions inserted before
            ' it.
            Case "Normal", ""
                NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
                NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                X1 = Graphic.StichLinePoints(0).X
                Y1 = Graphic.StichLinePoints(0).Y
                For K As Integer = 1 To Graphic.StichLinePoints.Count - 1
                    DeltaX = Graphic.StichLinePoints(K).X - Graphic.StichLinePoints(K - 1).X
                    DeltaY = Graphic.StichLinePoints(K).Y - Graphic.StichLinePoints(K - 1).Y
                    Length = CSng(((DeltaX ^ 2 + DeltaY ^ 2) ^ 0.5))
                    ' A segment shorter than StichSize is kept as a single stitch.
                    If Length >= StichSize Then
                        DiffBetweenPointsX = Graphic.StichLinePoints(K - 1).X
                        DiffBetweenPointsY = Graphic.StichLinePoints(K - 1).Y
                        DiffX = Graphic.StichLinePoints(K).X - DiffBetweenPointsX
                        DiffY = Graphic.StichLinePoints(K).Y - DiffBetweenPointsY
                        ' CInt rounds, so a length of 10 with stitch size 3 gives 3 steps. A
                        ' length of 4 gives CInt(1.33) = 1 step, and the loop then adds nothing
                        ' even though the segment passed the length check.
                        NumberOfSteps = CInt(Length / StichSize)
                        I = 1
                        Do While I < NumberOfSteps
                            ' Offsets are rounded to whole units and measured from X1,Y1, the
                            ' previous original point. For (0,0)→(10,0) with 3 steps this adds
                            ' (3,0) and (7,0), followed by (10,0).
                            DeltaX = CInt(DiffX * I / NumberOfSteps)
                            DeltaY = CInt(DiffY * I / NumberOfSteps)
                            NewStichLinePoints.Add(New PointF(X1 + DeltaX, Y1 + DeltaY))
                            NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                            I += 1
                        Loop
                    End If
                    NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(K).X, Graphic.StichLinePoints(K).Y))
                    NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))


                    ' The next segment's offsets are based on this original point, not on the last
                    ' inserted one.
                    X1 = Graphic.StichLinePoints(K).X
                    Y1 = Graphic.StichLinePoints(K).Y
                Next

                ' The new lists replace the graphic's lists only after every segment is processed.
                Graphic.StichLinePoints = CopyClasses.CopyClass(NewStichLinePoints)
                Graphic.StitchLineInfo = CopyClasses.CopyClass(NewStichLineInfo)
            ' Every segment is split into NumberOfSplits equal parts, whatever its length. A value
            ' of 1 or less adds no points.
            Case "NumberOfSplits"
                NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
                NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                X1 = Graphic.StichLinePoints(0).X
                Y1 = Graphic.StichLinePoints(0).Y
                For K As Integer = 1 To Graphic.StichLinePoints.Count - 1
                    DeltaX = Graphic.StichLinePoints(K).X - Graphic.StichLinePoints(K - 1).X
                    DeltaY = Graphic.StichLinePoints(K).Y - Graphic.StichLinePoints(K - 1).Y
                    Length = CSng(((DeltaX ^ 2 + DeltaY ^ 2) ^ 0.5))

                    DiffBetweenPointsX = Graphic.StichLinePoints(K - 1).X
                    DiffBetweenPointsY = Graphic.StichLinePoints(K - 1).Y
                    DiffX = Graphic.StichLinePoints(K).X - DiffBetweenPointsX
                    DiffY = Graphic.StichLinePoints(K).Y - DiffBetweenPointsY
                    NumberOfSteps = Graphic.NumberOfSplits
                    I = 1
                    Do While I < NumberOfSteps
                        ' NumberOfSplitsOffset shifts every point by the same fraction of a part.
                        ' With 4 splits on 0→8, an offset of 0 gives 2, 4, 6, and an offset of 0.5
                        ' gives CInt(3), CInt(5), CInt(7).
                        DeltaX = CInt(DiffX * (I + Graphic.NumberOfSplitsOffset) / NumberOfSteps)
                        DeltaY = CInt(DiffY * (I + Graphic.NumberOfSplitsOffset) / NumberOfSteps)
                        NewStichLinePoints.Add(New PointF(X1 + DeltaX, Y1 + DeltaY))
                        NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                        I += 1
                    Loop

                    NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(K).X, Graphic.StichLinePoints(K).Y))
                    NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))

                    X1 = Graphic.StichLinePoints(K).X
                    Y1 = Graphic.StichLinePoints(K).Y
                Next

                Graphic.StichLinePoints = CopyClasses.CopyClass(NewStichLinePoints)
                Graphic.StitchLineInfo = CopyClasses.CopyClass(NewStichLineInfo)
            ' Each long segment gets one random phase, so its points are evenly spaced but shifted
            ' by a random fraction of a step.
            Case "Random"
                NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
                NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                X1 = Graphic.StichLinePoints(0).X
                Y1 = Graphic.StichLinePoints(0).Y
                For K As Integer = 1 To Graphic.StichLinePoints.Count - 1
                    DeltaX = Graphic.StichLinePoints(K).X - Graphic.StichLinePoints(K - 1).X
                    DeltaY = Graphic.StichLinePoints(K).Y - Graphic.StichLinePoints(K - 1).Y
                    Length = CSng(((DeltaX ^ 2 + DeltaY ^ 2) ^ 0.5))
                    If Length >= StichSize Then
                        DiffBetweenPointsX = Graphic.StichLinePoints(K - 1).X
                        DiffBetweenPointsY = Graphic.StichLinePoints(K - 1).Y
                        DiffX = Graphic.StichLinePoints(K).X - DiffBetweenPointsX
                        DiffY = Graphic.StichLinePoints(K).Y - DiffBetweenPointsY
                        NumberOfSteps = CInt(Length / StichSize)
                        I = 1
                        Ran = MyRandom.NextDouble
                        ' The loop runs NumberOfSteps times, one more than in Normal, because
                        ' (I-1+Ran)/NumberOfSteps stays below 1. With length 10, 3 steps and Ran
                        ' 0.5, the fractions are 0.5/3, 1.5/3 and 2.5/3, giving 2, 5 and 8 before
                        ' the endpoint 10.
                        Do While I < NumberOfSteps + 1
                            DeltaX = CInt(DiffX * (I - 1 + Ran) / NumberOfSteps)
                            DeltaY = CInt(DiffY * (I - 1 + Ran) / NumberOfSteps)
                            NewStichLinePoints.Add(New PointF(X1 + DeltaX, Y1 + DeltaY))
                            NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))

                            I += 1
                        Loop
                    End If
                    NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(K).X, Graphic.StichLinePoints(K).Y))
                    NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))

                    X1 = Graphic.StichLinePoints(K).X
                    Y1 = Graphic.StichLinePoints(K).Y
                Next

                Graphic.StichLinePoints = CopyClasses.CopyClass(NewStichLinePoints)
                Graphic.StitchLineInfo = CopyClasses.CopyClass(NewStichLineInfo)
            ' Open fills TempArray with a two-dimensional Boolean pattern. The pattern column is
            ' chosen once per segment and the row advances per unit of length. If Open returns
            ' False, the graphic is left as it was.
            Case "FillPattern"
                Dim TempArray(0, 0) As Boolean
                Dim X, Y As Integer
                Dim Z As New GraphicOject
                Dim PatternOpened As Boolean = StartUp.MyTopForm.Open(Graphic.Filename, TempArray)
                X = Graphic.FillOffsetX
                If PatternOpened = True Then
                    ' A starting column beyond the pattern width falls back to column 0.
                    If X > TempArray.GetLength(0) - 1 Then X = 0
                    NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
                    NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                    For K As Integer = 1 To Graphic.StichLinePoints.Count - 1
                        DeltaX = Graphic.StichLinePoints(K).X - Graphic.StichLinePoints(K - 1).X
                        DeltaY = Graphic.StichLinePoints(K).Y - Graphic.StichLinePoints(K - 1).Y
                        Length = CSng(((DeltaX ^ 2 + DeltaY ^ 2) ^ 0.5))
                        ' Odd segments are walked forward from point K-1, with pattern row
                        ' FillOffsetY applied at that starting end.
                        If IsOdd(K) Then
                            Y = Graphic.FillOffsetY
                            If Y > TempArray.GetLength(1) - 1 Then Y = 0
                            ' J moves one unit of length per pass, so a segment shorter than 1
                            ' unit samples nothing. A point at fraction J/Length is added only
                            ' where the pattern cell is True.
                            For J As Single = 1 To Length
                                If TempArray(X, Y) = True Then
                                    NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(K - 1).X + DeltaX * J / Length, Graphic.StichLinePoints(K - 1).Y + DeltaY * J / Length))
                                    NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                End If
                                ' CInt rounds after each step, and the row wraps to 0 once it
                                ' passes the last row.
                                Y = CInt(Y + Graphic.PatternIncY)
                                If Y > TempArray.GetLength(1) - 1 Then Y = 0
                            Next
                            NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(K).X, Graphic.StichLinePoints(K).Y))
                            NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                        Else
                            ' Even segments restart at row FillOffsetY, but the samples are taken
                            ' from the K end backwards.
                            Y = Graphic.FillOffsetY
                            If Y > TempArray.GetLength(1) - 1 Then Y = 0

                            NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(K).X, Graphic.StichLinePoints(K).Y))
                            NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                            ' LengthCount is the index of the endpoint just added. Each accepted
                            ' point is inserted there, pushing earlier inserts and the endpoint
                            ' later. With length 3 and all cells True, the points inserted at 2/3,
                            ' 1/3 and 0 along the segment end up ordered 0, 1/3, 2/3, then K, so
                            ' the output still runs from K-1 to K.
                            Dim LengthCount As Integer = NewStichLinePoints.Count - 1
                            For J As Single = 1 To Length
                                If TempArray(X, Y) = True Then
                                    NewStichLinePoints.Insert(LengthCount, New PointF(Graphic.StichLinePoints(K).X - DeltaX * J / Length, Graphic.StichLinePoints(K).Y - DeltaY * J / Length))
                                    ' The info entry is inserted at the same index so both lists
                                    ' stay aligned.
                                    NewStichLineInfo.Insert(LengthCount, New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
                                End If
                                Y = CInt(Y + Graphic.PatternIncY)
                                If Y > TempArray.GetLength(1) - 1 Then Y = 0
                            Next
                        End If
                        ' The column advances once per segment and wraps to 0 past the last
                        ' column.
                        X = CInt(X + Graphic.PatternIncX)
                        If X > TempArray.GetLength(0) - 1 Then X = 0
                    Next

                    Graphic.StichLinePoints = CopyClasses.CopyClass(NewStichLinePoints)
                    Graphic.StitchLineInfo = CopyClasses.CopyClass(NewStichLineInfo)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Same subdivision as the Normal case, but on a plain point list with no stitch info. Because
    ''' the parameter is ByRef, the caller's variable receives the new list. An empty list throws at
    ''' index 0.
    ''' </summary>
    Public Sub AddStichesToLongLines(ByRef StichLinePoints As List(Of PointF), ByVal StichSize As Single)
        Dim DiffX As Single
        Dim DiffY As Single
        Dim X1 As Single
        Dim Y1 As Single
        Dim DeltaX As Single
        Dim DeltaY As Single
        Dim DiffBetweenPointsX As Single
        Dim DiffBetweenPointsY As Single
        Dim Length As Single
        Dim NumberOfSteps As Integer
        Dim I As Integer = 1

        Dim NewStichLinePoints As New List(Of PointF)
        NewStichLinePoints.Add(New PointF(StichLinePoints(0).X, StichLinePoints(0).Y))
        X1 = StichLinePoints(0).X
        Y1 = StichLinePoints(0).Y

        For K As Integer = 1 To StichLinePoints.Count - 1
            DeltaX = StichLinePoints(K).X - StichLinePoints(K - 1).X
            DeltaY = StichLinePoints(K).Y - StichLinePoints(K - 1).Y
            Length = CSng(((DeltaX ^ 2 + DeltaY ^ 2) ^ 0.5))
            If Length >= StichSize Then
                DiffBetweenPointsX = StichLinePoints(K - 1).X
                DiffBetweenPointsY = StichLinePoints(K - 1).Y
                DiffX = StichLinePoints(K).X - DiffBetweenPointsX
                DiffY = StichLinePoints(K).Y - DiffBetweenPointsY
                NumberOfSteps = CInt(Length / StichSize)
                I = 1
                Do While I < NumberOfSteps
                    DeltaX = CInt(DiffX * I / NumberOfSteps)
                    DeltaY = CInt(DiffY * I / NumberOfSteps)
                    NewStichLinePoints.Add(New PointF(X1 + DeltaX, Y1 + DeltaY))
                    I += 1
                Loop
            End If
            NewStichLinePoints.Add(New PointF(StichLinePoints(K).X, StichLinePoints(K).Y))
            X1 = StichLinePoints(K).X
            Y1 = StichLinePoints(K).Y
        Next
        StichLinePoints = CopyClasses.CopyClass(NewStichLinePoints)

    End Sub

    ''' <summary>
    ''' Subdivides only the leading segments and keeps the stitch info of the original points.
    ''' </summary>
    Public Sub AddStichesToLongLines(ByVal Graphic As GraphicOject, ByVal StichSize As Single, ByVal HowManyPoints As Integer)
        Dim DiffX As Single
        Dim DiffY As Single
        Dim X1 As Single
        Dim Y1 As Single
        Dim DeltaX As Single
        Dim DeltaY As Single
        Dim DiffBetweenPointsX As Single
        Dim DiffBetweenPointsY As Single
        Dim Length As Single
        Dim NumberOfSteps As Integer
        Dim J As Integer = 1

        Dim I As Integer = 1
        Dim NewStichLinePoints As New List(Of PointF)
        Dim NewStichLineInfo As New List(Of StitchPointProperties)
        ' The graphic's lists are assigned only after the loop. Any exception, such as an empty
        ' list or an info list shorter than the point list, leaves the graphic unchanged and is
        ' swallowed.
        Try
            NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(0).X, Graphic.StichLinePoints(0).Y))
            ' The first point always gets default info, not its own earlier info.
            NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))
            X1 = Graphic.StichLinePoints(0).X
            Y1 = Graphic.StichLinePoints(0).Y
            For J = 1 To Graphic.StichLinePoints.Count - 1
                DeltaX = Graphic.StichLinePoints(J).X - Graphic.StichLinePoints(J - 1).X
                DeltaY = Graphic.StichLinePoints(J).Y - Graphic.StichLinePoints(J - 1).Y
                Length = CSng(((DeltaX ^ 2 + DeltaY ^ 2) ^ 0.5))
                ' Only segments ending before index HowManyPoints are subdivided. With
                ' HowManyPoints 3, only the segments ending at points 1 and 2 get extra stitches.
                If J < HowManyPoints Then
                    If Length >= StichSize Then
                        DiffBetweenPointsX = Graphic.StichLinePoints(J - 1).X
                        DiffBetweenPointsY = Graphic.StichLinePoints(J - 1).Y
                        DiffX = Graphic.StichLinePoints(J).X - DiffBetweenPointsX
                        DiffY = Graphic.StichLinePoints(J).Y - DiffBetweenPointsY
                        NumberOfSteps = CInt(Length / StichSize)
                        I = 1
                        Do While I < NumberOfSteps
                            DeltaX = CInt(DiffX * I / NumberOfSteps)
                            DeltaY = CInt(DiffY * I / NumberOfSteps)
                            NewStichLinePoints.Add(New PointF(X1 + DeltaX, Y1 + DeltaY))
                            NewStichLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))

                            I += 1
                        Loop
                    End If
                End If
                NewStichLinePoints.Add(New PointF(Graphic.StichLinePoints(J).X, Graphic.StichLinePoints(J).Y))
                ' Original points keep their SectionID, StitchType and start/middle/end flags,
                ' while inserted points carry defaults. The applique type and colour are refreshed
                ' from the graphic.
                NewStichLineInfo.Add(New StitchPointProperties(Graphic.StitchLineInfo(J).SectionID, Graphic.StitchLineInfo(J).StitchType, Graphic.StitchLineInfo(J).IsMiddle, Graphic.StitchLineInfo(J).IsStart, Graphic.StitchLineInfo(J).IsEnd, ReturnAppliqueType(Graphic.AppliqueStep), Graphic.ColorNumber))

                X1 = Graphic.StichLinePoints(J).X
                Y1 = Graphic.StichLinePoints(J).Y
            Next
            Graphic.StichLinePoints = CopyClasses.CopyClass(NewStichLinePoints)
            Graphic.StitchLineInfo = CopyClasses.CopyClass(NewStichLineInfo)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves MyPoint Length units beyond the last point, along the direction of the final segment.
    ''' For (0,0)→(4,0) with Length 2, the factor is 6/4, giving (6,0). A negative Length pulls the
    ''' point back. This needs at least two points, and the last two must differ.
    ''' </summary>
    Public Sub AdjustLastPoint(ByVal Length As Single, ByVal MyFlattenCurvePoints As List(Of PointF), ByRef MyPoint As PointF)
        Dim X1 As Single = MyFlattenCurvePoints(MyFlattenCurvePoints.Count - 2).X
        Dim X2 As Single = MyFlattenCurvePoints(MyFlattenCurvePoints.Count - 1).X
        Dim Y1 As Single = MyFlattenCurvePoints(MyFlattenCurvePoints.Count - 2).Y
        Dim Y2 As Single = MyFlattenCurvePoints(MyFlattenCurvePoints.Count - 1).Y
        Dim MyCurrentLength As Single = CSng(((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5)
        MyPoint.X = CSng(X1 + (Length + MyCurrentLength) / MyCurrentLength * (X2 - X1))
        MyPoint.Y = CSng(Y1 + (Length + MyCurrentLength) / MyCurrentLength * (Y2 - Y1))
    End Sub

    ''' <summary>
    ''' Rewrites the list in place, so the caller's list sees the new coordinates. The first and
    ''' last points anchor the spacing. An empty list throws at MyPoints(0), which is caught,
    ''' leaving the list unchanged. An unknown Type does nothing.
    ''' </summary>
    Public Sub EvenlySpacePoints(ByVal MyPoints As List(Of PointF), ByVal Type As String)
        Try


            Dim X1, X2, Y1, Y2 As Single
            Dim MyCurrentLength As Single
            Dim Delta As Single
            Select Case Type
                ' All points are moved onto the straight line from the first point to the last.
                Case "All"
                    X1 = MyPoints(0).X
                    X2 = MyPoints(MyPoints.Count - 1).X
                    Y1 = MyPoints(0).Y
                    Y2 = MyPoints(MyPoints.Count - 1).Y
                    MyCurrentLength = CSng(((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2) ^ 0.5)
                    Delta = MyCurrentLength / (MyPoints.Count - 1)
                    For K As Integer = 0 To MyPoints.Count - 1
                        ' Delta*K/MyCurrentLength reduces to K/(Count-1). Five points from (0,0)
                        ' to (8,4) become (0,0), (2,1), (4,2), (6,3) and (8,4).
                        MyPoints(K) = New PointF(X1 + (Delta * K / MyCurrentLength) * (X2 - X1), Y1 + (Delta * K / MyCurrentLength) * (Y2 - Y1))
                    Next
                ' Only Y is respaced evenly between the first and last Y; each X stays as it was.
                Case "Vertical"
                    Y1 = MyPoints(0).Y
                    Y2 = MyPoints(MyPoints.Count - 1).Y
                    MyCurrentLength = Y2 - Y1
                    Delta = MyCurrentLength / (MyPoints.Count - 1)
                    For K As Integer = 0 To MyPoints.Count - 1
                        MyPoints(K) = New PointF(MyPoints(K).X, Y1 + Delta * K)
                    Next
                ' Only X is respaced evenly between the first and last X; each Y stays as it was.
                Case "Horizontal"
                    X1 = MyPoints(0).X
                    X2 = MyPoints(MyPoints.Count - 1).X
                    MyCurrentLength = X2 - X1
                    Delta = MyCurrentLength / (MyPoints.Count - 1)
                    For K As Integer = 0 To MyPoints.Count - 1
                        MyPoints(K) = New PointF(X1 + Delta * K, MyPoints(K).Y)
                    Next
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Translates PointToAddToCurrent by the vector from PointToAddToBase to OffsetPointBase. The
    ''' result goes through an integer Point, so its coordinates come back rounded to whole numbers.
    ''' For example, (1.4,2.6) moved by (1,1) returns (2,4).
    ''' </summary>
    Public Function AddPoints(ByVal PointToAddToCurrent As PointF, ByVal PointToAddToBase As PointF, ByVal OffsetPointBase As PointF) As PointF
        AddPoints = New Point(PointToAddToCurrent.X + (OffsetPointBase.X - PointToAddToBase.X), PointToAddToCurrent.Y + (OffsetPointBase.Y - PointToAddToBase.Y))
    End Function

    ''' <summary>
    ''' Rotates PointToRotate about DXY(1) by the angle that separates BasePoint from the current
    ''' transformed mouse position, as seen from that pivot.
    ''' </summary>
    Public Function RotateTangentPoints(ByVal BasePoint As PointF, ByVal PointToRotate As PointF) As PointF
        Dim FreehandPoints As New List(Of PointF)
        FreehandPoints.Add(New PointF(PointToRotate.X, PointToRotate.Y))
        ' The difference of the two ATan2 angles is converted from radians to degrees for
        ' RotatePoints. With pivot (0,0), BasePoint (1,0) and the mouse at (0,1), the angle is 90.
        FreehandPoints = RotatePoints(FreehandPoints, DXY(1), CSng((ATan2(CurrentTransformedMousePoint.Y - DXY(1).Y, CurrentTransformedMousePoint.X - DXY(1).X) - ATan2(BasePoint.Y - DXY(1).Y, BasePoint.X - DXY(1).X)) * (180 / PI)))
        Return New PointF(FreehandPoints(0).X, FreehandPoints(0).Y)
    End Function

    ''' <summary>
    ''' Places the canvas origin at the control's centre, so canvas point (0,0) first appears in the
    ''' middle.
    ''' </summary>
    Private Sub MyDocument_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CanvasStartX = CSng(Me.Width / 2)
        CanvasStartY = CSng(Me.Height / 2)
        ' The graphic list is finished before the first draw, so that draw includes it.
        StartUp.MyTopForm.DoneDrawingAddGraphicToList()
        DrawJustObjects(True)
    End Sub

    ''' <summary>
    ''' Redraws the canvas whenever the control moves.
    ''' </summary>
    Private Sub Me_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move
        Try
            ' Exceptions are swallowed so a move never fails.
            DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Redraws on every resize. CanvasStartX/Y are not recomputed here, so the origin stays where
    ''' the load handler put it instead of re-centring.
    ''' </summary>
    Private Sub Me_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try

            DrawJustObjects(True)


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records the release point, converts it to canvas coordinates, and then dispatches by mouse
    ''' button.
    ''' </summary>
    Private Sub MyDocument_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        DragUpPoint = New PointF(e.X, e.Y)
        CurrentMousePoint = New PointF(e.X, e.Y)
        ' Screen to canvas: subtract the origin, then divide by the zoom. With CanvasStartX 200,
        ' zoom 2 and e.X 260, xx is 30.
        Dim xx As Single = (CurrentMousePoint.X - CanvasStartX) / CurrentZoomValue
        Dim yy As Single = (CurrentMousePoint.Y - CanvasStartY) / CurrentZoomValue
        CurrentTransformedMousePoint = New PointF(xx, yy)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Select Case CurrentMode
                Case "Freehand"
                    JustLayedDownFirstFreehandPoint = True
                    If StartUp.MyTopForm.ZigZagByStitchesPerMinuteFixedWidthMenu.Checked Or StartUp.MyTopForm.ZigZagByStitchesPerMinuteVariableWidthMenu.Checked Then
                        ' Once the step counter has passed 2 in either zig-zag mode, it restarts
                        ' at 0 and the status bar shows the first zig-zag instruction again.
                        If MultiStepIndex > 2 Then
                            MultiStepIndex = 0
                            StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.Resources.FreehandZigZag1
                        End If
                    End If
            End Select
            ' Runs after the transformed point and any step reset are stored, so LeftMouseUp sees
            ' both.
            LeftMouseUp(e)
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' RightMouseUp takes offsets from the top form's outer corner.
            Dim MenuPoint As Point = PointToScreen(e.Location)
            RightMouseUp(MenuPoint.X - StartUp.MyTopForm.Left, MenuPoint.Y - StartUp.MyTopForm.Top)
        End If


    End Sub
End Class
End Namespace
