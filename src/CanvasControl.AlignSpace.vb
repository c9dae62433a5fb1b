' Implements the canvas's click-driven alignment, point moving and equal-spacing tools, driven by
' the CurrentMode string. AlignPoints and AlignCurves run once per click: the first valid hit
' stores the handle in the MultiStep fields and sets MultiStepIndex to 1, and the second hit reads
' both points, applies the change and sets it back to 0. GatherListOfMultiPoints appends each
' clicked handle to MultiPointIndexes. MoveSelectedPoints, SpacePointsEqually and
' SpaceCurvesEqually then read that list in order. The spacing methods also clear the list and the
' step state when they finish.
Imports System.Math
Imports System.Drawing.Drawing2D

Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' MoveSelectedPoints moves points by the difference between this value and
    ''' LastTransformedMousePoint.
    ''' </summary>
    Public CurrentTransformedMousePoint As PointF
    ''' <summary>
    ''' Mouse position snapped to the grid. The grid alignment modes use it as the target for the
    ''' second click.
    ''' </summary>
    Public CurrentSnapToGridTransformedMousePoint As PointF
    ''' <summary>
    ''' Nothing in this file updates this value. The caller must advance it between calls to
    ''' MoveSelectedPoints, or each call adds the full offset measured from the older position
    ''' again.
    ''' </summary>
    Public LastTransformedMousePoint As PointF


    'multistep functions
    Public MultiStepHandle2 As Integer ' holds the 2nd selected handles index
    ''' <summary>
    ''' Index into MyGraphicObjects of the object hit on the second click.
    ''' </summary>
    Public MultiStepParentCurve2 As Integer ' holds the 2nd selected handles index
    ''' <summary>
    ''' Index into the ChildGraphic collection for the first pick. It is read only when
    ''' MultiStepIsChild1 is True.
    ''' </summary>
    Public MultiStepChildCurve1 As Integer ' holds the first selected handles index
    ''' <summary>
    ''' Child index for the second pick. It is read only when MultiStepIsChild2 is True.
    ''' </summary>
    Public MultiStepChildCurve2 As Integer ' holds the 2nd selected handles index
    ''' <summary>
    ''' When True, the pick addresses a point of ChildGraphic(child index) instead of the parent's
    ''' own PathPoints. The same applies to the second flag.
    ''' </summary>
    Public MultiStepIsChild1 As Boolean
    Public MultiStepIsChild2 As Boolean
    ''' <summary>
    ''' AlignPoints and AlignCurves set this to 1 after a valid first pick and back to 0 after the
    ''' second. GatherListOfMultiPoints and the spacing methods also reset it to 0.
    ''' </summary>
    Public MultiStepIndex As Integer ' used to mark which step number a procedure is in, when using a multi step process 0 = start of process
    ''' <summary>
    ''' AlignCurves sets this on its first pick. The spacing methods reset it to Nothing, which is
    ''' Guid.Empty.
    ''' </summary>
    Public MultiStepGroupGUID As Guid
    ''' <summary>
    ''' Entries are matched to computed positions by their position in this list, so the order in
    ''' which they were added decides which new point each handle receives.
    ''' </summary>
    Public MultiPointIndexes As List(Of MultiPointsClass)
    'Build MultiStepIndex
    '   |----AlignPoint
    '   |----AlignPoints
    '   |----AlignCurve
    '           ------ vertical aignment
    '           ------ horizontal alignment
    '   |----AlignCurves
    '   |----SpaceCurevsEqually
    '   |----SpacePointsEqually
    '   |----Transform

    Public Sub AlignPoints()
        'used to adjust the vertical or horizontal positions if a point is selected
        Dim TmpParentCurve As Integer
        ' The four Tmp variables are filled by IsOverWhichCurveAndHandle on each pass. Only the
        ' fields copied from them survive between clicks.
        Dim TmpChildCurve As Integer
        Dim TmpCurveHandle As Integer
        Dim TmpIsChild As Boolean

        ' MyX2 and MyY2 hold the reference point of the second pick. MyX1 and MyY1 start as the
        ' point being moved and end as its new position.
        Dim MyX2 As Single ' holds x coordinate of where point will be aligned
        Dim MyY2 As Single ' holds y coordinate of where point will be aligned
        ' Set whenever a handle was hit, so the loop stops after the first pass that hits one.
        Dim Match As Boolean
        Dim MyIsSelectedHandle As Boolean
        Dim MyX1 As Single ' holds x coordinate of selected point
        Dim MyY1 As Single ' holds y coordinate of selected point

        For Count As Integer = 0 To MyGraphicObjects.Count - 1
            Dim g As GraphicOject = MyGraphicObjects.Item(Count)
            'Instructions for the operation are presented here, the rest of the instruction are handled by the functions below
            If CurrentMode = "AlignPointToGrid" And MultiStepIndex = 1 Then
                ' The status text goes back to the step 1 prompt so the next run starts with the
                ' right instruction.
                If CurrentMode = "AlignPointToGrid" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointToGridStep1
                MyX1 = CurrentSnapToGridTransformedMousePoint.X
                MyY1 = CurrentSnapToGridTransformedMousePoint.Y
                If MultiStepIsChild1 = True Then
                    MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1) = New PointF(MyX1, MyY1)
                Else
                    MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1) = New PointF(MyX1, MyY1)
                End If
                ' This is called only after the point has been written, so the stored state
                ' includes the move.
                UpdateUndoBuffer()
                MultiStepIndex = 0
                Match = True
                Exit For
            End If

            ' The hit test does not depend on the loop variable. Each pass without a hit repeats
            ' the same test, and the loop runs out without doing anything if no handle is under
            ' the mouse.
            MyIsSelectedHandle = IsOverWhichCurveAndHandle(Me, TmpParentCurve, TmpChildCurve, TmpCurveHandle, TmpIsChild)
            If MyIsSelectedHandle Then
                ' A parent flagged by CheckIfAnObject ends the click with no pick recorded, at
                ' either step.
                If CheckIfAnObject(TmpParentCurve) Then
                    Exit For
                End If

                Select Case MultiStepIndex
                    Case 0
                        'here is where the correctly selected points get marked and move on to the next
                        'stage of the function. If the wrong type of handle is selected then this stage is bypassed
                        If MyGraphicObjects(TmpParentCurve).ConstructionLine = False Then
                            If CurrentMode = "AlignPointInX" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointInXStep2
                            If CurrentMode = "AlignPointInY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointInYStep2
                            If CurrentMode = "AlignPointInXY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointInXYStep2
                            If CurrentMode = "AlignPointHorizontally" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointHorizontallyStep2
                            If CurrentMode = "AlignPointVertically" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointVerticallyStep2
                            If CurrentMode = "AlignPointToGrid" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointToGridStep2
                            ' The first pick is kept in the shared fields because the second pick
                            ' arrives on a later call.
                            MultiStepHandle1 = TmpCurveHandle
                            MultiStepParentCurve1 = TmpParentCurve
                            MultiStepChildCurve1 = TmpChildCurve
                            MultiStepIsChild1 = TmpIsChild
                            MultiStepIndex = 1
                        End If
                        Exit Select
                    Case 1
                        ' These set the prompt back to step 1 for the next run. The grid mode has
                        ' no line here because its second click is handled at the top of the loop.
                        If CurrentMode = "AlignPointInX" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointInXStep1
                        If CurrentMode = "AlignPointInY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointInYStep1
                        If CurrentMode = "AlignPointInXY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointInXYStep1
                        If CurrentMode = "AlignPointHorizontally" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointHorizontallyStep1
                        If CurrentMode = "AlignPointVertically" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignPointVerticallyStep1
                        ' The second pick is stored, but after this call only its coordinates are
                        ' used; the handle itself is never written.
                        MultiStepHandle2 = TmpCurveHandle
                        MultiStepParentCurve2 = TmpParentCurve
                        MultiStepChildCurve2 = TmpChildCurve
                        MultiStepIsChild2 = TmpIsChild
                        MultiStepIndex = 0
                        'Point handle 2 not needed but written in anyway
                        If MultiStepIsChild1 = True Then
                            MyX1 = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X
                            MyY1 = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y
                        Else
                            MyX1 = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X
                            MyY1 = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y
                        End If
                        If MultiStepIsChild2 = True Then
                            MyX2 = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X
                            MyY2 = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y
                        Else
                            MyX2 = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X
                            MyY2 = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y
                        End If
                        ' Example, with the first point at (10,20) and the second at (50,80): InX
                        ' gives (50,20), InY gives (10,80) and InXY gives (50,80). Horizontally
                        ' gives (10,80), the same as InY, and Vertically gives (50,20), the same
                        ' as InX.
                        Select Case CurrentMode
                            'Transform Align points to X only
                            Case "AlignPointInX"
                                MyX1 = MyX2
                                MyY1 = MyY1
                            Case "AlignPointInY"
                                MyX1 = MyX1
                                MyY1 = MyY2
                            Case "AlignPointInXY"
                                MyX1 = MyX2
                                MyY1 = MyY2
                            Case "AlignPointHorizontally"
                                MyY1 = MyY2
                            Case "AlignPointVertically"
                                MyX1 = MyX2
                        End Select
                        ' Every branch writes the same new point back to the first pick only. A
                        ' mode not listed here leaves the point unchanged, but the undo buffer is
                        ' still updated.
                        Select Case CurrentMode
                            'Transform Align point selected to X only
                            Case "AlignPointInX", "AlignPointInY", "AlignPointInXY"
                                If MultiStepIsChild1 = True Then
                                    MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1) = New PointF(MyX1, MyY1)
                                Else
                                    MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1) = New PointF(MyX1, MyY1)
                                End If
                            Case "AlignPointHorizontally"
                                If MultiStepIsChild1 = True Then
                                    MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1) = New PointF(MyX1, MyY1)
                                Else
                                    MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1) = New PointF(MyX1, MyY1)
                                End If
                            Case "AlignPointVertically"
                                If MultiStepIsChild1 = True Then
                                    MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1) = New PointF(MyX1, MyY1)
                                Else
                                    MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1) = New PointF(MyX1, MyY1)
                                End If
                        End Select
                        UpdateUndoBuffer()
                        MultiStepIndex = 0
                        Exit Select
                End Select
                ' This is reached for any handle hit, including an ignored construction-line pick
                ' or a stored first pick, so one click never handles more than one step.
                Match = True
            End If
            If Match = True Then
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Called per click to add the handle under the mouse to MultiPointIndexes. Nothing prevents
    ''' the same handle from being added twice.
    ''' </summary>
    Public Sub GatherListOfMultiPoints()
        Dim TmpParentCurve As Integer
        Dim TmpChildCurve As Integer
        Dim TmpCurveHandle As Integer
        Dim TmpIsChild As Boolean

        Dim MyIsSelectedHandle As Boolean

        ' If no handle is under the mouse, the list is left unchanged.
        MyIsSelectedHandle = IsOverWhichCurveAndHandle(Me, TmpParentCurve, TmpChildCurve, TmpCurveHandle, TmpIsChild)

        If MyIsSelectedHandle = True Then

            ' The object check applies when moving or spacing points. In other modes a flagged parent
            ' is still added to the list.
            If CurrentMode = "MoveSelectedPoints" Then
                ' In move mode, a flagged parent calls SelectingItems on the top form and the
                ' handle is not added.
                If CheckIfAnObject(TmpParentCurve) Then
                    StartUp.MyTopForm.SelectingItems()
                    Exit Sub
                End If
            ElseIf CurrentMode = "SpacePointsEquallyVertically" OrElse CurrentMode = "SpacePointsEquallyHorizontally" OrElse CurrentMode = "SpacePointsEquallyBoth" Then
                ' In the spacing modes, a flagged parent is simply skipped.
                If CheckIfAnObject(TmpParentCurve) Then Exit Sub
            End If

            Dim t As New MultiPointsClass
            t.CurveHandle = TmpCurveHandle
            t.ParentCurve = TmpParentCurve
            t.ChildCurve = TmpChildCurve
            t.MultiStepIsChild = TmpIsChild
            ' The parent's group id is stored so that SpaceCurvesEqually can later move the whole
            ' group instead of one object.
            t.MultiStepGroupID = MyGraphicObjects(TmpParentCurve).GroupGUID
            ' Adding points always resets the two-click step counter. This means a list gathering
            ' and a pending AlignPoints pick cannot run at the same time.
            MultiStepIndex = 0
            MultiPointIndexes.Add(t)
        End If
    End Sub


    ''' <summary>
    ''' Works in two passes: first it computes every new position from the current values, then it
    ''' writes them all. Duplicate entries in the list therefore land on the same point instead of
    ''' moving twice.
    ''' </summary>
    Public Sub MoveSelectedPoints()
        Dim MultiPointsTmp As New List(Of PointF)
        Dim tmpX As Single
        Dim tmpY As Single
        Dim difX As Single
        Dim difY As Single

        ' Example: current mouse at (12,7) and last at (10,10) give an offset of (2,-3). A point
        ' at (100,50) then moves to (102,47).
        difX = CurrentTransformedMousePoint.X - LastTransformedMousePoint.X
        difY = CurrentTransformedMousePoint.Y - LastTransformedMousePoint.Y

        For Each item In MultiPointIndexes
            ' Because this check happens in the read pass, a flagged object in the list stops the
            ' whole call before any point is written.
            If CheckIfAnObject(MyGraphicObjects(item.ParentCurve)) Then Exit Sub
            tmpX = 0
            tmpY = 0
            If item.MultiStepIsChild = True Then
                tmpX = MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle).X + difX
                tmpY = MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle).Y + difY
            Else
                tmpX = MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle).X + difX
                tmpY = MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle).Y + difY
            End If
            MultiPointsTmp.Add(New PointF(tmpX, tmpY))
        Next

        Dim index As Integer = 0

        For Each item In MultiPointIndexes
            If item.MultiStepIsChild = True Then
                MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle) = New PointF(MultiPointsTmp(index).X, MultiPointsTmp(index).Y)
            Else
                MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle) = New PointF(MultiPointsTmp(index).X, MultiPointsTmp(index).Y)
            End If
            ' Only the parent is flagged, even when the moved point belongs to a child graphic.
            MyGraphicObjects(item.ParentCurve).PathNeedsUpdate = True
            ' The list is not cleared and no undo step is recorded, so the method can be called
            ' repeatedly during one drag.
            index += 1
        Next
    End Sub

    ''' <summary>
    ''' Collects the current positions of all listed handles, lets EvenlySpacePoints rearrange that
    ''' list, then writes the results back by index. The list is then cleared for the next run.
    ''' </summary>
    Public Sub SpacePointsEqually()
        Dim tmpAllPoints As New List(Of PointF)
        Dim tmpPoint As PointF

        For Each item In MultiPointIndexes
            ' As in MoveSelectedPoints, a flagged object stops the call before anything is
            ' changed.
            If CheckIfAnObject(MyGraphicObjects(item.ParentCurve)) Then Exit Sub
            tmpPoint = New PointF()
            If item.MultiStepIsChild = True Then
                tmpPoint.X = MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle).X
                tmpPoint.Y = MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle).Y
            Else
                tmpPoint.X = MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle).X
                tmpPoint.Y = MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle).Y
            End If
            tmpAllPoints.Add(tmpPoint)
        Next
        ' The new positions are whatever EvenlySpacePoints leaves in tmpAllPoints. Under any other
        ' mode the list is left as it was, and each point is written back to where it already was.
        Select Case CurrentMode
            Case "SpacePointsEquallyVertically"
                EvenlySpacePoints(tmpAllPoints, "Vertical")
            Case "SpacePointsEquallyHorizontally"
                EvenlySpacePoints(tmpAllPoints, "Horizontal")
            Case "SpacePointsEquallyBoth"
                EvenlySpacePoints(tmpAllPoints, "All")
        End Select
        ' The read and write loops go over MultiPointIndexes in the same order, so Index pairs
        ' each handle with its own computed point.
        Dim Index As Integer = 0

        For Each item In MultiPointIndexes
            If item.MultiStepIsChild = True Then
                MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle) = New PointF(tmpAllPoints(Index).X, tmpAllPoints(Index).Y)
            Else
                MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle) = New PointF(tmpAllPoints(Index).X, tmpAllPoints(Index).Y)
            End If
            Index += 1
        Next
        ' The state is reset only for the three spacing modes. UpdateUndoBuffer runs in every
        ' case.
        Select Case CurrentMode
            Case "SpacePointsEquallyVertically"
                MultiStepIndex = 0
                MultiStepGroupGUID = Nothing
                MultiPointIndexes.Clear()
                StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.SpacePointsEquallyVerticallyStep1
            Case "SpacePointsEquallyHorizontally"
                MultiStepIndex = 0
                MultiStepGroupGUID = Nothing
                MultiPointIndexes.Clear()
                StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.SpacePointsEquallyHorizontallyStep1
            Case "SpacePointsEquallyBoth"
                MultiStepIndex = 0
                MultiStepGroupGUID = Nothing
                MultiPointIndexes.Clear()
                StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.SpacePointsEquallyBothStep1
        End Select
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Spaces whole objects, not single points. Each listed handle is spaced like a point, and the
    ''' object that owns it, or its whole group, is shifted by the same offset.
    ''' </summary>
    Public Sub SpaceCurvesEqually()
        Dim tmpAllPoints As New List(Of PointF)
        Dim tmpAllEndPoints As New List(Of PointF)
        Dim tmpPoint As PointF

        For Each item In MultiPointIndexes
            tmpPoint = New PointF()
            If item.MultiStepIsChild = True Then
                tmpPoint.X = MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle).X
                tmpPoint.Y = MyGraphicObjects(item.ParentCurve).ChildGraphic(item.ChildCurve).PathPoints(item.CurveHandle).Y
            Else
                tmpPoint.X = MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle).X
                tmpPoint.Y = MyGraphicObjects(item.ParentCurve).PathPoints(item.CurveHandle).Y
            End If
            ' PointF is a structure, so each list receives its own copy. tmpAllPoints keeps the
            ' original positions while tmpAllEndPoints is rearranged.
            tmpAllPoints.Add(tmpPoint)
            ' Unlike SpacePointsEqually, there is no CheckIfAnObject test on the listed parents
            ' here.
            tmpAllEndPoints.Add(tmpPoint)
        Next
        Select Case CurrentMode
            Case "SpaceCurveEquallyVertical"
                EvenlySpacePoints(tmpAllEndPoints, "Vertical")
            Case "SpaceCurveEquallyHorizontal"
                EvenlySpacePoints(tmpAllEndPoints, "Horizontal")
            Case "SpaceCurveEquallyBoth"
                EvenlySpacePoints(tmpAllEndPoints, "All")
        End Select
        ' The shift for each entry is its spaced position minus its original position. For
        ' example, an original (10,0) spaced to (30,0) shifts the object by (20,0).
        Dim Index As Integer = 0

        For Each item In MultiPointIndexes
            ' Comparing with Nothing means comparing with Guid.Empty. Any entry with a real group
            ' id moves every object that carries that id.
            If item.MultiStepGroupID <> Nothing Then
                For Cnt As Integer = 0 To MyGraphicObjects.Count - 1
                    Dim g As GraphicOject = MyGraphicObjects(Cnt)
                    If g.GroupGUID = item.MultiStepGroupID Then
                        ' Construction lines are never translated, even when they belong to the
                        ' group.
                        If g.ConstructionLine = False Then
                            ' The same offset is applied to the object's PathPoints, its
                            ' JumpAnchorPoints and every child's PathPoints, so all parts stay in
                            ' register.
                            g.PathPoints = TranslatePoints(g.PathPoints.ToArray, tmpAllEndPoints(Index).X - tmpAllPoints(Index).X, tmpAllEndPoints(Index).Y - tmpAllPoints(Index).Y)
                            g.JumpAnchorPoints = TranslatePoints(g.JumpAnchorPoints.ToArray, tmpAllEndPoints(Index).X - tmpAllPoints(Index).X, tmpAllEndPoints(Index).Y - tmpAllPoints(Index).Y)
                            For Each child In g.ChildGraphic
                                child.PathPoints = TranslatePoints(child.PathPoints.ToArray, tmpAllEndPoints(Index).X - tmpAllPoints(Index).X, tmpAllEndPoints(Index).Y - tmpAllPoints(Index).Y)
                            Next
                            g.PathNeedsUpdate = True
                        End If
                    End If
                Next
            Else
                ' An entry without a group moves only its own parent object.
                Dim g As GraphicOject = MyGraphicObjects(item.ParentCurve)
                If g.ConstructionLine = False Then
                    g.PathPoints = TranslatePoints(g.PathPoints.ToArray, tmpAllEndPoints(Index).X - tmpAllPoints(Index).X, tmpAllEndPoints(Index).Y - tmpAllPoints(Index).Y)
                    g.JumpAnchorPoints = TranslatePoints(g.JumpAnchorPoints.ToArray, tmpAllEndPoints(Index).X - tmpAllPoints(Index).X, tmpAllEndPoints(Index).Y - tmpAllPoints(Index).Y)
                    For Each child In g.ChildGraphic
                        child.PathPoints = TranslatePoints(child.PathPoints.ToArray, tmpAllEndPoints(Index).X - tmpAllPoints(Index).X, tmpAllEndPoints(Index).Y - tmpAllPoints(Index).Y)
                    Next
                    g.PathNeedsUpdate = True
                End If
            End If
            ' Index advances once per entry. If two entries share a group or a parent, that object
            ' is shifted once for each entry and the offsets add up.
            Index += 1
        Next

        ' This resets the tool state like SpacePointsEqually, but it leaves the status bar text
        ' unchanged.
        Select Case CurrentMode
            Case "SpaceCurveEquallyVertical"
                MultiStepIndex = 0
                MultiStepGroupGUID = Nothing
                MultiPointIndexes.Clear()
            Case "SpaceCurveEquallyHorizontal"
                MultiStepIndex = 0
                MultiStepGroupGUID = Nothing
                MultiPointIndexes.Clear()
            Case "SpaceCurveEquallyBoth"
                MultiStepIndex = 0
                MultiStepGroupGUID = Nothing
                MultiPointIndexes.Clear()
        End Select
        UpdateUndoBuffer()
    End Sub

    Public Sub AlignCurves()
        'used to adjust the vertical or horizontal positions if a curve is selected
        Dim TmpParentCurve As Integer
        ' Works like AlignPoints, but the second pick decides an offset for whole objects, which
        ' is handed to MoveOjects instead of being written to one handle.
        Dim TmpChildCurve As Integer
        Dim TmpCurveHandle As Integer
        Dim TmpIsChild As Boolean

        ' The Center variables hold handle coordinates as read from PathPoints, not computed
        ' centres.
        Dim CenterX2 As Single ' holds x coordinate of where curve will be aligned
        Dim CenterY2 As Single ' holds y coordinate of where curve will be aligned
        Dim CenterX1 As Single ' holds x coordinate of selected curve
        Dim CenterY1 As Single ' holds y coordinate of selected curve

        Dim MatchCurve As Boolean

        For Count As Integer = 0 To MyGraphicObjects.Count - 1
            Dim g As GraphicOject = MyGraphicObjects(Count)
            ' The loop only goes on to the hit test when it reaches a selected object, so nothing
            ' happens if no object is selected.
            If g.Selected = True Then
                ' In Visual Basic, And binds tighter than Or. The test is therefore "a handle was
                ' hit", or "grid mode at step 1". The grid's second click is accepted anywhere.
                If IsOverWhichCurveAndHandle(Me, TmpParentCurve, TmpChildCurve, TmpCurveHandle, TmpIsChild) = True Or CurrentMode = "AlignCurveToGrid" And MultiStepIndex = 1 Then
                    Select Case MultiStepIndex
                        Case 0
                            'here is where the correctly selected points get marked and move on to the next
                            'stage of the function. If the wrong type of handle is selected then this stage is bypassed
                            If MyGraphicObjects(TmpParentCurve).ConstructionLine = False Then
                                If CurrentMode = "AlignCurveInX" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInXStep2
                                If CurrentMode = "AlignCurveInY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInYStep2
                                If CurrentMode = "AlignCurveInXY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInXYStep2
                                If CurrentMode = "AlignCurveToGrid" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurvesToGridStep2
                                MultiStepHandle1 = TmpCurveHandle
                                MultiStepParentCurve1 = TmpParentCurve
                                MultiStepChildCurve1 = TmpChildCurve
                                MultiStepIsChild1 = TmpIsChild
                                MultiStepIndex = 1
                                ' The group id comes from the first selected object in
                                ' MyGraphicObjects order, which the hit test does not involve.
                                MultiStepGroupGUID = g.GroupGUID
                            Else
                                'Don't bother with the mass movement of points for a construction line
                                MsgBox("Construction graphics are locked they cannot be aligned.")
                            End If
                            ' Set in both branches, so the first pick always ends the loop.
                            MatchCurve = True
                            Exit For
                        Case 1
                            If CurrentMode = "AlignCurveInX" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInXStep1
                            If CurrentMode = "AlignCurveInY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInYStep1
                            If CurrentMode = "AlignCurveInXY" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurveInXYStep1
                            If CurrentMode = "AlignCurveToGrid" Then StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AlignCurvesToGridStep1
                            MultiStepHandle2 = TmpCurveHandle
                            MultiStepParentCurve2 = TmpParentCurve
                            MultiStepChildCurve2 = TmpChildCurve
                            MultiStepIsChild2 = TmpIsChild
                            ' The step goes back to 0 before the move. The next click always
                            ' starts a new first pick, whatever happens below.
                            MultiStepIndex = 0

                            If MultiStepIsChild1 = True Then
                                CenterX1 = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X
                                CenterY1 = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y
                            Else
                                CenterX1 = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X
                                CenterY1 = MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y
                            End If
                            If MultiStepIsChild2 = True Then
                                CenterX2 = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X
                                CenterY2 = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y
                            Else
                                CenterX2 = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X
                                CenterY2 = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y
                            End If
                            Dim xTrans As Single
                            Dim yTrans As Single
                            ' Example, with the first pick at (10,20) and the second at (40,25):
                            ' InX gives (30,0), InY gives (0,5) and InXY gives (30,5). In grid
                            ' mode with the mouse snapped to (50,50), the offset is (40,30). Any
                            ' other mode leaves both at 0.
                            Select Case CurrentMode
                                Case "AlignCurveInX"
                                    xTrans = CenterX2 - CenterX1
                                    yTrans = 0.0F
                                Case "AlignCurveInY"
                                    xTrans = 0.0F
                                    yTrans = CenterY2 - CenterY1
                                Case "AlignCurveInXY"
                                    xTrans = CenterX2 - CenterX1
                                    yTrans = CenterY2 - CenterY1
                                Case "AlignCurveToGrid"
                                    CenterX2 = CurrentSnapToGridTransformedMousePoint.X
                                    CenterY2 = CurrentSnapToGridTransformedMousePoint.Y
                                    xTrans = CenterX2 - CenterX1
                                    yTrans = CenterY2 - CenterY1
                            End Select
                            ' The first pick is the reference that is measured from, and the
                            ' offset is passed on unchanged.
                            MoveOjects(xTrans, yTrans)
                            MultiStepIndex = 0
                            MatchCurve = True
                            Exit Select
                    End Select
                End If
            End If
            ' Stops after the first selected object processes the click, so one click is never
            ' applied twice.
            If MatchCurve Then
                Exit For
            End If
        Next
    End Sub

End Class
End Namespace
