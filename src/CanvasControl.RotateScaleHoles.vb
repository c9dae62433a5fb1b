' Implements the canvas's rotate, scale, hole and merge commands, each driven by a click that
' Misc.IsOverWhichCurveAndHandle resolves into a top-level graphic index, an optional child index
' and a handle number. Multi-click commands keep their progress in the shared MultiStepIndex and
' the MultiStepHandle, MultiStepParentCurve, MultiStepChildCurve and MultiStepIsChild fields, so
' each call of the same sub handles one click and the status bar shows the next step. Transforming
' commands rewrite PathPoints, JumpAnchorPoints and child PathPoints of the selected
' non-construction graphics, then call UpdateUndoBuffer. AddHole and AddGraphic fold a second
' top-level graphic into the first one's ChildGraphic list and remove it from MyGraphicObjects.
Imports System.Drawing.Drawing2D
Imports QuadaFen

Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' When True, ScaleAllObjects scales about the center of the selection's combined bounding
    ''' rectangle; when False, it scales about the origin (0,0) of the point coordinates.
    ''' </summary>
    Public IsAboutCenter As Boolean
    ''' <summary>
    ''' Coordinates of the second handle picked in FreeRotateCurve or ScaleUsingTwoPoints, read from
    ''' the child's or the parent's PathPoints depending on MultiStepIsChild2. Only those two subs
    ''' set it in this file.
    ''' </summary>
    Public LastHandlePoint As PointF


    ''' <summary>
    ''' Rotates every selected non-construction graphic by the configured RotationAngle about the
    ''' handle under the cursor, in a single click. The pivot is taken from the clicked graphic
    ''' through the MultiStep...1 fields, so all selected graphics turn about the same point and
    ''' keep their layout.
    ''' </summary>
    Public Sub RotateCurve()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim HandleNumber As Integer
        Dim foundentity As Boolean
        Dim tempy As Boolean
        Dim CurveIndex As Integer
        Dim MyGraphic As GraphicOject

        For CurveIndex = 0 To MyGraphicObjects.Count - 1
            MyGraphic = MyGraphicObjects(CurveIndex)
            If MyGraphic.Selected = True Then
                ' The hit test depends only on the cursor, not on MyGraphic, so this loop just
                ' makes sure at least one graphic is selected. With no hit, the sub returns below
                ' without rotating anything.
                If Misc.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, HandleNumber, tempy) Then
                    ' Records the pivot handle; the second loop reads it back from these shared
                    ' fields rather than from the locals.
                    MultiStepHandle1 = HandleNumber
                    MultiStepParentCurve1 = ParentCurve
                    MultiStepChildCurve1 = ChildCurve
                    MultiStepIsChild1 = tempy
                    foundentity = True
                End If
            End If
            If foundentity = True Then
                Exit For
            End If
        Next

        ' With no handle under the cursor nothing is rotated and no undo entry is added.
        If foundentity = False Then Exit Sub

        For CurveIndex = 0 To MyGraphicObjects.Count - 1
            MyGraphic = MyGraphicObjects(CurveIndex)
            If MyGraphic.Selected = True AndAlso MyGraphic.ConstructionLine = False Then
                ' The pivot comes from the child graphic's PathPoints when the clicked handle
                ' belongs to a child, otherwise from the parent's own PathPoints.
                If MultiStepIsChild1 Then
                    ' Fill graphics also keep a fill angle, turned opposite to the points and
                    ' wrapped back into 0 to 360; for example Angle 10 with RotationAngle 30 gives
                    ' -20, then 340. A single wrap step is enough only while the stored angle and
                    ' RotationAngle each stay within one turn.
                    If MyGraphic.TypeOfStichLine = "Fill" Then
                        MyGraphic.Angle = MyGraphic.Angle - StartUp.AppSettings.Defaults.RotationAngle
                        If MyGraphic.Angle >= 360 Then MyGraphic.Angle -= 360
                        If MyGraphic.Angle < 0 Then MyGraphic.Angle += 360
                    End If
                    ' The pivot is re-read for every point list; a point rotated about itself does
                    ' not move, so even after the clicked graphic's own points are rotated the
                    ' lookup yields the same pivot, up to rounding.
                    MyGraphic.PathPoints = Misc.RotatePoints(MyGraphic.PathPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y), StartUp.AppSettings.Defaults.RotationAngle)
                    MyGraphic.JumpAnchorPoints = Misc.RotatePoints(MyGraphic.JumpAnchorPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y), StartUp.AppSettings.Defaults.RotationAngle)
                    ' Only the children's PathPoints are rotated here; their fill angles are not
                    ' adjusted.
                    For Each MyChildGraphic In MyGraphic.ChildGraphic
                        MyChildGraphic.PathPoints = Misc.RotatePoints(MyChildGraphic.PathPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve1).PathPoints(MultiStepHandle1).Y), StartUp.AppSettings.Defaults.RotationAngle)
                    Next
                Else
                    If MyGraphic.TypeOfStichLine = "Fill" Then
                        MyGraphic.Angle = MyGraphic.Angle - StartUp.AppSettings.Defaults.RotationAngle
                        If MyGraphic.Angle >= 360 Then MyGraphic.Angle -= 360
                        If MyGraphic.Angle < 0 Then MyGraphic.Angle += 360
                    End If
                    MyGraphic.PathPoints = Misc.RotatePoints(MyGraphic.PathPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y), StartUp.AppSettings.Defaults.RotationAngle)
                    MyGraphic.JumpAnchorPoints = Misc.RotatePoints(MyGraphic.JumpAnchorPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y), StartUp.AppSettings.Defaults.RotationAngle)
                    For Each MyChildGraphic In MyGraphic.ChildGraphic
                        MyChildGraphic.PathPoints = Misc.RotatePoints(MyChildGraphic.PathPoints, New PointF(MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).X, MyGraphicObjects(MultiStepParentCurve1).PathPoints(MultiStepHandle1).Y), StartUp.AppSettings.Defaults.RotationAngle)
                    Next
                End If
            End If
        Next

        ' One undo entry covers the rotation of all selected graphics.
        UpdateUndoBuffer()

    End Sub

    ''' <summary>
    ''' Records the two clicks of a free rotation, one click per call: the first handle into the
    ''' ...1 fields, the second into the ...2 fields and LastHandlePoint, advancing MultiStepIndex
    ''' 0, 1, 2. It moves no points itself. A call made while MultiStepIndex is 2 restarts the
    ''' sequence instead of reading a new pick.
    ''' </summary>
    Public Sub FreeRotateCurve()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim HandleNumber As Integer
        Dim FoundCurveHandle As Boolean
        Dim foundentity As Boolean
        Dim tempy As Boolean
        Dim MyGraphic As GraphicOject

        For CurveIndex = 0 To MyGraphicObjects.Count - 1
            MyGraphic = MyGraphicObjects(CurveIndex)
            If MyGraphic.Selected = True Then
                ' Reached only by the first selected graphic: once reset to 0 the test fails for
                ' later ones, and FoundCurveHandle, which stays True for the rest of the loop,
                ' keeps them from treating this same click as a new first pick.
                If MultiStepIndex = 2 Then   'Force User To Try Again 
                    MultiStepIndex = 0
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.FreeRotateStep1
                    UpdateUndoBuffer()
                    FoundCurveHandle = True
                End If
                If FoundCurveHandle = False Then
                    ' If no handle is under the cursor nothing is recorded and the loop moves on
                    ' to the next selected graphic, repeating the same hit test.
                    If Misc.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, HandleNumber, tempy) Then
                        Select Case MultiStepIndex
                            Case 0  'Get graphic
                                StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.FreeRotateStep2
                                MultiStepHandle1 = HandleNumber
                                MultiStepParentCurve1 = ParentCurve
                                MultiStepChildCurve1 = ChildCurve
                                MultiStepIsChild1 = tempy
                                MultiStepIndex = 1
                                ' The group identifier comes from the selected graphic being
                                ' looped over, the first selected one reached, which need not be
                                ' the graphic under the cursor.
                                MultiStepGroupGUID = MyGraphic.GroupGUID  'Loads Group Identifier
                                foundentity = True
                            Case 1
                                ' Only the second pick is checked against construction graphics;
                                ' the first pick in case 0 is not.
                                If MyGraphicObjects(ParentCurve).ConstructionLine = False Then
                                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.FreeRotateStep3
                                    MultiStepHandle2 = HandleNumber
                                    MultiStepParentCurve2 = ParentCurve
                                    MultiStepChildCurve2 = ChildCurve
                                    MultiStepIsChild2 = tempy
                                    MultiStepIndex = 2
                                    foundentity = True
                                    ' Stores the second handle's position; for a child handle the
                                    ' point is looked up in ChildGraphic(MultiStepChildCurve2) of
                                    ' the parent.
                                    If MultiStepIsChild2 Then
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y)
                                    Else
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y)
                                    End If
                                Else
                                    ' MultiStepIndex stays 1, so the next call waits for another
                                    ' second pick; setting foundentity here only ends the loop.
                                    MsgBox("Construction graphics are locked they cannot be used As a rotation CurveHandle point.")
                                    foundentity = True
                                End If
                        End Select
                    End If
                End If
            End If
            If foundentity = True Then
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same click sequence as FreeRotateCurve with scale-specific status text and messages,
    ''' recording both handles and the second handle's coordinates in LastHandlePoint; it moves no
    ''' points itself.
    ''' </summary>
    Public Sub ScaleUsingTwoPoints()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim HandleNumber As Integer
        Dim FoundCurveHandle As Boolean
        Dim foundentity As Boolean
        Dim tempy As Boolean
        Dim MyGraphic As GraphicOject

        For CurveIndex = 0 To MyGraphicObjects.Count - 1
            MyGraphic = MyGraphicObjects(CurveIndex)
            If MyGraphic.Selected = True Then
                If MultiStepIndex = 2 Then   'Force User To Try Again 
                    MultiStepIndex = 0
                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.ScaleTwoPointStep1
                    UpdateUndoBuffer()
                    FoundCurveHandle = True
                End If
                If FoundCurveHandle = False Then
                    If Misc.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, HandleNumber, tempy) Then
                        Select Case MultiStepIndex
                            Case 0  'Get graphic
                                ' The first pick is refused while the looped selected graphic, not
                                ' the hit one, is a construction graphic; foundentity then stays
                                ' False and the same click is tried again with the next selected
                                ' graphic, where it can still be recorded.
                                If MyGraphic.ConstructionLine = False Then
                                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.ScaleTwoPointStep2
                                    MultiStepHandle1 = HandleNumber
                                    MultiStepParentCurve1 = ParentCurve
                                    MultiStepChildCurve1 = ChildCurve
                                    MultiStepIsChild1 = tempy
                                    MultiStepIndex = 1
                                    MultiStepGroupGUID = MyGraphic.GroupGUID  'Loads Group Identifier
                                    foundentity = True
                                End If
                            Case 1
                                If MyGraphicObjects(ParentCurve).ConstructionLine = False Then
                                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.ScaleTwoPointStep3
                                    MultiStepHandle2 = HandleNumber
                                    MultiStepParentCurve2 = ParentCurve
                                    MultiStepChildCurve2 = ChildCurve
                                    MultiStepIsChild2 = tempy
                                    MultiStepIndex = 2
                                    foundentity = True
                                    If MultiStepIsChild2 Then
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).ChildGraphic(MultiStepChildCurve2).PathPoints(MultiStepHandle2).Y)
                                    Else
                                        LastHandlePoint = New PointF(MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).X, MyGraphicObjects(MultiStepParentCurve2).PathPoints(MultiStepHandle2).Y)
                                    End If
                                Else
                                    MsgBox("Construction graphics are locked they cannot be used As a scale CurveHandle point.")
                                    foundentity = True
                                End If
                        End Select
                    End If
                End If
            End If
            If foundentity = True Then
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Applies one ScaleAllObjects step when the cursor is over any handle; which handle it is
    ''' makes no difference.
    ''' </summary>
    Public Sub ScaleCurve()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim HandleNumber As Integer
        Dim tempy As Integer

        If Misc.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, HandleNumber, tempy) Then
            ScaleAllObjects()
        End If

    End Sub

    ''' <summary>
    ''' Scales every selected non-construction graphic by ObjectScale in both axes, together with
    ''' its jump anchors and its children's path points. The first loop builds one bounding
    ''' rectangle over the whole selection, so with IsAboutCenter all graphics share a single center
    ''' and keep their relative layout.
    ''' </summary>
    Public Sub ScaleAllObjects()
        Dim tempcurve As GraphicOject
        Dim old_points() As PointF
        Dim new_points() As PointF
        Dim boundingrectangle As RectangleF
        Dim my2ndelementoticrt, my3rdelementoticrt As Matrix
        Dim myalteredmatrix As Matrix
        Dim FirstTimeThru As Boolean

        FirstTimeThru = True
        ' GetMaxRectangle grows boundingrectangle to cover each selected graphic, with
        ' FirstTimeThru marking the first call. Selected construction graphics count toward the
        ' bounds although the second loop does not scale them. With nothing selected the rectangle
        ' keeps its default value and the second loop changes nothing.
        For CurveIndex = 0 To MyGraphicObjects.Count - 1
            tempcurve = MyGraphicObjects.Item(CurveIndex)
            If tempcurve.Selected = True Then
                Call GetMaxRectangle(boundingrectangle, tempcurve, FirstTimeThru)
                FirstTimeThru = False
            End If
        Next

        my2ndelementoticrt = New Matrix
        my3rdelementoticrt = New Matrix
        myalteredmatrix = New Matrix

        ' Three matrices applied in order: move the bounding center to the origin, scale, move
        ' back. Example: center (100,50), scale 2, point (110,50) becomes (10,0), then (20,0),
        ' then (120,50); without IsAboutCenter only the scale runs and the point ends at
        ' (220,100).
        myalteredmatrix.Scale(StartUp.AppSettings.Defaults.ObjectScale, StartUp.AppSettings.Defaults.ObjectScale)
        my2ndelementoticrt.Translate(-(boundingrectangle.Left + boundingrectangle.Right) / 2.0F, -(boundingrectangle.Top + boundingrectangle.Bottom) / 2.0F)
        my3rdelementoticrt.Translate((boundingrectangle.Left + boundingrectangle.Right) / 2.0F, (boundingrectangle.Top + boundingrectangle.Bottom) / 2.0F)

        For CurveIndex = 0 To MyGraphicObjects.Count - 1
            tempcurve = MyGraphicObjects.Item(CurveIndex)
            If tempcurve.Selected = True AndAlso tempcurve.ConstructionLine = False Then
                If tempcurve.PathPoints.Count > 0 Then
                    ' TransformPoints overwrites the array it is given, so the working array is
                    ' scaled in place and then turned back into a list for the property.
                    old_points = tempcurve.PathPoints.ToArray
                    new_points = CopyClasses.CopyClass(old_points)

                    If IsAboutCenter Then my2ndelementoticrt.TransformPoints(new_points)

                    myalteredmatrix.TransformPoints(new_points)

                    If IsAboutCenter Then my3rdelementoticrt.TransformPoints(new_points)

                    tempcurve.PathPoints = CopyClasses.CopyClass(new_points.ToList)
                End If
                If tempcurve.JumpAnchorPoints.Count > 0 Then
                    old_points = tempcurve.JumpAnchorPoints.ToArray
                    new_points = CopyClasses.CopyClass(old_points)

                    If IsAboutCenter Then my2ndelementoticrt.TransformPoints(new_points)

                    myalteredmatrix.TransformPoints(new_points)

                    If IsAboutCenter Then my3rdelementoticrt.TransformPoints(new_points)

                    tempcurve.JumpAnchorPoints = CopyClasses.CopyClass(new_points.ToList)
                End If
                ' Children use the same matrices as the parent, so holes and added parts keep
                ' their place inside it.
                For Each myHolecurve As GraphicOject In tempcurve.ChildGraphic
                    If myHolecurve.PathPoints.Count > 0 Then
                        old_points = myHolecurve.PathPoints.ToArray
                        new_points = CopyClasses.CopyClass(old_points)

                        If IsAboutCenter Then my2ndelementoticrt.TransformPoints(new_points)

                        myalteredmatrix.TransformPoints(new_points)

                        If IsAboutCenter Then my3rdelementoticrt.TransformPoints(new_points)

                        myHolecurve.PathPoints = CopyClasses.CopyClass(new_points.ToList)
                    End If
                Next
            End If
        Next
        ' One undo entry for the whole scale step; it is added even when nothing was selected.
        UpdateUndoBuffer()

    End Sub

    ''' <summary>
    ''' Scales one graphic uniformly about the origin (0,0), with no centering, selection or
    ''' construction check and no undo entry. For example ObjectScale 0.5 maps (40,20) to (20,10).
    ''' PathNeedsUpdate and StichesNeedUpdate are set on the graphic and on each child only when
    ''' that one's PathPoints list is not empty.
    ''' </summary>
    Public Sub ScaleOnlyThisGraphic(ByRef Graphic As GraphicOject, ByVal ObjectScale As Single)
        Dim old_points() As PointF
        Dim new_points() As PointF
        Dim myscalematrix = New Matrix

        myscalematrix.Scale(ObjectScale, ObjectScale)

        If Graphic.PathPoints.Count > 0 Then
            old_points = Graphic.PathPoints.ToArray
            new_points = CopyClasses.CopyClass(old_points)
            myscalematrix.TransformPoints(new_points)
            Graphic.PathPoints = CopyClasses.CopyClass(new_points.ToList)
            Graphic.PathNeedsUpdate = True
            Graphic.StichesNeedUpdate = True
        End If
        ' Jump anchors are scaled with the same matrix as the path but raise no update flag of
        ' their own.
        If Graphic.JumpAnchorPoints.Count > 0 Then
            old_points = Graphic.JumpAnchorPoints.ToArray
            new_points = CopyClasses.CopyClass(old_points)
            myscalematrix.TransformPoints(new_points)
            Graphic.JumpAnchorPoints = CopyClasses.CopyClass(new_points.ToList)
        End If
        For Each myholecurve As GraphicOject In Graphic.ChildGraphic
            If myholecurve.PathPoints.Count > 0 Then
                old_points = myholecurve.PathPoints.ToArray
                new_points = CopyClasses.CopyClass(old_points)
                myscalematrix.TransformPoints(new_points)
                myholecurve.PathPoints = CopyClasses.CopyClass(new_points.ToList)
                myholecurve.PathNeedsUpdate = True
                myholecurve.StichesNeedUpdate = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same as the single-factor overload but scales X by ObjectScale and Y by ObjectScale2; for
    ''' example 2 and 3 map (10,10) to (20,30). Equal factors give the uniform overload's result.
    ''' </summary>
    Public Sub ScaleOnlyThisGraphic(ByRef Graphic As GraphicOject, ByVal ObjectScale As Single, ByVal ObjectScale2 As Single)
        Dim old_points() As PointF
        Dim new_points() As PointF
        Dim myscalematrix = New Matrix

        myscalematrix.Scale(ObjectScale, ObjectScale2)

        If Graphic.PathPoints.Count > 0 Then
            old_points = Graphic.PathPoints.ToArray
            new_points = CopyClasses.CopyClass(old_points)
            myscalematrix.TransformPoints(new_points)
            Graphic.PathPoints = CopyClasses.CopyClass(new_points.ToList)
            Graphic.PathNeedsUpdate = True
            Graphic.StichesNeedUpdate = True
        End If
        If Graphic.JumpAnchorPoints.Count > 0 Then
            old_points = Graphic.JumpAnchorPoints.ToArray
            new_points = CopyClasses.CopyClass(old_points)
            myscalematrix.TransformPoints(new_points)
            Graphic.JumpAnchorPoints = CopyClasses.CopyClass(new_points.ToList)
        End If

        For Each myholecurve As GraphicOject In Graphic.ChildGraphic
            If myholecurve.PathPoints.Count > 0 Then
                old_points = myholecurve.PathPoints.ToArray
                new_points = CopyClasses.CopyClass(old_points)
                myscalematrix.TransformPoints(new_points)
                myholecurve.PathPoints = CopyClasses.CopyClass(new_points.ToList)
                myholecurve.PathNeedsUpdate = True
                myholecurve.StichesNeedUpdate = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Two clicks turn one top-level graphic into a hole of another: the first click, on a parent
    ''' handle, picks the graphic that receives the hole, the second picks the graphic that becomes
    ''' the hole, and AddHoleToObject moves it into the first one's ChildGraphic list.
    ''' </summary>
    Public Sub AddHole()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim HandleNumber As Integer
        Dim foundentity As Boolean
        Dim tempy As Boolean
        Dim MyGraphic As GraphicOject

        For CurveIndex = 0 To MyGraphicObjects.Count - 1
            MyGraphic = MyGraphicObjects(CurveIndex)
            If MyGraphic.Selected = True Then
                ' The body does not use MainPath; each HandlePath entry just repeats the same
                ' cursor hit test, and a selected graphic with an empty HandlePath is passed over.
                For Each MainPath As GraphicsPath In MyGraphic.HandlePath
                    Select Case MultiStepIndex
                        Case 0
                            If Misc.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, HandleNumber, tempy) Then
                                ' If CheckIfAnObject returns True for the looped selected graphic,
                                ' the sub leaves at once, without changing MultiStepIndex or
                                ' calling UpdateUndoBuffer.
                                If CheckIfAnObject(MyGraphic) Then Exit Sub
                                If Not MyGraphicObjects(ParentCurve).ConstructionLine Then
                                    ' A child handle (tempy True) is not accepted as the first
                                    ' pick; nothing is recorded and the loops keep trying the same
                                    ' click.
                                    If tempy = False Then
                                        StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AddHoleStep2
                                        MultiStepHandle1 = HandleNumber
                                        MultiStepParentCurve1 = ParentCurve
                                        MultiStepIndex = 1
                                        MultiStepGroupGUID = MyGraphic.GroupGUID  'Loads Group Identifier
                                        foundentity = True
                                    End If
                                Else
                                    MsgBox("Construction graphics cannot have holes.")
                                    foundentity = True
                                End If
                            End If
                        Case 1
                            If Misc.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, HandleNumber, tempy) Then
                                If CheckIfAnObject(MyGraphic) Then Exit Sub
                                If Not MyGraphicObjects(ParentCurve).ConstructionLine Then
                                    ' The hole is the whole top-level graphic that owns the
                                    ' clicked handle, even when the handle belongs to one of its
                                    ' children, since only ParentCurve is passed.
                                    AddHoleToObject(MultiStepParentCurve1, ParentCurve)
                                    MultiStepIndex = 0
                                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AddHoleStep1
                                    ' foundentity is set right after the list has shrunk, so both
                                    ' loops end before the For upper bound, fixed when the loop
                                    ' began, could index past the new end.
                                    foundentity = True
                                Else
                                    MsgBox("Construction graphics cannot be a hole.")
                                    foundentity = True
                                End If
                            End If
                    End Select
                    If foundentity = True Then
                        Exit For
                    End If
                Next
            End If
            If foundentity = True Then
                Exit For
            End If
        Next
        UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Copies HoleCurve's path points, point types and node snaps into a new child of
    ''' CurveToAddHoldTo marked as a hole, gives it the parent's color, then deletes HoleCurve from
    ''' MyGraphicObjects. Other properties of the removed graphic, including its own children and
    ''' jump anchors, are not carried over.
    ''' </summary>
    Public Sub AddHoleToObject(ByVal CurveToAddHoldTo As Integer, ByVal HoleCurve As Integer)
        Dim myNewChildGraphic As GraphicOject
        Dim TempGraphic As GraphicOject

        ' Equal indices would make a graphic a hole of itself and then delete it, so they do
        ' nothing.
        If HoleCurve = CurveToAddHoldTo Then Exit Sub

        ' MultiStepGroupGUID ends up holding the hole graphic's group, not the receiving
        ' graphic's.
        MultiStepGroupGUID = MyGraphicObjects(HoleCurve).GroupGUID

        myNewChildGraphic = New GraphicOject
        myNewChildGraphic.InitializeNonSerialiableComponents()
        myNewChildGraphic.SetToDefaults()

        TempGraphic = MyGraphicObjects(CurveToAddHoldTo)
        TempGraphic.ChildGraphic.Add(myNewChildGraphic)
        TempGraphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
        TempGraphic.ChildGraphic.Last.SetToDefaults()
        TempGraphic.ChildGraphic.Last.PathPoints = CopyClasses.CopyClass(MyGraphicObjects(HoleCurve).PathPoints)
        TempGraphic.ChildGraphic.Last.PointTypes = CopyClasses.CopyClass(MyGraphicObjects(HoleCurve).PointTypes)
        TempGraphic.ChildGraphic.Last.NodeSnaps = CopyClasses.CopyClass(MyGraphicObjects(HoleCurve).NodeSnaps)

        ' The role flags are cleared except IsHole, so the new child counts only as a hole.
        TempGraphic.ChildGraphic.Last.ColorNumber = TempGraphic.ColorNumber
        TempGraphic.ChildGraphic.Last.IsAdded = False
        TempGraphic.ChildGraphic.Last.IsHole = True
        TempGraphic.ChildGraphic.Last.IsSectionStartPath = False
        TempGraphic.ChildGraphic.Last.IsUnderlay = False
        TempGraphic.ChildGraphic.Last.IsEndPath = False
        TempGraphic.ChildGraphic.Last.IsEmboss = False

        ' Removal comes last so both indices still refer to the original list while copying.
        ' Afterwards every graphic past HoleCurve moves down one index; a parent at 5 given a hole
        ' from 2 ends at 4, so stored indices such as MultiStepParentCurve1 may no longer name it.
        MyGraphicObjects.RemoveAt(HoleCurve)

    End Sub

    ''' <summary>
    ''' Same two-click flow as AddHole, but the second graphic becomes an added child (IsAdded True)
    ''' rather than a hole, with its data copied inline instead of through AddHoleToObject.
    ''' </summary>
    Public Sub AddGraphic()
        Dim ParentCurve As Integer
        Dim ChildCurve As Integer
        Dim HandleNumber As Integer
        Dim foundentity As Boolean
        Dim tempy As Boolean
        Dim MyGraphic As GraphicOject

        For CurveIndex = 0 To MyGraphicObjects.Count - 1
            MyGraphic = MyGraphicObjects(CurveIndex)
            If MyGraphic.Selected = True Then
                For Each MainPath As GraphicsPath In MyGraphic.HandlePath
                    Select Case MultiStepIndex
                        Case 0
                            If Misc.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, HandleNumber, tempy) Then
                                If CheckIfAnObject(MyGraphic) Then Exit Sub
                                If Not MyGraphicObjects(ParentCurve).ConstructionLine Then
                                    If tempy = False Then
                                        StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AddGraphicStep2
                                        MultiStepHandle1 = HandleNumber
                                        MultiStepParentCurve1 = ParentCurve
                                        MultiStepIndex = 1
                                        MultiStepGroupGUID = MyGraphic.GroupGUID  'Loads Group Identifier
                                        foundentity = True
                                    End If
                                Else
                                    MsgBox("Construction graphics cannot be added To.")
                                    foundentity = True
                                End If
                            End If
                        Case 1
                            If Misc.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, HandleNumber, tempy) Then
                                If CheckIfAnObject(MyGraphic) Then Exit Sub
                                If Not MyGraphicObjects(ParentCurve).ConstructionLine Then
                                    StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.AddGraphicStep1
                                    MultiStepParentCurve2 = ParentCurve
                                    ' MultiStepIndex is reset before the same-graphic check, so
                                    ' clicking the first graphic again ends the sequence with no
                                    ' change and leaves before UpdateUndoBuffer.
                                    MultiStepIndex = 0
                                    If MultiStepParentCurve1 = MultiStepParentCurve2 Then Exit Sub
                                    MultiStepGroupGUID = MyGraphicObjects(MultiStepParentCurve2).GroupGUID  'Loads Group Identifier

                                    Dim myNewChildGraphic As GraphicOject
                                    myNewChildGraphic = New GraphicOject
                                    myNewChildGraphic.InitializeNonSerialiableComponents()
                                    myNewChildGraphic.SetToDefaults()

                                    With MyGraphicObjects(MultiStepParentCurve1)
                                        .ChildGraphic.Add(myNewChildGraphic)
                                        .ChildGraphic.Last.InitializeNonSerialiableComponents()
                                        .ChildGraphic.Last.SetToDefaults()
                                        ' Only PathPoints, PointTypes and NodeSnaps come from the
                                        ' second graphic; the color comes from the receiving
                                        ' parent.
                                        .ChildGraphic.Last.PathPoints = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve2).PathPoints)
                                        .ChildGraphic.Last.PointTypes = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve2).PointTypes)
                                        .ChildGraphic.Last.NodeSnaps = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve2).NodeSnaps)
                                        .ChildGraphic.Last.ColorNumber = .ColorNumber
                                        .ChildGraphic.Last.IsAdded = True
                                        .ChildGraphic.Last.IsHole = False
                                        .ChildGraphic.Last.IsSectionStartPath = False
                                        .ChildGraphic.Last.IsUnderlay = False
                                        .ChildGraphic.Last.IsEndPath = False
                                        .ChildGraphic.Last.IsEmboss = False
                                    End With

                                    ' After this removal, graphics past MultiStepParentCurve2
                                    ' shift down one index, including the receiving parent when it
                                    ' came later in the list.
                                    MyGraphicObjects.RemoveAt(MultiStepParentCurve2)

                                    foundentity = True
                                Else
                                    MsgBox("Construction graphics cannot be added.")
                                    foundentity = True
                                End If
                            End If
                    End Select
                    If foundentity = True Then
                        Exit For
                    End If
                Next

            End If
            If foundentity = True Then
                Exit For
            End If
        Next
        ' Runs after either step, including a first pick that only recorded state or a click that
        ' hit nothing.
        UpdateUndoBuffer()

    End Sub

End Class
End Namespace
