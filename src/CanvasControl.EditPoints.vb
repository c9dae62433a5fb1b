' Implements click-driven point editing on the selected graphics of the canvas: inserting a curve
' before an endpoint, adding a line or a curve after one, and removing an endpoint together with
' its curve controls. Each routine scans MyGraphicObjects for a selected non-construction object
' whose handle contains CurrentMousePoint, acts on that first hit and returns. The insert routines
' run in two steps: the first click edits the point lists, sets MultiStepIndex to 1 and points
' MultiStepHandle1 and MultiStepParentCurve1 at the new point, and a later click on a handle
' records undo state and resets the step to 0. PathPoints, PointTypes and NodeSnaps are parallel
' lists that each edit changes together, and for a manual satin line both child graphics are
' edited at the same indices, shifted by the shared offset fields.
Imports System.Drawing.Drawing2D
Imports System.Math

Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl

    'variable declarations
#Region "Mouse Input Routines"


#Region "Variables"


    ''' <summary>
    ''' Offset of child graphic 0 from the parent's clicked point, measured in the first step of an
    ''' insert on a manual satin line and added to every point inserted into that child, so the new
    ''' child points keep the same displacement the clicked point had.
    ''' </summary>
    Public InsideOffsetX, InsideOffsetY As Single
    ''' <summary>
    ''' Same as the inside offset but measured against child graphic 1; both pairs keep their values
    ''' between calls and are only meaningful right after a satin insert has set them.
    ''' </summary>
    Public OutsideOffsetX, OutsideOffsetY As Single
#End Region
    ''' <summary>
    ''' First step splits the segment that ends at the clicked endpoint by inserting a new endpoint
    ''' and two control points in front of it; a second click finishes the edit. Endpoint zero is
    ''' refused because it has no previous point to split toward.
    ''' </summary>
    Public Sub InsertCurveBefore()
        Dim i As Integer, q As Integer
        ' Objects are tested in list order, so where handles overlap the lowest index wins, and
        ' the routine returns after handling the first hit.
        For i = 0 To MyGraphicObjects.Count - 1
            Dim TempObject As GraphicOject

            TempObject = MyGraphicObjects(i)

            ' Only selected shapes that are not construction lines can have their points edited
            ' here.
            If TempObject.Selected = True And TempObject.ConstructionLine = False Then
                Dim HandlePath As GraphicsPath
                For Each HandlePath In TempObject.HandlePath
                    ' A click counts only if it lands inside one of the object's handle shapes;
                    ' the handle index itself is read from OverThisHandle, not from this loop.
                    If HandlePath.IsVisible(CurrentMousePoint) = True Then
                        ' When CheckIfAnObject reports true the whole routine stops, leaving the
                        ' object and the step state unchanged.
                        If CheckIfAnObject(TempObject) Then Exit Sub
                        ' MultiStepIndex is shared state across calls: 0 means the next click
                        ' starts an insert, 1 means the insert is waiting for its confirming
                        ' click.
                        Select Case MultiStepIndex

                            Case 0
                                MultiStepHandle1 = TempObject.OverThisHandle

                                MultiStepParentCurve1 = i
                                ' The index must be above zero because the point before the handle
                                ' is read next; a control point, or the first endpoint, leaves the
                                ' step at 0 so nothing happens.
                                If TempObject.PointTypes(MultiStepHandle1) = "EndPoint" AndAlso MultiStepHandle1 > 0 Then
                                    MyTopForm.InstructionStatusBar.Text = "Click where the end point of the curve should be placed"

                                    ' X1,Y1 is the clicked endpoint and X2,Y2 is whatever point
                                    ' sits just before it in the list, which may be a control
                                    ' point if the preceding segment is a curve.
                                    Dim X1 As Single = TempObject.PathPoints(MultiStepHandle1).X
                                    Dim Y1 As Single = TempObject.PathPoints(MultiStepHandle1).Y
                                    Dim X2 As Single = TempObject.PathPoints(MultiStepHandle1 - 1).X
                                    Dim Y2 As Single = TempObject.PathPoints(MultiStepHandle1 - 1).Y

                                    ' Offsets are taken at the clicked index before any insertion,
                                    ' while parent and children still line up on the same index.
                                    If TempObject.TypeOfStichLine = "Satin" And TempObject.SatinManual = True Then
                                        InsideOffsetX = TempObject.ChildGraphic(0).PathPoints(MultiStepHandle1).X - TempObject.PathPoints(MultiStepHandle1).X
                                        InsideOffsetY = TempObject.ChildGraphic(0).PathPoints(MultiStepHandle1).Y - TempObject.PathPoints(MultiStepHandle1).Y
                                        OutsideOffsetX = TempObject.ChildGraphic(1).PathPoints(MultiStepHandle1).X - TempObject.PathPoints(MultiStepHandle1).X
                                        OutsideOffsetY = TempObject.ChildGraphic(1).PathPoints(MultiStepHandle1).Y - TempObject.PathPoints(MultiStepHandle1).Y
                                    End If

                                    ' All three inserts use the same index, so each one pushes the
                                    ' previous insert forward; the final order is the 3/6
                                    ' endpoint, then the 2/6 and 1/6 controls, then the original
                                    ' endpoint. Example: clicked X1=0 with previous X2=60 gives
                                    ' points at 30 (endpoint), 20, 10, then 0.
                                    TempObject.PathPoints.Insert(MultiStepHandle1, New PointF(X1 + (X2 - X1) * 1 / 6, Y1 + (Y2 - Y1) * 1 / 6))
                                    TempObject.PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                    TempObject.NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                    TempObject.PathPoints.Insert(MultiStepHandle1, New PointF(X1 + (X2 - X1) * 2 / 6, Y1 + (Y2 - Y1) * 2 / 6))
                                    TempObject.PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                    TempObject.NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                    TempObject.PathPoints.Insert(MultiStepHandle1, New PointF(X1 + (X2 - X1) * 3 / 6, Y1 + (Y2 - Y1) * 3 / 6))
                                    TempObject.PointTypes.Insert(MultiStepHandle1, "EndPoint")
                                    TempObject.NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)
                                    ' The children receive the same three fractions plus their own
                                    ' offset and are inserted in the same order, so their indices
                                    ' and point types stay matched to the parent's.
                                    If TempObject.TypeOfStichLine = "Satin" And TempObject.SatinManual = True Then
                                        TempObject.ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + (X2 - X1) * 1 / 6 + InsideOffsetX, Y1 + (Y2 - Y1) * 1 / 6 + InsideOffsetY))
                                        TempObject.ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                        TempObject.ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                        TempObject.ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + (X2 - X1) * 2 / 6 + InsideOffsetX, Y1 + (Y2 - Y1) * 2 / 6 + InsideOffsetY))
                                        TempObject.ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                        TempObject.ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                        TempObject.ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + (X2 - X1) * 3 / 6 + InsideOffsetX, Y1 + (Y2 - Y1) * 3 / 6 + InsideOffsetY))
                                        TempObject.ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                                        TempObject.ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                        TempObject.ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + (X2 - X1) * 1 / 6 + OutsideOffsetX, Y1 + (Y2 - Y1) * 1 / 6 + OutsideOffsetY))
                                        TempObject.ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                        TempObject.ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                        TempObject.ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + (X2 - X1) * 2 / 6 + OutsideOffsetX, Y1 + (Y2 - Y1) * 2 / 6 + OutsideOffsetY))
                                        TempObject.ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                        TempObject.ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                        TempObject.ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + (X2 - X1) * 3 / 6 + OutsideOffsetX, Y1 + (Y2 - Y1) * 3 / 6 + OutsideOffsetY))
                                        TempObject.ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                                        TempObject.ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)
                                    End If
                                    ' MultiStepHandle1 is not advanced, so it now refers to the
                                    ' newly inserted midpoint endpoint rather than to the clicked
                                    ' one.
                                    MultiStepIndex = 1
                                    MultiStepParentCurve1 = i

                                End If
                            ' Second click on any handle of a selected object: the points were
                            ' already changed in step 0, so this only stores an undo snapshot and
                            ' returns to step 0.
                            Case 1
                                MyTopForm.InstructionStatusBar.Text = "Click on the point to add the curve before"
                                UpdateUndoBuffer()
                                MultiStepIndex = 0
                        End Select
                        ' Returning here means one click edits at most one object, and the handle
                        ' loop never sees lists that were just changed.
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' First click duplicates the clicked endpoint so that a zero-length line segment follows it,
    ''' then tracks the later copy for the confirming click; any endpoint, including the first or
    ''' last, is accepted.
    ''' </summary>
    Public Sub AddLineAfter()
        Dim i As Integer, q As Integer
        For i = 0 To MyGraphicObjects.Count - 1
            Dim TempObject As GraphicOject

            TempObject = MyGraphicObjects(i)

            If TempObject.Selected = True And TempObject.ConstructionLine = False Then
                Dim HandlePath As GraphicsPath
                For Each HandlePath In TempObject.HandlePath
                    If HandlePath.IsVisible(CurrentMousePoint) = True Then
                        If CheckIfAnObject(TempObject) Then Exit Sub
                        Select Case MultiStepIndex

                            Case 0
                                MultiStepHandle1 = TempObject.OverThisHandle

                                MultiStepParentCurve1 = i
                                ' Only endpoints start the edit; clicking a control point leaves
                                ' MultiStepIndex at 0.
                                If TempObject.PointTypes(MultiStepHandle1) = "EndPoint" Then
                                    MyTopForm.InstructionStatusBar.Text = My.Resources.InsertLineBeforeStep2
                                    Dim X1 As Single = TempObject.PathPoints(MultiStepHandle1).X
                                    Dim Y1 As Single = TempObject.PathPoints(MultiStepHandle1).Y

                                    ' Offsets are read at the clicked index while parent and
                                    ' children still share it, so each child copy sits at the same
                                    ' displacement as the child point it duplicates.
                                    If TempObject.TypeOfStichLine = "Satin" And TempObject.SatinManual = True Then
                                        InsideOffsetX = TempObject.ChildGraphic(0).PathPoints(MultiStepHandle1).X - TempObject.PathPoints(MultiStepHandle1).X
                                        InsideOffsetY = TempObject.ChildGraphic(0).PathPoints(MultiStepHandle1).Y - TempObject.PathPoints(MultiStepHandle1).Y
                                        OutsideOffsetX = TempObject.ChildGraphic(1).PathPoints(MultiStepHandle1).X - TempObject.PathPoints(MultiStepHandle1).X
                                        OutsideOffsetY = TempObject.ChildGraphic(1).PathPoints(MultiStepHandle1).Y - TempObject.PathPoints(MultiStepHandle1).Y

                                    End If

                                    ' For any endpoint but the last, the copy is inserted at the
                                    ' handle index, pushing the original forward by one; for the
                                    ' last point it is appended after it. Example: [A,B,C]
                                    ' clicking B gives [A,B',B,C], clicking C gives [A,B,C,C'].
                                    If MultiStepHandle1 < TempObject.PathPoints.Count - 1 Then
                                        TempObject.PathPoints.Insert(MultiStepHandle1, New PointF(X1, Y1))
                                        TempObject.PointTypes.Insert(MultiStepHandle1, "EndPoint")
                                        TempObject.NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)
                                        ' Children get the same single endpoint at the same index,
                                        ' keeping all three graphics the same length.
                                        If TempObject.TypeOfStichLine = "Satin" And TempObject.SatinManual = True Then
                                            TempObject.ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + InsideOffsetX, Y1 + InsideOffsetY))
                                            TempObject.ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                                            TempObject.ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                            TempObject.ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + OutsideOffsetX, Y1 + OutsideOffsetY))
                                            TempObject.ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                                            TempObject.ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)
                                        End If
                                    Else
                                        ' The last point has nothing after it, so Add places the
                                        ' copy at the end instead of inserting before the
                                        ' original.
                                        TempObject.PathPoints.Add(New PointF(X1, Y1))
                                        TempObject.PointTypes.Add("EndPoint")
                                        TempObject.NodeSnaps.Add(New NodeSnapsClass)
                                        If TempObject.TypeOfStichLine = "Satin" And TempObject.SatinManual = True Then
                                            TempObject.ChildGraphic(0).PathPoints.Add(New PointF(X1 + InsideOffsetX, Y1 + InsideOffsetY))
                                            TempObject.ChildGraphic(0).PointTypes.Add("EndPoint")
                                            TempObject.ChildGraphic(0).NodeSnaps.Add(New NodeSnapsClass)

                                            TempObject.ChildGraphic(1).PathPoints.Add(New PointF(X1 + OutsideOffsetX, Y1 + OutsideOffsetY))
                                            TempObject.ChildGraphic(1).PointTypes.Add("EndPoint")
                                            TempObject.ChildGraphic(1).NodeSnaps.Add(New NodeSnapsClass)
                                        End If
                                    End If
                                    ' Both copies share coordinates, so the tracked index moves to
                                    ' whichever of the pair now sits one place further on: the
                                    ' original in the insert case, the new copy in the append
                                    ' case.
                                    MultiStepHandle1 += 1
                                    MultiStepIndex = 1

                                End If
                            ' The confirming click only saves undo state and resets the step; the
                            ' geometry change happened in step 0.
                            Case 1
                                MyTopForm.InstructionStatusBar.Text = My.Resources.InsertLineBeforeStep1
                                UpdateUndoBuffer()
                                MultiStepIndex = 0
                        End Select
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works like the line version but adds a zero-size cubic segment: two control points and an
    ''' endpoint, all placed on the clicked endpoint, so the new curve starts out flat until its
    ''' points are moved.
    ''' </summary>
    Public Sub AddCurveAfter()
        Dim i As Integer, q As Integer
        For i = 0 To MyGraphicObjects.Count - 1
            Dim TempObject As GraphicOject

            TempObject = MyGraphicObjects(i)

            If TempObject.Selected = True And TempObject.ConstructionLine = False Then
                Dim HandlePath As GraphicsPath
                For Each HandlePath In TempObject.HandlePath
                    If HandlePath.IsVisible(CurrentMousePoint) = True Then
                        If CheckIfAnObject(TempObject) Then Exit Sub
                        Select Case MultiStepIndex

                            Case 0
                                MultiStepHandle1 = TempObject.OverThisHandle

                                MultiStepParentCurve1 = i
                                ' Any endpoint, including the first, starts the edit; control
                                ' points are ignored.
                                If TempObject.PointTypes(MultiStepHandle1) = "EndPoint" Then
                                    MyTopForm.InstructionStatusBar.Text = "Click where the end point of the curve should be placed"

                                    Dim X1 As Single = TempObject.PathPoints(MultiStepHandle1).X
                                    Dim Y1 As Single = TempObject.PathPoints(MultiStepHandle1).Y


                                    If TempObject.TypeOfStichLine = "Satin" And TempObject.SatinManual = True Then
                                        InsideOffsetX = TempObject.ChildGraphic(0).PathPoints(MultiStepHandle1).X - TempObject.PathPoints(MultiStepHandle1).X
                                        InsideOffsetY = TempObject.ChildGraphic(0).PathPoints(MultiStepHandle1).Y - TempObject.PathPoints(MultiStepHandle1).Y
                                        OutsideOffsetX = TempObject.ChildGraphic(1).PathPoints(MultiStepHandle1).X - TempObject.PathPoints(MultiStepHandle1).X
                                        OutsideOffsetY = TempObject.ChildGraphic(1).PathPoints(MultiStepHandle1).Y - TempObject.PathPoints(MultiStepHandle1).Y
                                    End If
                                    ' Three inserts at the same index stack up in reverse, giving
                                    ' endpoint, control, control, then the original endpoint.
                                    ' Example: [A,B,C] clicking B gives [A,E,c,c,B,C] with every
                                    ' new point equal to B.
                                    If MultiStepHandle1 < TempObject.PathPoints.Count - 1 Then
                                        TempObject.PathPoints.Insert(MultiStepHandle1, New PointF(X1, Y1))
                                        TempObject.PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                        TempObject.NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                        TempObject.PathPoints.Insert(MultiStepHandle1, New PointF(X1, Y1))
                                        TempObject.PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                        TempObject.NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                        TempObject.PathPoints.Insert(MultiStepHandle1, New PointF(X1, Y1))
                                        TempObject.PointTypes.Insert(MultiStepHandle1, "EndPoint")
                                        TempObject.NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)
                                        ' Children get the matching endpoint-control-control
                                        ' triple in the same insertion order, each shifted by its
                                        ' own offset, so types line up index for index with the
                                        ' parent.
                                        If TempObject.TypeOfStichLine = "Satin" And TempObject.SatinManual = True Then
                                            TempObject.ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + InsideOffsetX, Y1 + InsideOffsetY))
                                            TempObject.ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                            TempObject.ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                            TempObject.ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + InsideOffsetX, Y1 + InsideOffsetY))
                                            TempObject.ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                            TempObject.ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                            TempObject.ChildGraphic(0).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + InsideOffsetX, Y1 + InsideOffsetY))
                                            TempObject.ChildGraphic(0).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                                            TempObject.ChildGraphic(0).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                            TempObject.ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + OutsideOffsetX, Y1 + OutsideOffsetY))
                                            TempObject.ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                            TempObject.ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                            TempObject.ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + OutsideOffsetX, Y1 + OutsideOffsetY))
                                            TempObject.ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "ControlPoint")
                                            TempObject.ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)

                                            TempObject.ChildGraphic(1).PathPoints.Insert(MultiStepHandle1, New PointF(X1 + OutsideOffsetX, Y1 + OutsideOffsetY))
                                            TempObject.ChildGraphic(1).PointTypes.Insert(MultiStepHandle1, "EndPoint")
                                            TempObject.ChildGraphic(1).NodeSnaps.Insert(MultiStepHandle1, New NodeSnapsClass)
                                        End If

                                    Else
                                        ' At the last point the triple is appended as control,
                                        ' control, endpoint, so the clicked point stays in place
                                        ' and the new endpoint closes the list.
                                        TempObject.PathPoints.Add(New PointF(X1, Y1))
                                        TempObject.PointTypes.Add("ControlPoint")
                                        TempObject.NodeSnaps.Add(New NodeSnapsClass)

                                        TempObject.PathPoints.Add(New PointF(X1, Y1))
                                        TempObject.PointTypes.Add("ControlPoint")
                                        TempObject.NodeSnaps.Add(New NodeSnapsClass)

                                        TempObject.PathPoints.Add(New PointF(X1, Y1))
                                        TempObject.PointTypes.Add("EndPoint")
                                        TempObject.NodeSnaps.Add(New NodeSnapsClass)
                                        If TempObject.TypeOfStichLine = "Satin" And TempObject.SatinManual = True Then
                                            TempObject.ChildGraphic(0).PathPoints.Add(New PointF(X1 + InsideOffsetX, Y1 + InsideOffsetY))
                                            TempObject.ChildGraphic(0).PointTypes.Add("ControlPoint")
                                            TempObject.ChildGraphic(0).NodeSnaps.Add(New NodeSnapsClass)

                                            TempObject.ChildGraphic(0).PathPoints.Add(New PointF(X1 + InsideOffsetX, Y1 + InsideOffsetY))
                                            TempObject.ChildGraphic(0).PointTypes.Add("ControlPoint")
                                            TempObject.ChildGraphic(0).NodeSnaps.Add(New NodeSnapsClass)

                                            TempObject.ChildGraphic(0).PathPoints.Add(New PointF(X1 + InsideOffsetX, Y1 + InsideOffsetY))
                                            TempObject.ChildGraphic(0).PointTypes.Add("EndPoint")
                                            TempObject.ChildGraphic(0).NodeSnaps.Add(New NodeSnapsClass)

                                            TempObject.ChildGraphic(1).PathPoints.Add(New PointF(X1 + OutsideOffsetX, Y1 + OutsideOffsetY))
                                            TempObject.ChildGraphic(1).PointTypes.Add("ControlPoint")
                                            TempObject.ChildGraphic(1).NodeSnaps.Add(New NodeSnapsClass)

                                            TempObject.ChildGraphic(1).PathPoints.Add(New PointF(X1 + OutsideOffsetX, Y1 + OutsideOffsetY))
                                            TempObject.ChildGraphic(1).PointTypes.Add("ControlPoint")
                                            TempObject.ChildGraphic(1).NodeSnaps.Add(New NodeSnapsClass)

                                            TempObject.ChildGraphic(1).PathPoints.Add(New PointF(X1 + OutsideOffsetX, Y1 + OutsideOffsetY))
                                            TempObject.ChildGraphic(1).PointTypes.Add("EndPoint")
                                            TempObject.ChildGraphic(1).NodeSnaps.Add(New NodeSnapsClass)
                                        End If
                                    End If
                                    ' Adding 3 makes the tracked index the endpoint that closes
                                    ' the new curve: the original endpoint when inserting, the
                                    ' appended endpoint at the end of the list.
                                    MultiStepIndex = 1
                                    MultiStepParentCurve1 = i
                                    MultiStepHandle1 += 3

                                End If
                            ' Step 1 only stores undo state and resets to step 0.
                            Case 1
                                MyTopForm.InstructionStatusBar.Text = "Click on the point to add the curve before"
                                UpdateUndoBuffer()
                                MultiStepIndex = 0
                        End Select
                        Exit Sub
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Deletes the clicked endpoint; when more than two handles exist and the endpoint closes a
    ''' cubic curve, its two control points go with it, and a graphic left with no points is removed
    ''' from the canvas list.
    ''' </summary>
    Public Sub RemoveLine()
        'Single click so remove this line

        Dim i As Integer, j As Integer

        For i = 0 To MyGraphicObjects.Count - 1
            Dim TempObject As GraphicOject

            TempObject = MyGraphicObjects(i)

            If TempObject.Selected = True And TempObject.ConstructionLine = False Then
                ' The handle loop counts by index because the point type is checked at j, while
                ' the removal itself uses OverThisHandle.
                For j = 0 To TempObject.HandlePath.Count - 1
                    If TempObject.HandlePath(j).IsVisible(CurrentMousePoint) = True Then
                        If CheckIfAnObject(TempObject) Then Exit Sub
                        ' The branch below uses the handle count: with more than two handles, a
                        ' curve's controls can be removed with its endpoint; otherwise only a
                        ' plain endpoint can be removed.
                        MultiStepHandle1 = TempObject.OverThisHandle
                        'See if it is the last Line in the Graphic Object

                        If TempObject.HandlePath.Count > 2 Then
                            ' A curve segment is recognised as an endpoint at index 2 or above
                            ' preceded by two control points; the j >= 2 test keeps the lookbacks
                            ' inside the list.
                            If TempObject.PointTypes(j) = "EndPoint" AndAlso j >= 2 AndAlso TempObject.PointTypes(j - 1) = "ControlPoint" AndAlso TempObject.PointTypes(j - 2) = "ControlPoint" Then ' is an endpoint
                                ' Removal runs from the highest index down, so each RemoveAt
                                ' leaves the lower indices still pointing at the intended points.
                                ' Example: types End,Ctrl,Ctrl,End clicking index 3 removes 3, 2,
                                ' 1 and leaves only the first endpoint.
                                TempObject.PathPoints.RemoveAt(MultiStepHandle1) : TempObject.PointTypes.RemoveAt(MultiStepHandle1) : TempObject.NodeSnaps.RemoveAt(MultiStepHandle1)
                                TempObject.PathPoints.RemoveAt(MultiStepHandle1 - 1) : TempObject.PointTypes.RemoveAt(MultiStepHandle1 - 1) : TempObject.NodeSnaps.RemoveAt(MultiStepHandle1 - 1)
                                TempObject.PathPoints.RemoveAt(MultiStepHandle1 - 2) : TempObject.PointTypes.RemoveAt(MultiStepHandle1 - 2) : TempObject.NodeSnaps.RemoveAt(MultiStepHandle1 - 2)
                                ' Each child of a manual satin line loses the same three indices,
                                ' keeping it the same length and in step with the parent.
                                If TempObject.TypeOfStichLine = "Satin" And TempObject.SatinManual = True Then
                                    For Each ChildGraphic As GraphicOject In TempObject.ChildGraphic
                                        ChildGraphic.PathPoints.RemoveAt(MultiStepHandle1) : ChildGraphic.PointTypes.RemoveAt(MultiStepHandle1) : ChildGraphic.NodeSnaps.RemoveAt(MultiStepHandle1)
                                        ChildGraphic.PathPoints.RemoveAt(MultiStepHandle1 - 1) : ChildGraphic.PointTypes.RemoveAt(MultiStepHandle1 - 1) : ChildGraphic.NodeSnaps.RemoveAt(MultiStepHandle1 - 1)
                                        ChildGraphic.PathPoints.RemoveAt(MultiStepHandle1 - 2) : ChildGraphic.PointTypes.RemoveAt(MultiStepHandle1 - 2) : ChildGraphic.NodeSnaps.RemoveAt(MultiStepHandle1 - 2)
                                    Next
                                End If


                                MyTopForm.InstructionStatusBar.Text = "Select an endpoint to delete"
                                ' An empty graphic is removed from MyGraphicObjects; the Exit Sub
                                ' that follows stops the outer loop from walking the now shorter
                                ' list.
                                If TempObject.PathPoints.Count = 0 Then
                                    MyGraphicObjects.RemoveAt(i)
                                    MyTopForm.InstructionStatusBar.Text = "No more points left, Graphic deleted"
                                End If
                                ' Undo state is recorded only after a real deletion, not when a
                                ' control point was clicked.
                                UpdateUndoBuffer()
                            ElseIf TempObject.PointTypes(j) = "EndPoint" Then ' is an endpoint
                                ' An endpoint that does not close a curve, such as the first point
                                ' or the end of a straight line, is removed on its own, along with
                                ' the matching child points.
                                TempObject.PathPoints.RemoveAt(MultiStepHandle1) : TempObject.PointTypes.RemoveAt(MultiStepHandle1) : TempObject.NodeSnaps.RemoveAt(MultiStepHandle1)
                                If TempObject.TypeOfStichLine = "Satin" And TempObject.SatinManual = True Then
                                    For Each ChildGraphic As GraphicOject In TempObject.ChildGraphic
                                        ChildGraphic.PathPoints.RemoveAt(MultiStepHandle1) : ChildGraphic.PointTypes.RemoveAt(MultiStepHandle1) : ChildGraphic.NodeSnaps.RemoveAt(MultiStepHandle1)
                                    Next
                                End If


                                MyTopForm.InstructionStatusBar.Text = "Select an endpoint to delete"
                                If TempObject.PathPoints.Count = 0 Then
                                    MyGraphicObjects.RemoveAt(i)
                                    MyTopForm.InstructionStatusBar.Text = "No more points left, Graphic deleted"
                                End If
                                UpdateUndoBuffer()
                            Else
                                ' Control points are refused here; they disappear only together
                                ' with the endpoint that closes their curve.
                                MyTopForm.InstructionStatusBar.Text = "Control points cannot be deleted directly choose an endpoint."
                            End If
                        Else
                            ' With two handles or fewer, only a single endpoint is removed and no
                            ' curve controls are looked for.
                            If TempObject.PointTypes(j) = "EndPoint" Then ' is an endpoint
                                TempObject.PathPoints.RemoveAt(MultiStepHandle1) : TempObject.PointTypes.RemoveAt(MultiStepHandle1) : TempObject.NodeSnaps.RemoveAt(MultiStepHandle1)
                                If TempObject.TypeOfStichLine = "Satin" And TempObject.SatinManual = True Then
                                    For Each ChildGraphic As GraphicOject In TempObject.ChildGraphic
                                        ChildGraphic.PathPoints.RemoveAt(MultiStepHandle1) : ChildGraphic.PointTypes.RemoveAt(MultiStepHandle1) : ChildGraphic.NodeSnaps.RemoveAt(MultiStepHandle1)
                                    Next
                                End If


                                MyTopForm.InstructionStatusBar.Text = "Select an endpoint to delete"
                                If TempObject.PathPoints.Count = 0 Then
                                    MyGraphicObjects.RemoveAt(i)
                                    MyTopForm.InstructionStatusBar.Text = "No more points left, Graphic deleted"
                                End If
                                UpdateUndoBuffer()
                            Else
                                MyTopForm.InstructionStatusBar.Text = "Control points cannot be deleted directly choose an endpoint."
                            End If
                        End If
                        ' One click deletes at most one point; returning here also covers the case
                        ' where the object itself was just removed from the list.
                        Exit Sub

                    End If
                Next
            End If
        Next

    End Sub
#End Region


End Class
End Namespace
