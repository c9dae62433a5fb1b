' Moves and mirrors curves held in MyGraphicObjects by rewriting three sets of points: their path
' points, their jump anchor points and the path points of their child graphics. The mirror
' commands are click-driven state machines. Each call handles one click, MultiStepIndex says which
' pick it is, and the MultiStep fields keep the picked curve, child and handle indices between
' calls. The GroupGUID captured on the first click decides whether the last step changes every
' member of that group or only the first-picked curve. MoveOjects reads the same fields, so it
' needs a first pick to have been stored already.
Option Strict Off

Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl
#Region "Variables"
    ''' <summary>
    ''' Third pick of MirrorCurveAboutTwoPoints: handle index, parent curve index, child index and
    ''' whether the handle sits on a child graphic. Only the point this pick resolves to is used, as
    ''' the second end of the mirror line.
    ''' </summary>
    Public MultiStepHandle3 As Integer
    Public MultiStepParentCurve3 As Integer
    Public MultiStepChildCurve3 As Integer
    Public MultiStepIsChild3 As Boolean
#End Region
#Region "Move Methods"
    ''' <summary>
    ''' Shifts curves by a fixed offset, choosing its targets from the stored multi-step state
    ''' rather than from the selection. With a group GUID stored, every non-construction member of
    ''' that group moves. Without one, only the curve at MultiStepParentCurve1 moves.
    ''' </summary>
    Public Sub MoveOjects(ByVal XOffset As Single, ByVal YOffset As Single)
        ' Guid.Empty means no group was captured on the first pick, so the single-curve branch
        ' below is used instead.
        If MultiStepGroupGUID <> Guid.Empty Then
            For MyGraphicObjectsIndex As Integer = 0 To MyGraphicObjects.Count - 1
                Dim CurrentGraphicObj As GraphicOject = MyGraphicObjects(MyGraphicObjectsIndex)
                ' Construction lines are filtered here, per member, so a locked curve inside a
                ' moving group stays put while its neighbours move.
                If CurrentGraphicObj.GroupGUID = MultiStepGroupGUID And Not CurrentGraphicObj.ConstructionLine Then

                    For count As Integer = 0 To CurrentGraphicObj.PathPoints.Count - 1
                        ' PointF is a structure, so each point is rebuilt with the offset added
                        ' and written back into the list slot. For example, an offset of (5, -3)
                        ' turns (10, 20) into (15, 17).
                        CurrentGraphicObj.PathPoints(count) = New PointF(CurrentGraphicObj.PathPoints(count).X + XOffset, CurrentGraphicObj.PathPoints(count).Y + YOffset)
                    Next

                    ' Jump anchor points get the same offset so they stay in the same place
                    ' relative to the path they belong to.
                    For count2 As Integer = 0 To CurrentGraphicObj.JumpAnchorPoints.Count - 1
                        CurrentGraphicObj.JumpAnchorPoints(count2) = New PointF(CurrentGraphicObj.JumpAnchorPoints(count2).X + XOffset, CurrentGraphicObj.JumpAnchorPoints(count2).Y + YOffset)
                    Next

                    ' Child graphics follow their parent and are not checked for the construction
                    ' flag themselves. Only their path points are shifted.
                    For Each ChildObject As GraphicOject In CurrentGraphicObj.ChildGraphic
                        For cout As Integer = 0 To ChildObject.PathPoints.Count - 1
                            ChildObject.PathPoints(cout) = New PointF(ChildObject.PathPoints(cout).X + XOffset, ChildObject.PathPoints(cout).Y + YOffset)
                        Next
                    Next
                End If
            Next
            ' One undo entry covers the whole group move, taken after every member has been
            ' shifted.
            UpdateUndoBuffer()
        Else

            ' MultiStepParentCurve1 must still be a valid index into MyGraphicObjects, since it is
            ' read directly with no range check.
            If Not MyGraphicObjects.Item(MultiStepParentCurve1).ConstructionLine Then
                For count As Integer = 0 To MyGraphicObjects.Item(MultiStepParentCurve1).PathPoints.Count - 1
                    MyGraphicObjects.Item(MultiStepParentCurve1).PathPoints(count) = New PointF(MyGraphicObjects.Item(MultiStepParentCurve1).PathPoints(count).X + XOffset, MyGraphicObjects.Item(MultiStepParentCurve1).PathPoints(count).Y + YOffset)
                Next

                For count2 As Integer = 0 To MyGraphicObjects.Item(MultiStepParentCurve1).JumpAnchorPoints.Count - 1
                    MyGraphicObjects.Item(MultiStepParentCurve1).JumpAnchorPoints(count2) = New PointF(MyGraphicObjects.Item(MultiStepParentCurve1).JumpAnchorPoints(count2).X + XOffset, MyGraphicObjects.Item(MultiStepParentCurve1).JumpAnchorPoints(count2).Y + YOffset)
                Next

                For Each ChildObject As GraphicOject In MyGraphicObjects.Item(MultiStepParentCurve1).ChildGraphic
                    For cout As Integer = 0 To ChildObject.PathPoints.Count - 1
                        ChildObject.PathPoints(cout) = New PointF(ChildObject.PathPoints(cout).X + XOffset, ChildObject.PathPoints(cout).Y + YOffset)
                    Next
                Next
                ' The undo buffer is only updated inside this branch, so a refused construction
                ' line leaves no undo entry.
                UpdateUndoBuffer()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Shifts every selected, non-construction curve by the given offset. Unlike MoveOjects, it
    ''' works from the Selected flags and ignores the multi-step state and group GUID.
    ''' </summary>
    Public Sub NudgeObjects(ByVal XOffset As Single, ByVal YOffset As Single)
        For Each PathOfGO As GraphicOject In MyGraphicObjects
            If PathOfGO.Selected And Not PathOfGO.ConstructionLine Then
                ' TranslatePoints works on an array copy of the points, and its result replaces
                ' the whole PathPoints collection instead of editing it in place.
                PathOfGO.PathPoints = TranslatePoints(PathOfGO.PathPoints.ToArray, XOffset, YOffset)
                PathOfGO.JumpAnchorPoints = TranslatePoints(PathOfGO.JumpAnchorPoints.ToArray, XOffset, YOffset)
                ' Children are translated along with their selected parent, whatever their own
                ' Selected or construction flags.
                For Each CurvedPath As GraphicOject In PathOfGO.ChildGraphic
                    CurvedPath.PathPoints = TranslatePoints(CurvedPath.PathPoints.ToArray, XOffset, YOffset)
                Next
                ' Marks the path for rebuilding so the moved points are picked up. MoveOjects does
                ' not set this flag.
                PathOfGO.PathNeedsUpdate = True
            End If
        Next
        ' Called once after the loop, whether or not any object was selected.
        UpdateUndoBuffer()
    End Sub
