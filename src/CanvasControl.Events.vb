Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl
    ''' <summary>
    ''' Position in the current Bézier segment of ChildGraphic(1): 0 or 3 means an end point comes
    ''' next, 1 and 2 mean a control point. AddColumnPoint copies it from CurrentBiezerPoint0 on
    ''' each odd column click.
    ''' </summary>
    Public CurrentBiezerPoint1 As Integer
    ''' <summary>
    ''' The number of column clicks so far. Its parity decides which side the next click sets, and
    ''' the delete routine reads it without changing it.
    ''' </summary>
    Public CurrentColumnPoint As Integer
    ''' <summary>
    ''' Set on every mouse down. InputMouseMove counts the press as a drag once the mouse moves more
    ''' than 2 pixels from here in X or Y, and LeftMouseUp uses that to tell a click from a drag.
    ''' </summary>
    Public DragDownPoint As PointF
    ''' <summary>
    ''' The points of the segment of ChildGraphic(1) still being drawn, the counterpart of
    ''' ColumnPoints0.
    ''' </summary>
    Public ColumnPoints1 As List(Of PointF)
    ''' <summary>
    ''' True from the control's Enter event until its Leave event.
    ''' </summary>
    Public IsInCanvasControl As Boolean

    ''' <summary>
    ''' Removes the last column point from the centre line and both sides, then restores the Bézier
    ''' positions and pending points for the new last point.
    ''' </summary>
    Sub DeleteLastPointLineOrCurveColumn()
        Dim TempString As String = ""
        ' Reads the point types backwards from the end to find where the last point sat in its
        ' segment. A last EndPoint gives 0. A last ControlPoint after an EndPoint gives 1. Two
        ' ControlPoints after an EndPoint give 2.
        For Count = MyCurrentGraphObject.PointTypes.Count - 1 To 0 Step -1
            TempString &= MyCurrentGraphObject.PointTypes(Count)
            If TempString = "EndPointControlPointControlPointEndPoint" Then
                CurrentBiezerPoint0 = 3
                CurrentBiezerPoint1 = 3
                Exit For
            ElseIf TempString = "ControlPointControlPointEndPoint" Then
                CurrentBiezerPoint0 = 2
                CurrentBiezerPoint1 = 2
                Exit For
            ElseIf TempString = "ControlPointEndPoint" Then
                CurrentBiezerPoint0 = 1
                CurrentBiezerPoint1 = 1
                Exit For
            ElseIf TempString = "EndPoint" Then
                CurrentBiezerPoint0 = 0
                CurrentBiezerPoint1 = 0
                Exit For
            End If
        Next

        ' The children are shortened first because every index here comes from the centre line's
        ' count. If the centre line were trimmed first, the children would lose their
        ' second-to-last point. This only works because the three lists are kept index-parallel.
        ' If a list is already empty, the exception ends this block, and any removals already made
        ' stay done.
        Try
            MyCurrentGraphObject.ChildGraphic(0).PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
            MyCurrentGraphObject.ChildGraphic(0).PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)
            MyCurrentGraphObject.ChildGraphic(1).PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
            MyCurrentGraphObject.ChildGraphic(1).PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)
            MyCurrentGraphObject.PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
            MyCurrentGraphObject.PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)
        Catch ex As Exception

        End Try

        ' Rebuilds the pending points from the shortened inside side, using the position found
        ' before the removal. For example, types [EndPoint, ControlPoint] give 1; after the
        ' removal only the EndPoint is left, so ColumnPoints0 = [that EndPoint]. The next click
        ' then adds a ControlPoint, as NextCurvePoint expects. If there are too few points, the
        ' list keeps whatever was added before the exception.
        Try
            Select Case CurrentBiezerPoint0
                Case 0
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 3))
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 1
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 2
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
            End Select
        Catch ex As Exception

        End Try

        Try
            Select Case CurrentBiezerPoint1
                Case 0
                    ColumnPoints1.Clear()
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 3))
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 1
                    ColumnPoints1.Clear()
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 2
                    ColumnPoints1.Clear()
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
            End Select
        Catch ex As Exception

        End Try

        ' The prompt depends on the click parity and on whether the restored position expects a
        ' control point (1 or 2) or an end point (0 or 3).
        If IsOdd(CurrentColumnPoint) = True Then
            Select Case CurrentBiezerPoint0
                Case 0, 3
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.OutsideCurveColumnEndPoint
                Case 1, 2
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.OutsideCurveColumnControlPoint
            End Select
        Else
            Select Case CurrentBiezerPoint0
                Case 0, 3
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.InsideCurveColumnEndPoint
                Case 1, 2
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.InsideCurveColumnControlPoint
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Dispatches a context-menu item by its Tag, which is compared late-bound with the numbers 1
    ''' to 18. Tags 1 to 3 pick the centre line, child 0 or child 1 for the multi-step point
    ''' routines. Tags 4 to 18 run top-form commands. Every tag, including an unknown one, ends with
    ''' a redraw.
    ''' </summary>
    Sub HandleRightMouseClick(sender As Object, e As EventArgs)
        Dim TempString As Object

        TempString = sender.Tag

        If TempString = 1 Then
            MultiStepIsChild1 = False
        ElseIf TempString = 2 Then
            MultiStepIsChild1 = True
            MultiStepChildCurve1 = 0
        ElseIf TempString = 3 Then
            MultiStepIsChild1 = True
            MultiStepChildCurve1 = 1
        ElseIf TempString = 4 Then
            StartUp.MyTopForm.UnselectAll()
            StartUp.MyTopForm.SelectingItems()
        ElseIf TempString = 5 Then
            StartUp.MyTopForm.SelectAll()
            StartUp.MyTopForm.SelectingItems()
        ElseIf TempString = 6 Then
            StartUp.MyTopForm.UnSelectingItems()
        ElseIf TempString = 7 Then
            StartUp.MyTopForm.SelectingItems()
        ElseIf TempString = 8 Then
            StartUp.MyTopForm.ModifyPoints()
        ElseIf TempString = 9 Then
            StartUp.MyTopForm.MoveGraphic()
        ElseIf TempString = 10 Then
            StartUp.MyTopForm.ScaleUsingTwoPoints()
        ElseIf TempString = 11 Then
            StartUp.MyTopForm.ALignPointXYGraphic()
        ElseIf TempString = 12 Then
            StartUp.MyTopForm.AlignCurvesXYGraphic()
        ElseIf TempString = 13 Then
            StartUp.MyTopForm.AlignCurveToGridGraphic()
        ElseIf TempString = 14 Then
            StartUp.MyTopForm.DeleteLine()
        ElseIf TempString = 15 Then
            StartUp.MyTopForm.AddLineBefore()
        ElseIf TempString = 16 Then
            StartUp.MyTopForm.AddCurveBefore()
        ElseIf TempString = 17 Then
            StartUp.MyTopForm.FreeRotate()
        ElseIf TempString = 18 Then
            StartUp.MyTopForm.ToggleSnap()
        End If

        DrawJustObjects(True)
    End Sub

    ''' <summary>
    ''' Checks each entry of SectionOrdering after the first. The graphic found for SectionID + 1
    ''' must have path points and be a section start path. An entry whose lookup returns Nothing is
    ''' skipped, so an ordering with one entry or none gives True.
    ''' </summary>
    Function IsASolutionFound(ByVal graphic As GraphicOject) As Boolean
        Dim MyGraphic As GraphicOject
        Dim FoundSolution As Boolean = True

        For X1 = 1 To graphic.SectionOrdering.Count - 1
            MyGraphic = StartUp.MyNewCurrentDocument.MyCanvasControl.ReturnGraphicForSectionID(graphic, graphic.SectionOrdering(X1).SectionID + 1)
            If Not IsNothing(MyGraphic) Then
                If Not (MyGraphic.PathPoints.Count > 0 And MyGraphic.IsSectionStartPath = True) Then
                    FoundSolution = False
                    Exit For
                End If
            End If
        Next
        Return FoundSolution
    End Function

    ''' <summary>
    ''' Turns the graphic by one degree per try and marks its path and stitches for update. It
    ''' pushes an undo entry on every try and repeats until IsASolutionFound passes.
    ''' </summary>
    Sub FindSolutionToPaths(ByVal graphic As GraphicOject)
        Dim TryCount As Integer = 0

        While StartUp.MyNewCurrentDocument.MyCanvasControl.IsASolutionFound(graphic) = False
            TryCount += 1
            graphic.Angle += 1
            graphic.PathNeedsUpdate = True
            graphic.StichesNeedUpdate = True
            StartUp.MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()

            ' The check fires on the 21st try, when the graphic has turned 21 degrees. Answering
            ' Yes resets the count, so the next prompt comes after another 21 tries. Answering No
            ' leaves the graphic at its last angle.
            If TryCount > 20 Then
                Select Case MsgBox("No solution was found in twenty tries. Do you want to continue searching?", MsgBoxStyle.YesNo)
                    Case MsgBoxResult.Yes
                        TryCount = 0
                    Case MsgBoxResult.No
                        Exit While
                End Select
            End If
        End While
    End Sub

    Private Sub MyDocument_ResizeEnd(sender As Object, e As EventArgs)
        DrawJustObjects(True)
    End Sub

    Private Sub MyDocument_MouseWheel(sender As Object, e As MouseEventArgs)
        ' Passes the raw wheel delta on to the top form.
        StartUp.MyTopForm.UpdateMouseWheel(e.Delta)
    End Sub

    Private Sub CanvasControl_Enter(sender As Object, e As EventArgs) Handles MyBase.Enter
        IsInCanvasControl = True
    End Sub

    Private Sub CanvasControl_Leave(sender As Object, e As EventArgs) Handles MyBase.Leave
        IsInCanvasControl = False
    End Sub
    Private Sub CanvasControl_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown
        ' InputMouseDown also handles this event and records LastDragPoint itself; DragDownPoint
        ' here is kept only for the drag threshold.
        DragDownPoint = New PointF(e.X, e.Y)
    End Sub
End Class

End Namespace
