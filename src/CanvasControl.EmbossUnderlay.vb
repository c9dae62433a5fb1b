' Implements four two-step commands on the canvas. Three of them (emboss, underlay, end path) move
' one top-level curve into another curve's ChildGraphic list. RemoveHole does the reverse and
' turns a child back into a top-level object. Each call scans the selected objects and their
' handle paths, asks IsOverWhichCurveAndHandle which curve is under the pointer, and branches on
' MultiStepIndex: step 0 records the first curve in the MultiStep fields and moves to step 1, and
' step 1 uses that record to make the change and returns to step 0. These fields are shared by all
' four commands, so step 1 of one command reads whatever step 0 last recorded, whichever command
' recorded it. A move copies path points, point types and node snaps into a new child object, then
' deletes the source from MyGraphicObjects, which shifts every later index down by one.
Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl


''' <summary>
''' Each call advances the emboss command by at most one step. Step 0 remembers the curve under the
''' pointer as the future parent. Step 1 moves the curve now under the pointer into that parent
''' through AddEmbossToObject and resets to step 0. UpdateUndoBuffer runs on every path that reaches
''' the end, including calls that changed nothing, but the early Exit Sub branches skip it.
''' </summary>
Public Sub AddEmboss()

        Dim p As Integer
        Dim hh As Integer
        ' Index into MyGraphicObjects of the curve found under the pointer; the checks and the
        ' move use this index, not the scan index i.
        Dim CurveOver As Integer
        ' Filled by the hit test; at step 0 a True value makes the hit do nothing, so no state
        ' changes and the scan continues.
        Dim oref As Boolean = False
        ' Stops both loops once a step is handled or refused. The upper bound of the For loop is
        ' fixed when the loop starts, so after a removal shortens MyGraphicObjects, stopping here
        ' keeps i from running past the end.
        Dim Quit As Boolean = False

        For i = 0 To MyGraphicObjects.Count - 1
            Dim CurrGraphicObject = MyGraphicObjects(i)

            If CurrGraphicObject.Selected Then
                ' The hit test repeats once per HandlePath entry, so a selected object with an
                ' empty HandlePath is never tested.
                For Each handlepath In CurrGraphicObject.HandlePath
                    ' MultiStepIndex is shared with the other commands in this class, so the
                    ' branch taken depends on whichever step was recorded last.
                    Select Case MultiStepIndex
                        Case 0
                            If IsOverWhichCurveAndHandle(Me, CurveOver, p, hh, oref) Then
                                ' When CheckIfAnObject returns True the method leaves at once,
                                ' without touching the step state or calling UpdateUndoBuffer.
                                If CheckIfAnObject(CurrGraphicObject) Then Exit Sub
                                ' A construction line is refused as a parent; Quit still stops the
                                ' scan, and MultiStepIndex stays at 0.
                                If Not MyGraphicObjects(CurveOver).ConstructionLine Then
                                    If Not oref Then
                                        MyTopForm.InstructionStatusBar.Text = My.Resources.AddHoleStep2
                                        ' The parent index is the hit curve CurveOver, but the
                                        ' group GUID below comes from the scanned object i, and
                                        ' the two can differ.
                                        MultiStepHandle1 = hh
                                        MultiStepParentCurve1 = CurveOver
                                        MultiStepIndex = 1
                                        MultiStepGroupGUID = CurrGraphicObject.GroupGUID
                                        Quit = True
                                    End If
                                Else
                                    MsgBox("Construction graphics cannot have embosses.")
                                    Quit = True
                                End If

                            End If
                        Case 1
                            If IsOverWhichCurveAndHandle(Me, CurveOver, p, hh, oref) Then
                                If CheckIfAnObject(CurrGraphicObject) Then Exit Sub
                                If Not MyGraphicObjects(CurveOver).ConstructionLine Then
                                    ' Picking the same curve twice is refused with MultiStepIndex
                                    ' left at 1, so the next call still waits for a second curve.
                                    If MultiStepParentCurve1 = CurveOver Then
                                        MsgBox("This graphic cannot be its own emboss.")
                                        Exit Sub
                                    End If
                                    ' After this call the source curve is gone from
                                    ' MyGraphicObjects, so the scan must stop, which the Quit flag
                                    ' set below ensures.
                                    AddEmbossToObject(MultiStepParentCurve1, CurveOver)
                                    MultiStepIndex = 0
                                    ' The status bar returns to the AddHoleStep1 prompt, the same
                                    ' resource text the hole commands use.
                                    MyTopForm.InstructionStatusBar.Text = My.Resources.AddHoleStep1
                                    Quit = True
                                Else
                                    MsgBox("Construction graphics cannot be a emboss.")
                                    Quit = True
                                End If
                            End If
                    End Select
                    If Quit Then Exit For
                Next
            End If
            If Quit Then Exit For
        Next

        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Moves the top-level curve at HoleCurve into the ChildGraphic list of the object at
    ''' CurveToAddHoldTo as an emboss child, then deletes the original. Both arguments are indices
    ''' as they stand before the call. The removal shifts later objects down by one: with parent 3
    ''' and source 1 the parent ends at index 2, while with parent 1 and source 3 it stays at 1.
    ''' Callers must pass two different, in-range indices.
    ''' </summary>
    Public Sub AddEmbossToObject(ByVal CurveToAddHoldTo As Integer, ByVal HoleCurve As Integer)
        Dim ChildGraphicObject As GraphicOject

        ' Read before the source is removed, so MultiStepGroupGUID ends up holding the source
        ' curve's group.
        MultiStepGroupGUID = MyGraphicObjects(HoleCurve).GroupGUID
        ChildGraphicObject = New GraphicOject
        ChildGraphicObject.InitializeNonSerialiableComponents()
        ChildGraphicObject.SetToDefaults()
        ' The parent reference is taken before RemoveAt, so it still names the right object after
        ' its index shifts.
        Dim CurrGraphicObject = MyGraphicObjects(CurveToAddHoldTo)
        'first setup the new group member
        CurrGraphicObject.ChildGraphic.Add(ChildGraphicObject)
        ' ChildGraphic.Last is the object just added, so these two calls repeat the initialisation
        ' it already received before being added.
        CurrGraphicObject.ChildGraphic.Last.InitializeNonSerialiableComponents()
        CurrGraphicObject.ChildGraphic.Last.SetToDefaults()
        'now copy the associated curve over

        CurrGraphicObject.ChildGraphic.Last.PathPoints = CopyClass(MyGraphicObjects(HoleCurve).PathPoints)
        CurrGraphicObject.ChildGraphic.Last.PointTypes = CopyClass(MyGraphicObjects(HoleCurve).PointTypes)
        CurrGraphicObject.ChildGraphic.Last.NodeSnaps = CopyClass(MyGraphicObjects(HoleCurve).NodeSnaps)
        'setup color
        CurrGraphicObject.ChildGraphic.Last.ColorNumber = CurrGraphicObject.ColorNumber
        'set flags
        CurrGraphicObject.ChildGraphic.Last.IsAdded = False
        ' The five other role flags are cleared and only IsEmboss is set.
        CurrGraphicObject.ChildGraphic.Last.IsHole = False
        CurrGraphicObject.ChildGraphic.Last.IsSectionStartPath = False
        CurrGraphicObject.ChildGraphic.Last.IsUnderlay = False
        CurrGraphicObject.ChildGraphic.Last.IsEndPath = False
        CurrGraphicObject.ChildGraphic.Last.IsEmboss = True
        'now remove original curve
        MyGraphicObjects.RemoveAt(HoleCurve)

    End Sub

    ''' <summary>
    ''' Two-step underlay command following the same flow as AddEmboss. Step 1 moves the curve under
    ''' the pointer into the recorded parent as a child flagged IsUnderlay, takes its stitch type
    ''' and length from the scanned selected object, and resets to step 0. A parent may hold only
    ''' one IsUnderlay child. UpdateUndoBuffer runs only after a completed move.
    ''' </summary>
    Public Sub AddUnderlay()
        Dim CurveOver As Integer
        Dim p As Integer
        Dim pp As Integer
        Dim Oref As Boolean = False
        Dim Quit As Boolean = False
        'this will add an underlay to an object, even if the object does not have one
        'can add a start path as well (but not both an underlay  and a start path.
        'in this case this code deals with the startpath functionality.
        Dim GraphicWithDefinedUnderlayOrSatartPath As GraphicOject

        For i = 0 To MyGraphicObjects.Count - 1
            Dim CurrGraphicObject = MyGraphicObjects(i)

            If CurrGraphicObject.Selected Then
                For Each handlepath In CurrGraphicObject.HandlePath
                    Select Case MultiStepIndex
                        Case 0
                            If IsOverWhichCurveAndHandle(Me, CurveOver, p, pp, Oref) Then
                                If CheckIfAnObject(CurrGraphicObject) Then Exit Sub
                                If Not MyGraphicObjects(CurveOver).ConstructionLine Then
                                    ' Step 0 checks the children of the selected object being
                                    ' scanned, not those of the hit curve; a refusal leaves
                                    ' MultiStepIndex at 0.
                                    For Each x In CurrGraphicObject.ChildGraphic
                                        If x.IsUnderlay Then
                                            MsgBox("This graphic already has an underlay Or start path.")
                                            Quit = True
                                        End If
                                        If Quit Then Exit For
                                    Next
                                    If Quit Then Exit Sub
                                    MyTopForm.InstructionStatusBar.Text = My.Resources.AddUnderlayStep2
                                    MultiStepHandle1 = pp
                                    MultiStepParentCurve1 = CurveOver
                                    MultiStepIndex = 1
                                    ' Unlike AddEmboss, the group GUID here is read from the
                                    ' recorded parent curve.
                                    MultiStepGroupGUID = MyGraphicObjects(MultiStepParentCurve1).GroupGUID
                                    Quit = True
                                Else
                                    MsgBox("Construction graphics cannot have an underlay Or start path.")
                                    Quit = True
                                End If
                            End If
                        Case 1
                            If IsOverWhichCurveAndHandle(Me, CurveOver, p, pp, Oref) Then
                                If CheckIfAnObject(CurrGraphicObject) Then Exit Sub
                                If Not MyGraphicObjects(CurveOver).ConstructionLine Then
                                    ' The curve being moved may not carry an underlay child
                                    ' itself; only its path data is copied, so its own children
                                    ' are not carried over.
                                    For Each x In MyGraphicObjects(CurveOver).ChildGraphic
                                        If x.IsUnderlay Then
                                            MsgBox("This graphic already has an underlay Or start path.")
                                            Quit = True
                                        End If
                                        If Quit Then Exit For
                                    Next
                                    If Quit Then Exit Sub
                                    ' Handle and index of the second pick are stored before the
                                    ' self check, so they hold the rejected pick if that check
                                    ' fails.
                                    MultiStepHandle2 = pp
                                    MultiStepParentCurve2 = CurveOver
                                    ' A same-curve pick is refused and MultiStepIndex stays at 1.
                                    If MultiStepParentCurve1 = MultiStepParentCurve2 Then
                                        MsgBox("This graphic cannot be its own underlay Or start path.")
                                        Quit = True
                                    End If
                                    If Quit Then Exit Sub
                                    MultiStepIndex = 0
                                    MultiStepGroupGUID = MyGraphicObjects(MultiStepParentCurve2).GroupGUID
                                    MyTopForm.InstructionStatusBar.Text = My.Resources.AddUnderlayStep1
                                    GraphicWithDefinedUnderlayOrSatartPath = New GraphicOject
                                    GraphicWithDefinedUnderlayOrSatartPath.InitializeNonSerialiableComponents()
                                    GraphicWithDefinedUnderlayOrSatartPath.SetToDefaults()
                                    ' The parent is fetched by index before RemoveAt. If the moved
                                    ' curve sits earlier in the list, the parent's index drops by
                                    ' one: parent 4 and moved curve 2 leave the parent at 3, and
                                    ' MultiStepParentCurve1 still holds 4.
                                    Dim ParentGraphicObject = MyGraphicObjects(MultiStepParentCurve1)
                                    'first setup the new group member
                                    ParentGraphicObject.ChildGraphic.Add(GraphicWithDefinedUnderlayOrSatartPath)
                                    ParentGraphicObject.ChildGraphic.Last.InitializeNonSerialiableComponents()
                                    ParentGraphicObject.ChildGraphic.Last.SetToDefaults()
                                    'now copy the associated curve over
                                    ParentGraphicObject.ChildGraphic.Last.PathPoints = CopyClass(MyGraphicObjects(MultiStepParentCurve2).PathPoints)
                                    ParentGraphicObject.ChildGraphic.Last.PointTypes = CopyClass(MyGraphicObjects(MultiStepParentCurve2).PointTypes)
                                    ParentGraphicObject.ChildGraphic.Last.NodeSnaps = CopyClass(MyGraphicObjects(MultiStepParentCurve2).NodeSnaps)
                                    'setup color
                                    ParentGraphicObject.ChildGraphic.Last.ColorNumber = ParentGraphicObject.ColorNumber
                                    ' Stitch settings come from the scanned object i and colour
                                    ' from the parent, so these can come from two different
                                    ' objects.
                                    ParentGraphicObject.ChildGraphic.Last.TypeOfStichLine = CurrGraphicObject.TypeOfStichLine
                                    ParentGraphicObject.ChildGraphic.Last.StichLength = CurrGraphicObject.StichLength
                                    'set flags
                                    ParentGraphicObject.ChildGraphic.Last.IsAdded = False
                                    ParentGraphicObject.ChildGraphic.Last.IsHole = False
                                    ParentGraphicObject.ChildGraphic.Last.IsSectionStartPath = False
                                    ' The five other role flags are cleared and only IsUnderlay is
                                    ' set.
                                    ParentGraphicObject.ChildGraphic.Last.IsUnderlay = True
                                    ParentGraphicObject.ChildGraphic.Last.IsEndPath = False
                                    ParentGraphicObject.ChildGraphic.Last.IsEmboss = False
                                    'now remove original curve
                                    MyGraphicObjects.RemoveAt(MultiStepParentCurve2)
                                    Quit = True
                                    ' Undo is recorded only here; step 0 and the refusals do not
                                    ' call it.
                                    UpdateUndoBuffer()
                                Else
                                    MsgBox("Construction graphics cannot be an underlay.")
                                    Quit = True
                                End If
                            End If
                    End Select
                    If Quit Then Exit For
                Next
            End If
            If Quit Then Exit For
        Next


    End Sub

    ''' <summary>
    ''' Same two-step flow as AddUnderlay, but the moved curve becomes a child flagged IsEndPath.
    ''' The one-per-parent check looks only at IsEndPath, so a parent can hold both an underlay
    ''' child and an end path child.
    ''' </summary>
    Public Sub AddEndPath()
        Dim CurveOver As Integer
        Dim p As Integer
        Dim pp As Integer
        Dim Oref As Boolean = False
        Dim Quit As Boolean = False
        'this will add an endpath to an object, even if the object does not have an end path
        'can add a start path as well as an underlay.
        'in this case this code deals with the endpath functionality.
        Dim GraphicWithEndPath As GraphicOject

        For i = 0 To MyGraphicObjects.Count - 1
            Dim CurrGraphicObject = MyGraphicObjects(i)

            If CurrGraphicObject.Selected Then
                For Each handlepath In CurrGraphicObject.HandlePath
                    Select Case MultiStepIndex
                        Case 0
                            If IsOverWhichCurveAndHandle(Me, CurveOver, p, pp, Oref) Then
                                If CheckIfAnObject(CurrGraphicObject) Then Exit Sub
                                If Not MyGraphicObjects(CurveOver).ConstructionLine Then
                                    ' Checks the children of the scanned selected object for an
                                    ' existing end path; a refusal leaves MultiStepIndex at 0.
                                    For Each x In CurrGraphicObject.ChildGraphic
                                        If x.IsEndPath Then
                                            MsgBox("This graphic already has an End path.")
                                            Quit = True
                                        End If
                                        If Quit Then Exit For
                                    Next
                                    If Quit Then Exit Sub
                                    MyTopForm.InstructionStatusBar.Text = My.Resources.AddEndPathStep2
                                    MultiStepHandle1 = pp
                                    MultiStepParentCurve1 = CurveOver
                                    MultiStepIndex = 1
                                    MultiStepGroupGUID = MyGraphicObjects(MultiStepParentCurve1).GroupGUID
                                    Quit = True
                                Else
                                    MsgBox("Construction graphics cannot have an End path.")
                                    Quit = True
                                End If
                            End If
                        Case 1
                            If IsOverWhichCurveAndHandle(Me, CurveOver, p, pp, Oref) Then
                                If CheckIfAnObject(CurrGraphicObject) Then Exit Sub
                                If Not MyGraphicObjects(CurveOver).ConstructionLine Then
                                    ' The curve being moved may not carry an end path child
                                    ' itself; only its path data is copied below.
                                    For Each x In MyGraphicObjects(CurveOver).ChildGraphic
                                        If x.IsEndPath Then
                                            MsgBox("This graphic already has an End path.")
                                            Quit = True
                                        End If
                                        If Quit Then Exit For
                                    Next
                                    If Quit Then Exit Sub
                                    ' Stored before the self check, so these hold the rejected
                                    ' pick if that check fails.
                                    MultiStepHandle2 = pp
                                    MultiStepParentCurve2 = CurveOver
                                    ' A same-curve pick is refused and MultiStepIndex stays at 1.
                                    If MultiStepParentCurve1 = MultiStepParentCurve2 Then
                                        MsgBox("This graphic cannot be its own End path.")
                                        Quit = True
                                    End If
                                    If Quit Then Exit Sub
                                    MultiStepIndex = 0
                                    MultiStepGroupGUID = MyGraphicObjects(MultiStepParentCurve2).GroupGUID
                                    MyTopForm.InstructionStatusBar.Text = My.Resources.AddEndPathStep1
                                    GraphicWithEndPath = New GraphicOject
                                    GraphicWithEndPath.InitializeNonSerialiableComponents()
                                    GraphicWithEndPath.SetToDefaults()
                                    ' Taken by index before RemoveAt, so this reference survives
                                    ' the index shift that the removal causes.
                                    Dim ParentGraphicObject = MyGraphicObjects(MultiStepParentCurve1)
                                    'first setup the new group member
                                    ParentGraphicObject.ChildGraphic.Add(GraphicWithEndPath)
                                    ParentGraphicObject.ChildGraphic.Last.InitializeNonSerialiableComponents()
                                    ParentGraphicObject.ChildGraphic.Last.SetToDefaults()
                                    'now copy the associated curve over
                                    ParentGraphicObject.ChildGraphic.Last.PathPoints = CopyClass(MyGraphicObjects(MultiStepParentCurve2).PathPoints)
                                    ParentGraphicObject.ChildGraphic.Last.PointTypes = CopyClass(MyGraphicObjects(MultiStepParentCurve2).PointTypes)
                                    ParentGraphicObject.ChildGraphic.Last.NodeSnaps = CopyClass(MyGraphicObjects(MultiStepParentCurve2).NodeSnaps)
                                    'setup color
                                    ParentGraphicObject.ChildGraphic.Last.ColorNumber = ParentGraphicObject.ColorNumber
                                    ' Stitch type and length come from the scanned object i,
                                    ' colour from the parent.
                                    ParentGraphicObject.ChildGraphic.Last.TypeOfStichLine = CurrGraphicObject.TypeOfStichLine
                                    ParentGraphicObject.ChildGraphic.Last.StichLength = CurrGraphicObject.StichLength
                                    'set flags
                                    ParentGraphicObject.ChildGraphic.Last.IsAdded = False
                                    ParentGraphicObject.ChildGraphic.Last.IsHole = False
                                    ParentGraphicObject.ChildGraphic.Last.IsSectionStartPath = False
                                    ParentGraphicObject.ChildGraphic.Last.IsUnderlay = False
                                    ' The five other role flags are cleared and only IsEndPath is
                                    ' set.
                                    ParentGraphicObject.ChildGraphic.Last.IsEndPath = True
                                    ParentGraphicObject.ChildGraphic.Last.IsEmboss = False
                                    'now remove original curve
                                    MyGraphicObjects.RemoveAt(MultiStepParentCurve2)
                                    Quit = True
                                    ' Undo is recorded only after a completed move.
                                    UpdateUndoBuffer()
                                Else
                                    MsgBox("Construction graphics cannot be an underlay.")
                                    Quit = True
                                End If
                            End If
                    End Select
                    If Quit Then Exit For
                Next
            End If
            If Quit Then Exit For
        Next


    End Sub

    ''' <summary>
    ''' Two-step command that takes a child curve out of a parent and appends it to MyGraphicObjects
    ''' as a top-level object. Step 0 records the scanned selected object i as the parent, with its
    ''' OverThisHandle rather than the hit curve. Step 1 uses the hit test's p as an index into that
    ''' parent's ChildGraphic list. The child is chosen by index alone, whatever role flags it
    ''' carries. The move happens only when Oref is True, but step 1 always resets MultiStepIndex
    ''' and calls UpdateUndoBuffer.
    ''' </summary>
    Public Sub RemoveHole()
        Dim CurveOver As Integer
        Dim p As Integer
        Dim pp As Integer
        Dim Oref As Boolean = False
        Dim Quit As Boolean = False
        ' Only used in the step 1 branch where Oref is True.
        Dim ChildGraphicObject As GraphicOject 'this will be used for setting holes.
        For i = 0 To MyGraphicObjects.Count - 1
            Dim CurrGraphicObject = MyGraphicObjects(i)

            If CurrGraphicObject.Selected Then
                For Each handlepath In CurrGraphicObject.HandlePath
                    Select Case MultiStepIndex
                        Case 0
                            If IsOverWhichCurveAndHandle(Me, CurveOver, p, pp, Oref) Then
                                If CheckIfAnObject(CurrGraphicObject) Then Exit Sub
                                If Not MyGraphicObjects(CurveOver).ConstructionLine Then
                                    MyTopForm.InstructionStatusBar.Text = My.Resources.RemoveHoleStep2
                                    MultiStepHandle1 = CurrGraphicObject.OverThisHandle
                                    ' The parent is the scanned object i, not CurveOver as in the
                                    ' add commands.
                                    MultiStepParentCurve1 = i
                                    MultiStepIndex = 1
                                    MultiStepGroupGUID = CurrGraphicObject.GroupGUID
                                    Quit = True
                                Else
                                    MsgBox("Construction graphics can't have holes.")
                                    Quit = True
                                End If
                            End If
                        Case 1
                            If IsOverWhichCurveAndHandle(Me, CurveOver, p, pp, Oref) Then
                                If CheckIfAnObject(CurrGraphicObject) Then Exit Sub
                                If Not MyGraphicObjects(CurveOver).ConstructionLine Then
                                    MyTopForm.InstructionStatusBar.Text = My.Resources.RemoveHoleStep1
                                    MultiStepHandle2 = pp
                                    ' p must be a valid index into the ChildGraphic list of the
                                    ' object at MultiStepParentCurve1.
                                    MultiStepChildCurve2 = p
                                    MultiStepIndex = 0
                                    MultiStepGroupGUID = CurrGraphicObject.GroupGUID
                                    If Oref Then
                                        'if a curve is being removed as a hole add the object back in as a new object, then delete the hole from the original
                                        ChildGraphicObject = New GraphicOject
                                        ' The parent's fill order is reset to "Auto" before its
                                        ' child list changes.
                                        MyGraphicObjects(MultiStepParentCurve1).EditFillOrder = "Auto"
                                        ' Appending at the end moves no existing index, so
                                        ' MultiStepParentCurve1 stays valid through the rest of
                                        ' this step.
                                        MyGraphicObjects.Add(ChildGraphicObject)
                                        MyGraphicObjects.Last.InitializeNonSerialiableComponents()
                                        MyGraphicObjects.Last.SetToDefaults()
                                        ' The geometry is copied from the child before that child
                                        ' is removed at the end of this branch, since the copy
                                        ' reads it by index.
                                        MyGraphicObjects.Last.PathPoints = CopyClass(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve2).PathPoints)
                                        MyGraphicObjects.Last.PointTypes = CopyClass(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve2).PointTypes)
                                        MyGraphicObjects.Last.NodeSnaps = CopyClass(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve2).NodeSnaps)
                                        ' Marks the new object's path and stitches as needing
                                        ' recomputation.
                                        MyGraphicObjects.Last.PathNeedsUpdate = True
                                        MyGraphicObjects.Last.StichesNeedUpdate = True
                                        MyGraphicObjects.Last.ColorNumber = MyGraphicObjects(MultiStepParentCurve1).ColorNumber
                                        ' The ID equals the new object's 1-based position: with 6
                                        ' objects, the Add makes Count 7 and the ID 7.
                                        MyGraphicObjects.Last.ID = MyGraphicObjects.Count
                                        MyGraphicObjects.Last.IsAdded = False
                                        MyGraphicObjects.Last.IsHole = False
                                        MyGraphicObjects.Last.IsSectionStartPath = False
                                        MyGraphicObjects.Last.IsUnderlay = False
                                        MyGraphicObjects.Last.IsEndPath = False
                                        MyGraphicObjects.Last.IsEmboss = False
                                        ' SectionOrdering is created only when SetToDefaults left
                                        ' it as Nothing, and fill order is set to "Auto" in the
                                        ' same case.
                                        If IsNothing(MyGraphicObjects.Last.SectionOrdering) Then
                                            MyGraphicObjects.Last.SectionOrdering = New List(Of SectionOrderingClass)
                                            MyGraphicObjects.Last.EditFillOrder = "Auto"
                                        End If
                                        ' Removal comes last because the copies above read this
                                        ' child by index.
                                        MyGraphicObjects(MultiStepParentCurve1).ChildGraphic.RemoveAt(MultiStepChildCurve2)
                                        Quit = True
                                    End If
                                    ' Also runs when Oref is False and nothing was moved.
                                    UpdateUndoBuffer()
                                Else
                                    MsgBox("Construction graphics can't be a hole.")
                                    Quit = True
                                End If
                            End If
                    End Select
                    If Quit Then Exit For
                Next
            End If
            If Quit Then Exit For
        Next

    End Sub

End Class
End Namespace