#End Region
#Region "Mirror Methods"
    ''' <summary>
    ''' Handles one click of the two-click mirror in X or Y. Click one picks the curve and captures
    ''' its group. Click two picks a handle whose coordinate becomes the mirror axis, and then
    ''' reflects the curve or its group and records undo. CurrentMode chooses the axis:
    ''' "MirrorCurveInX" mirrors about a vertical line through the second point, "MirrorCurveInY"
    ''' about a horizontal one.
    ''' </summary>
    Public Sub MirrorCurve()
        Dim ProcessingCurve As Integer
        Dim ChildCurve As Integer
        Dim Handle As Integer
        Dim IsDetected As Boolean
        Dim IsChild As Boolean
        ' The loop only serves to find a selected object. Once a click has been processed,
        ' IsDetected ends the method after that iteration.
        For ObjectIndex As Integer = 0 To MyGraphicObjects.Count - 1
            Dim O As GraphicOject = MyGraphicObjects(ObjectIndex)
            If O.Selected Then
                ' Hit test for the click. Its results are read back from ProcessingCurve,
                ' ChildCurve, Handle and IsChild, which name the clicked curve, the child graphic
                ' and the point index under the cursor.
                Dim WasHandlePressedF As Boolean = IsOverWhichCurveAndHandle(Me, ProcessingCurve, ChildCurve, Handle, IsChild)
                ' VB evaluates And before Or, so this reads as: a handle was hit, or the mode is
                ' "AlignCurveToGrid" while waiting for the second click.
                If WasHandlePressedF Or CurrentMode = "AlignCurveToGrid" And MultiStepIndex = 1 Then
                    ' If CheckIfAnObject reports the selected object as an object, the loop is
                    ' left without changing state and the method ends with nothing done.
                    If CheckIfAnObject(O) Then
                        Exit For
                    End If

                    ' MultiStepIndex is 0 before the first pick and 1 while waiting for the axis
                    ' point. It returns to 0 after the mirror is applied.
                    Select Case MultiStepIndex
                        Case Is = 0
                            ' A construction line cannot be the first pick. The user is told and
                            ' the state stays at step 0.
                            If Not MyGraphicObjects(ProcessingCurve).ConstructionLine Then
                                If CurrentMode = "MirrorCurveInX" Then
                                    MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveInXStep2
                                End If
                                If CurrentMode = "MirrorCurveInY" Then
                                    MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveInYStep2
                                End If
                                ' The first pick is stored in the MultiStep…1 fields. The final
                                ' step mirrors MultiStepParentCurve1, not the curve under the
                                ' second click.
                                MultiStepHandle1 = Handle
                                MultiStepParentCurve1 = ProcessingCurve
                                MultiStepChildCurve1 = ChildCurve
                                MultiStepIsChild1 = IsChild
                                MultiStepIndex = 1
                                ' The group is taken from the clicked curve ProcessingCurve.
                                ' It is kept until the next first click.
                                ' Guid.Empty makes the final step change only the first-picked
                                ' curve.
                                MultiStepGroupGUID = MyGraphicObjects(ProcessingCurve).GroupGUID
                                IsDetected = True 'stops execution
                            Else
                                ' IsDetected is still set here so the method stops after showing
                                ' the message, instead of re-testing the same click against the
                                ' next selected object.
                                MsgBox("Construction graphics are locked they cannot be mirrored.")
                                IsDetected = True
                                Exit Select
                            End If
                        ' Second click: the status bar is reset to the step-1 prompt because the
                        ' command is complete after this click.
                        Case Is = 1
                            If CurrentMode = "MirrorCurveInX" Then
                                MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveInXStep1
                            End If
                            If CurrentMode = "MirrorCurveInY" Then
                                MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveInYStep1
                            End If
                            ' The second pick is stored only so its point can be looked up as the
                            ' axis. Its curve is not changed unless it belongs to the mirrored
                            ' group.
                            MultiStepHandle2 = Handle
                            MultiStepParentCurve2 = ProcessingCurve
                            MultiStepChildCurve2 = ChildCurve
                            MultiStepIsChild2 = IsChild
                            ' The index is reset before the transform so the next click starts a
                            ' new mirror.
                            MultiStepIndex = 0
                            Dim CurveCenterX As Single
                            Dim CurveCenterY As Single
                            ' The axis point is taken from a child graphic's path when the handle
                            ' was on a child, otherwise from the parent's own path. It is read
                            ' before any points move, so it stays fixed even if it lies on a curve
                            ' being mirrored.
                            If MultiStepIsChild2 Then
                                CurveCenterX = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X
                                CurveCenterY = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y
                            Else
                                CurveCenterX = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X
                                CurveCenterY = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y
                            End If
                            ' With a group captured, every member except those whose
                            ' TypeOfStichLine is "Object" is reflected. Unlike MoveOjects, this
                            ' branch does not check the construction flag.
                            If MultiStepGroupGUID <> Guid.Empty Then
                                For MyGraphicObjectsIndex As Integer = 0 To MyGraphicObjects.Count - 1
                                    Dim CurrentGraphicObj As GraphicOject = MyGraphicObjects(MyGraphicObjectsIndex)
                                    If CurrentGraphicObj.TypeOfStichLine <> "Object" Then
                                        If CurrentGraphicObj.GroupGUID = MultiStepGroupGUID Then
                                            For count As Integer = 0 To CurrentGraphicObj.PathPoints.Count - 1
                                                Dim PreviousCurveX As Single = CurrentGraphicObj.PathPoints(count).X
                                                Dim PreviousCurveY As Single = CurrentGraphicObj.PathPoints(count).Y
                                                Dim OffsetX As Single
                                                Dim OffsetY As Single
                                                ' Only one offset is non-zero, so each point moves
                                                ' along a single axis and keeps its other
                                                ' coordinate.
                                                Select Case CurrentMode
                                                    Case Is = "MirrorCurveInX"
                                                        OffsetX = CurveCenterX - PreviousCurveX
                                                        OffsetY = 0
                                                    Case Is = "MirrorCurveInY"
                                                        OffsetX = 0
                                                        OffsetY = CurveCenterY - PreviousCurveY
                                                End Select
                                                ' Adding twice the distance to the axis gives
                                                ' 2*center - old. For example, in X mode with
                                                ' CurveCenterX = 50, a point at x = 30 moves to x =
                                                ' 70 and one at x = 80 moves to x = 20.
                                                CurrentGraphicObj.PathPoints(count) = New PointF(CurrentGraphicObj.PathPoints(count).X + 2 * OffsetX, CurrentGraphicObj.PathPoints(count).Y + 2 * OffsetY)

                                            Next
                                            ' Jump anchors are reflected about the same axis so
                                            ' they keep their position relative to the mirrored
                                            ' path.
                                            For count2 As Integer = 0 To CurrentGraphicObj.JumpAnchorPoints.Count - 1
                                                Dim PreviousCurveX As Single = CurrentGraphicObj.JumpAnchorPoints(count2).X
                                                Dim PreviousCurveY As Single = CurrentGraphicObj.JumpAnchorPoints(count2).Y
                                                Dim OffsetX As Single
                                                Dim OffsetY As Single
                                                Select Case CurrentMode
                                                    Case Is = "MirrorCurveInX"
                                                        OffsetX = CurveCenterX - PreviousCurveX
                                                        OffsetY = 0
                                                    Case Is = "MirrorCurveInY"
                                                        OffsetX = 0
                                                        OffsetY = CurveCenterY - PreviousCurveY
                                                End Select
                                                CurrentGraphicObj.JumpAnchorPoints(count2) = New PointF(CurrentGraphicObj.JumpAnchorPoints(count2).X + 2 * OffsetX, CurrentGraphicObj.JumpAnchorPoints(count2).Y + 2 * OffsetY)
                                            Next

                                            ' Child paths are reflected with their parent, using
                                            ' the same axis point.
                                            For Each ChildObject As GraphicOject In CurrentGraphicObj.ChildGraphic
                                                For cout As Integer = 0 To ChildObject.PathPoints.Count - 1
                                                    Dim PreviousCurveX As Single = ChildObject.PathPoints(cout).X
                                                    Dim PreviousCurveY As Single = ChildObject.PathPoints(cout).Y
                                                    Dim OffsetX As Single
                                                    Dim OffsetY As Single
                                                    Select Case CurrentMode
                                                        Case Is = "MirrorCurveInX"
                                                            OffsetX = CurveCenterX - PreviousCurveX
                                                            OffsetY = 0
                                                        Case Is = "MirrorCurveInY"
                                                            OffsetX = 0
                                                            OffsetY = CurveCenterY - PreviousCurveY
                                                    End Select
                                                    ChildObject.PathPoints(cout) = New PointF(ChildObject.PathPoints(cout).X + 2 * OffsetX, ChildObject.PathPoints(cout).Y + 2 * OffsetY)

                                                Next
                                            Next
                                        End If
                                    End If
                                Next MyGraphicObjectsIndex

                            ElseIf MyGraphicObjects(MultiStepParentCurve1).TypeOfStichLine <> "Object" Then
                                ' No group: only the first-picked curve and its children are
                                ' reflected, and only when its TypeOfStichLine is not "Object".
                                For count As Integer = 0 To MyGraphicObjects(MultiStepParentCurve1).PathPoints.Count - 1
                                    Dim PreviousCurveX As Single = MyGraphicObjects(MultiStepParentCurve1).PathPoints(count).X
                                    Dim PreviousCurveY As Single = MyGraphicObjects(MultiStepParentCurve1).PathPoints(count).Y
                                    Dim OffsetX As Single
                                    Dim OffsetY As Single
                                    Select Case CurrentMode
                                        Case Is = "MirrorCurveInX"
                                            OffsetX = CurveCenterX - PreviousCurveX
                                            OffsetY = 0
                                        Case Is = "MirrorCurveInY"
                                            OffsetX = 0
                                            OffsetY = CurveCenterY - PreviousCurveY
                                    End Select
                                    MyGraphicObjects(MultiStepParentCurve1).PathPoints(count) = New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(count).X + 2 * OffsetX, MyGraphicObjects(MultiStepParentCurve1).PathPoints(count).Y + 2 * OffsetY)
                                Next
                                For count2 As Integer = 0 To MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints.Count - 1
                                    Dim PreviousCurveX As Single = MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(count2).X
                                    Dim PreviousCurveY As Single = MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(count2).Y
                                    Dim OffsetX As Single
                                    Dim OffsetY As Single
                                    Select Case CurrentMode
                                        Case Is = "MirrorCurveInX"
                                            OffsetX = CurveCenterX - PreviousCurveX
                                            OffsetY = 0
                                        Case Is = "MirrorCurveInY"
                                            OffsetX = 0
                                            OffsetY = CurveCenterY - PreviousCurveY
                                    End Select
                                    MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(count2) = New PointF(MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(count2).X + 2 * OffsetX, MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(count2).Y + 2 * OffsetY)
                                Next
                                For Each ChildObject As GraphicOject In MyGraphicObjects(MultiStepParentCurve1).ChildGraphic
                                    For cout As Integer = 0 To ChildObject.PathPoints.Count - 1
                                        Dim PreviousCurveX As Single = ChildObject.PathPoints(cout).X
                                        Dim PreviousCurveY As Single = ChildObject.PathPoints(cout).Y
                                        Dim OffsetX As Single
                                        Dim OffsetY As Single
                                        Select Case CurrentMode
                                            Case Is = "MirrorCurveInX"
                                                OffsetX = CurveCenterX - PreviousCurveX
                                                OffsetY = 0
                                            Case Is = "MirrorCurveInY"
                                                OffsetX = 0
                                                OffsetY = CurveCenterY - PreviousCurveY
                                        End Select
                                        ChildObject.PathPoints(cout) = New PointF(ChildObject.PathPoints(cout).X + 2 * OffsetX, ChildObject.PathPoints(cout).Y + 2 * OffsetY)
                                    Next
                                Next
                            End If
                            ' Undo is recorded even when the "Object" check skipped every change.
                            UpdateUndoBuffer()
                            MultiStepIndex = 0

                            IsDetected = True
                    End Select
                End If
            End If
            ' Stops at the first click that was handled, so one call processes exactly one click.
            If IsDetected Then
                Exit Sub
            End If
        Next

    End Sub
    ''' <summary>
    ''' Handles one click of a three-click mirror about an arbitrary line. Click one picks the curve
    ''' and its group. Clicks two and three pick the two points that define the line. On click
    ''' three, each affected curve is rotated about point two so the line lines up with the Y axis,
    ''' reflected in X about point two, then rotated back by the same angle.
    ''' </summary>
    Public Sub MirrorCurveAboutTwoPoints()
        Dim ProcessingCurve As Integer
        Dim ChildCurve As Integer
        Dim Handle As Integer
        Dim IsDetected As Boolean
        Dim IsChild As Boolean
        For ObjectIndex As Integer = 0 To MyGraphicObjects.Count - 1
            Dim O As GraphicOject = MyGraphicObjects(ObjectIndex)
            If O.Selected Then
                ' The results of the hit test come back in ProcessingCurve, ChildCurve, Handle and
                ' IsChild. Only a hit on a handle advances this command.
                Dim WasHandlePressedF As Boolean = IsOverWhichCurveAndHandle(Me, ProcessingCurve, ChildCurve, Handle, IsChild)
                If WasHandlePressedF Then
                    ' If CheckIfAnObject reports the selected object as an object, the loop is
                    ' left and nothing changes.
                    If CheckIfAnObject(O) Then
                        Exit For
                    End If
                    Select Case MultiStepIndex
                        Case Is = 0
                            ' Same rule as the two-click mirror: construction lines are refused at
                            ' the first pick, and the state stays at step 0.
                            If Not MyGraphicObjects(ProcessingCurve).ConstructionLine Then
                                MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveAboutTwoPointsStep2
                                MultiStepHandle1 = Handle
                                MultiStepParentCurve1 = ProcessingCurve
                                MultiStepChildCurve1 = ChildCurve
                                MultiStepIsChild1 = IsChild
                                MultiStepIndex = 1
                                ' The group of the first-picked curve is captured here and used on
                                ' the third click to choose what to transform.
                                MultiStepGroupGUID = MyGraphicObjects(ProcessingCurve).GroupGUID
                                IsDetected = True
                            Else
                                MsgBox("Construction graphics are locked they cannot be mirrored.")
                                IsDetected = True
                                Exit Select
                            End If
                        ' The second click only records the first point of the mirror line and
                        ' advances to step 2. No geometry changes yet.
                        Case Is = 1
                            MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveAboutTwoPointsStep3
                            MultiStepHandle2 = Handle
                            MultiStepParentCurve2 = ProcessingCurve
                            MultiStepChildCurve2 = ChildCurve
                            MultiStepIsChild2 = IsChild
                            MultiStepIndex = 2
                            IsDetected = True
                        ' Third click: records the second point of the line, resets the prompt and
                        ' the index, then applies the transform.
                        Case Is = 2
                            MyTopForm.InstructionStatusBar.Text = My.Resources.MirrorCurveAboutTwoPointsStep1
                            MultiStepHandle3 = Handle
                            MultiStepParentCurve3 = ProcessingCurve
                            MultiStepChildCurve3 = ChildCurve
                            MultiStepIsChild3 = IsChild
                            MultiStepIndex = 0
                            Dim MultiStepIsChild2CenterX As Single
                            Dim MultiStepIsChild2CenterY As Single
                            ' Point two is read from the child's path when its handle was on a
                            ' child, otherwise from the parent's path. It is both the rotation
                            ' center and the reflection axis.
                            If MultiStepIsChild2 Then
                                MultiStepIsChild2CenterX = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X
                                MultiStepIsChild2CenterY = MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y
                            Else
                                MultiStepIsChild2CenterX = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X
                                MultiStepIsChild2CenterY = MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y
                            End If
                            Dim MultiStepIsChild3CenterX As Single
                            Dim MultiStepIsChild3CenterY As Single
                            If MultiStepIsChild3 Then
                                MultiStepIsChild3CenterX = MyGraphicObjects(MultiStepParentCurve3).ChildGraphic(MultiStepChildCurve3).PathPoints(MultiStepHandle3).X
                                MultiStepIsChild3CenterY = MyGraphicObjects(MultiStepParentCurve3).ChildGraphic(MultiStepChildCurve3).PathPoints(MultiStepHandle3).Y
                            Else
                                MultiStepIsChild3CenterX = MyGraphicObjects(MultiStepParentCurve3).PathPoints(MultiStepHandle3).X
                                MultiStepIsChild3CenterY = MyGraphicObjects(MultiStepParentCurve3).PathPoints(MultiStepHandle3).Y
                            End If
                            ' Atan2 gets the X difference first and the Y difference second, so
                            ' the angle is measured from the Y axis, in degrees. For example,
                            ' points (0,0) and (0,10) give 0, so no rotation is needed, while
                            ' (0,0) and (10,0) give 90.
                            Dim RotationAngle As Double = Math.Atan2(MultiStepIsChild3CenterX - MultiStepIsChild2CenterX, MultiStepIsChild3CenterY - MultiStepIsChild2CenterY) * (180 / Math.PI)
                            ' The first-picked curve is rotated here, before the group or type
                            ' tests. The group loop below therefore skips it, so it is not rotated
                            ' twice.
                            MyGraphicObjects(MultiStepParentCurve1).PathPoints = RotatePoints(MyGraphicObjects(MultiStepParentCurve1).PathPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), RotationAngle)
                            MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints = RotatePoints(MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), RotationAngle)
                            For Each ChildObject As GraphicOject In MyGraphicObjects(MultiStepParentCurve1).ChildGraphic
                                ChildObject.PathPoints = RotatePoints(ChildObject.PathPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), RotationAngle)
                            Next
                            ' With a group, every member whose type is not "Object" is turned by
                            ' RotationAngle unless already turned above, reflected about point
                            ' 2's X and turned back by -RotationAngle.
                            If MultiStepGroupGUID <> Guid.Empty Then
                                For MyGraphicObjectsIndex As Integer = 0 To MyGraphicObjects.Count - 1
                                    Dim CurrentGraphicObj As GraphicOject = MyGraphicObjects(MyGraphicObjectsIndex)
                                    If CurrentGraphicObj.TypeOfStichLine <> "Object" Then
                                        If CurrentGraphicObj.GroupGUID = MultiStepGroupGUID Then
                                            ' Members other than the first-picked curve get their
                                            ' forward rotation here, so every member has been
                                            ' rotated exactly once before the reflection.
                                            If MyGraphicObjectsIndex <> MultiStepParentCurve1 Then
                                                CurrentGraphicObj.PathPoints = RotatePoints(CurrentGraphicObj.PathPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), RotationAngle)
                                                CurrentGraphicObj.JumpAnchorPoints = RotatePoints(CurrentGraphicObj.JumpAnchorPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), RotationAngle)
                                                For Each ChildObject As GraphicOject In CurrentGraphicObj.ChildGraphic
                                                    ChildObject.PathPoints = RotatePoints(ChildObject.PathPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), RotationAngle)
                                                Next
                                            End If
                                            For count As Integer = 0 To CurrentGraphicObj.PathPoints.Count - 1
                                                Dim PreviousCurveX As Single = CurrentGraphicObj.PathPoints(count).X
                                                Dim PreviousCurveY As Single = CurrentGraphicObj.PathPoints(count).Y
                                                ' Reflects in X about point two: x becomes 2*centerX
                                                ' - x and y is left alone. For example, with centerX
                                                ' = 50, a point at x = 30 goes to x = 70.
                                                Dim OffsetX As Single = MultiStepIsChild2CenterX - PreviousCurveX
                                                Dim OffsetY As Single = 0
                                                CurrentGraphicObj.PathPoints(count) = New PointF(CurrentGraphicObj.PathPoints(count).X + 2 * OffsetX, CurrentGraphicObj.PathPoints(count).Y + 2 * OffsetY)
                                            Next
                                            ' Rotating by the negative angle undoes the forward
                                            ' rotation and leaves the shape reflected across the
                                            ' original two-point line. Point two is the center of
                                            ' both rotations, so it does not move.
                                            CurrentGraphicObj.PathPoints = RotatePoints(CurrentGraphicObj.PathPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), -RotationAngle)
                                            For count2 As Integer = 0 To CurrentGraphicObj.JumpAnchorPoints.Count - 1
                                                Dim PreviousCurveX As Single = CurrentGraphicObj.JumpAnchorPoints(count2).X
                                                Dim PreviousCurveY As Single = CurrentGraphicObj.JumpAnchorPoints(count2).Y
                                                Dim OffsetX As Single = MultiStepIsChild2CenterX - PreviousCurveX
                                                Dim OffsetY As Single = 0
                                                CurrentGraphicObj.JumpAnchorPoints(count2) = New PointF(CurrentGraphicObj.JumpAnchorPoints(count2).X + 2 * OffsetX, CurrentGraphicObj.JumpAnchorPoints(count2).Y + 2 * OffsetY)
                                            Next
                                            ' Jump anchors go through the same rotate, reflect and
                                            ' rotate-back sequence as the path so they stay
                                            ' aligned with it.
                                            CurrentGraphicObj.JumpAnchorPoints = RotatePoints(CurrentGraphicObj.JumpAnchorPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), -RotationAngle)
                                            For Each ChildObject As GraphicOject In CurrentGraphicObj.ChildGraphic
                                                For cout As Integer = 0 To ChildObject.PathPoints.Count - 1
                                                    Dim PreviousCurveX As Single = ChildObject.PathPoints(cout).X
                                                    Dim PreviousCurveY As Single = ChildObject.PathPoints(cout).Y
                                                    Dim OffsetX As Single = MultiStepIsChild2CenterX - PreviousCurveX
                                                    Dim OffsetY As Single = 0
                                                    ChildObject.PathPoints(cout) = New PointF(ChildObject.PathPoints(cout).X + 2 * OffsetX, ChildObject.PathPoints(cout).Y + 2 * OffsetY)
                                                Next
                                                ' Each child path is rotated back right after its
                                                ' reflection, matching the order used for the
                                                ' parent.
                                                ChildObject.PathPoints = RotatePoints(ChildObject.PathPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), -RotationAngle)
                                            Next
                                        End If
                                    End If
                                Next MyGraphicObjectsIndex

                            ElseIf MyGraphicObjects(MultiStepParentCurve1).TypeOfStichLine <> "Object" Then
                                ' No group: only the first-picked curve and its children are
                                ' reflected and rotated back, and only when its TypeOfStichLine is
                                ' not "Object". Its forward rotation was already done above.
                                For count As Integer = 0 To MyGraphicObjects(MultiStepParentCurve1).PathPoints.Count - 1
                                    Dim PreviousCurveX As Single = MyGraphicObjects(MultiStepParentCurve1).PathPoints(count).X
                                    Dim PreviousCurveY As Single = MyGraphicObjects(MultiStepParentCurve1).PathPoints(count).Y
                                    Dim OffsetX As Single = MultiStepIsChild2CenterX - PreviousCurveX
                                    Dim OffsetY As Single = 0
                                    MyGraphicObjects(MultiStepParentCurve1).PathPoints(count) = New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(count).X + 2 * OffsetX, MyGraphicObjects(MultiStepParentCurve1).PathPoints(count).Y + 2 * OffsetY)
                                Next
                                MyGraphicObjects(MultiStepParentCurve1).PathPoints = RotatePoints(MyGraphicObjects(MultiStepParentCurve1).PathPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), -RotationAngle)
                                For count2 As Integer = 0 To MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints.Count - 1
                                    Dim PreviousCurveX As Single = MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(count2).X
                                    Dim PreviousCurveY As Single = MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(count2).Y
                                    Dim OffsetX As Single = MultiStepIsChild2CenterX - PreviousCurveX
                                    Dim OffsetY As Single = 0
                                    MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(count2) = New PointF(MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(count2).X + 2 * OffsetX, MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints(count2).Y + 2 * OffsetY)
                                Next
                                MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints = RotatePoints(MyGraphicObjects(MultiStepParentCurve1).JumpAnchorPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), -RotationAngle)
                                For Each ChildObject As GraphicOject In MyGraphicObjects(MultiStepParentCurve1).ChildGraphic
                                    For cout As Integer = 0 To ChildObject.PathPoints.Count - 1
                                        Dim PreviousCurveX As Single = ChildObject.PathPoints(cout).X
                                        Dim PreviousCurveY As Single = ChildObject.PathPoints(cout).Y
                                        Dim OffsetX As Single = MultiStepIsChild2CenterX - PreviousCurveX
                                        Dim OffsetY As Single = 0
                                        ChildObject.PathPoints(cout) = New PointF(ChildObject.PathPoints(cout).X + 2 * OffsetX, ChildObject.PathPoints(cout).Y + 2 * OffsetY)
                                    Next
                                    ChildObject.PathPoints = RotatePoints(ChildObject.PathPoints, New PointF(MultiStepIsChild2CenterX, MultiStepIsChild2CenterY), -RotationAngle)
                                Next
                            End If
                            ' A single undo entry is recorded after the whole reflection.
                            UpdateUndoBuffer()
                            MultiStepIndex = 0
                            IsDetected = True
                    End Select
                End If
            End If
            ' Ends after the first click that was handled, so the same click is not applied again
            ' for another selected object.
            If IsDetected Then
                Exit Sub
            End If
        Next
    End Sub
#End Region
End Class
End Namespace
