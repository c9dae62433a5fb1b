' Hit-tests the mouse position against the outline of each graphic object to select, deselect,
' hide or unhide it, and carries each change to every object that shares its non-empty GroupGUID.
' Each change also marks the affected paths for update and refreshes the property grid. The four
' SelectItemThen functions run the same hit test and differ only in the top-form action that
' follows a hit. The index-based variants act on a known item instead. The snapping routines move
' CurrentMousePoint toward path points in screen space (stored coordinate times CurrentZoomValue
' plus the canvas start) and record what matched in the shared Found and SnapToPoint fields.
Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Object whose points SnapToPoints compares against, and which SnapToPointsUsingGraphicsPaths
    ''' checks first while CurrentMode is "Creating".
    ''' </summary>
    Public MyCurrentGraphObject As GraphicOject
    Public CurrentMode As String
    ''' <summary>
    ''' Anchor for the axis locking in SnapToPoints: one coordinate of the mouse point is pinned to
    ''' this point.
    ''' </summary>
    Public LastClickMousePoint As PointF
    ''' <summary>
    ''' An endpoint at index i of object j is skipped during snapping when i equals MultiStepHandle1
    ''' and j equals MultiStepParentCurve1.
    ''' </summary>
    Public MultiStepHandle1, MultiStepParentCurve1 As Integer
    ''' <summary>
    ''' Screen offset added after multiplying stored path coordinates by CurrentZoomValue.
    ''' </summary>
    Public CanvasStartX, CanvasStartY As Single
    ''' <summary>
    ''' Full screen position of the endpoint last matched on the X axis and on the Y axis.
    ''' </summary>
    Public SnapToPointX, SnapToPointY As PointF
    ''' <summary>
    ''' Set by the most recent SnapToPointsUsingGraphicsPaths pass to show whether each axis
    ''' snapped.
    ''' </summary>
    Public FoundX, FoundY As Boolean

    ''' <summary>
    ''' Returns True when an object was hit. The property grid is refreshed whether or not anything
    ''' was hit.
    ''' </summary>
    Public Function SelectItemThenEdit() As Boolean
        Dim FoundSomethingAndSelectedIt As Boolean = False
        'this function gets called from the mouse move sub 
        'loop through all the graphics paths in MyGraphicObjects, checking the mainpath to see if the
        'click point is within the outline.
        For Each CurrentGraphic In MyGraphicObjects
            ' Objects with 5000 or more path points are hit-tested only when zoom is below 2. For
            ' example, a 6000-point path is tested at zoom 1 but skipped at zoom 3.
            If CurrentGraphic.PathPoints.Count < 5000 Or CurrentZoomValue < 2 Then

                ' IsOutlineVisible checks the point against the stroke drawn with
                ' PathSelectionPen, so a click near the line counts and a click inside a closed
                ' shape does not.
                If CurrentGraphic.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    FoundSomethingAndSelectedIt = True
                    CurrentGraphic.Selected = True
                    CurrentGraphic.PathNeedsUpdate = True
                    ' Guid.Empty means the object is ungrouped. Otherwise every member is
                    ' selected, and the loop revisits the hit object itself without harm.
                    If CurrentGraphic.GroupGUID <> Guid.Empty Then
                        For Each OtherObject In MyGraphicObjects
                            If OtherObject.GroupGUID = CurrentGraphic.GroupGUID Then
                                OtherObject.Selected = True
                                OtherObject.PathNeedsUpdate = True
                            End If
                        Next
                    End If
                    ' Runs only after the selection flags are set, so ModifyPoints sees the whole
                    ' group as selected.
                    Call My.Forms.TopForm.ModifyPoints()
                    ' Only the first hit in collection order is taken, so overlapping objects
                    ' later in the list are left alone.
                    Exit For
                End If
            End If
        Next
        Call UpdatePropertyGrid()
        Return FoundSomethingAndSelectedIt
    End Function

    ''' <summary>
    ''' Same hit test and group selection as SelectItemThenEdit, but a hit hands off to
    ''' ScaleUsingTwoPoints.
    ''' </summary>
    Public Function SelectItemThenScale() As Boolean
        Dim FoundSomethingAndSelectedIt As Boolean = False
        'this function gets called from the mouse move sub 
        'loop through all the graphics paths in MyGraphicObjects, checking the mainpath to see if the
        'click point is within the outline.
        For Each CurrentGraphic In MyGraphicObjects
            If CurrentGraphic.PathPoints.Count < 5000 Or CurrentZoomValue < 2 Then

                If CurrentGraphic.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    FoundSomethingAndSelectedIt = True
                    CurrentGraphic.Selected = True
                    CurrentGraphic.PathNeedsUpdate = True
                    If CurrentGraphic.GroupGUID <> Guid.Empty Then
                        For Each OtherObject In MyGraphicObjects
                            If OtherObject.GroupGUID = CurrentGraphic.GroupGUID Then
                                OtherObject.Selected = True
                                OtherObject.PathNeedsUpdate = True
                            End If
                        Next
                    End If
                    StartUp.MyTopForm.ScaleUsingTwoPoints()
                    Exit For
                End If
            End If
        Next
        Call UpdatePropertyGrid()
        Return FoundSomethingAndSelectedIt
    End Function

    ''' <summary>
    ''' Same hit test and group selection as SelectItemThenEdit, but a hit hands off to MoveGraphic.
    ''' </summary>
    Public Function SelectItemThenMove() As Boolean
        Dim FoundSomethingAndSelectedIt As Boolean = False
        'this function gets called from the mouse move sub 
        'loop through all the graphics paths in MyGraphicObjects, checking the mainpath to see if the
        'click point is within the outline.
        For Each CurrentGraphic In MyGraphicObjects
            If CurrentGraphic.PathPoints.Count < 5000 Or CurrentZoomValue < 2 Then

                If CurrentGraphic.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    FoundSomethingAndSelectedIt = True
                    CurrentGraphic.Selected = True
                    CurrentGraphic.PathNeedsUpdate = True
                    If CurrentGraphic.GroupGUID <> Guid.Empty Then
                        For Each OtherObject In MyGraphicObjects
                            If OtherObject.GroupGUID = CurrentGraphic.GroupGUID Then
                                OtherObject.Selected = True
                                OtherObject.PathNeedsUpdate = True
                            End If
                        Next
                    End If
                    StartUp.MyTopForm.MoveGraphic()
                    Exit For
                End If
            End If
        Next
        Call UpdatePropertyGrid()
        Return FoundSomethingAndSelectedIt
    End Function

    ''' <summary>
    ''' Same hit test and group selection as SelectItemThenEdit, but a hit hands off to FreeRotate.
    ''' </summary>
    Public Function SelectItemThenRotate() As Boolean
        Dim FoundSomethingAndSelectedIt As Boolean = False
        'this function gets called from the mouse move sub 
        'loop through all the graphics paths in MyGraphicObjects, checking the mainpath to see if the
        'click point is within the outline.
        For Each CurrentGraphic In MyGraphicObjects
            If CurrentGraphic.PathPoints.Count < 5000 Or CurrentZoomValue < 2 Then

                If CurrentGraphic.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    FoundSomethingAndSelectedIt = True
                    CurrentGraphic.Selected = True
                    CurrentGraphic.PathNeedsUpdate = True
                    If CurrentGraphic.GroupGUID <> Guid.Empty Then
                        For Each OtherObject In MyGraphicObjects
                            If OtherObject.GroupGUID = CurrentGraphic.GroupGUID Then
                                OtherObject.Selected = True
                                OtherObject.PathNeedsUpdate = True
                            End If
                        Next
                    End If
                    StartUp.MyTopForm.FreeRotate()
                    Exit For
                End If
            End If
        Next
        Call UpdatePropertyGrid()
        Return FoundSomethingAndSelectedIt
    End Function

    ''' <summary>
    ''' ItemNumber indexes MyGraphicObjects directly. Any exception, including an out-of-range
    ''' index, is swallowed: the function returns False and the property grid is not refreshed.
    ''' </summary>
    Public Function SelectItems(ByVal ItemNumber As Integer) As Boolean
        Dim Result As Boolean = False
        'this function gets called from the tree
        Try

            Dim CurrentGraphic As GraphicOject = MyGraphicObjects(ItemNumber)
            CurrentGraphic.Selected = True
            CurrentGraphic.PathNeedsUpdate = True
            If CurrentGraphic.GroupGUID <> Guid.Empty Then
                For Each OtherObject In MyGraphicObjects
                    If OtherObject.GroupGUID = CurrentGraphic.GroupGUID Then
                        OtherObject.Selected = True
                        OtherObject.PathNeedsUpdate = True
                    End If
                Next
            End If
            Call UpdatePropertyGrid()
            Result = True
        Catch ex As Exception

        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Hiding also clears Selected on the item and on its whole group.
    ''' </summary>
    Public Function HideItems(ByVal ItemNumber As Integer) As Boolean
        Dim Result As Boolean = False
        'this function gets called from the menu item
        Try
            Dim CurrentGraphic As GraphicOject = MyGraphicObjects(ItemNumber)
            CurrentGraphic.Hide = True
            CurrentGraphic.Selected = False
            CurrentGraphic.PathNeedsUpdate = True
            If CurrentGraphic.GroupGUID <> Guid.Empty Then
                For Each OtherObject In MyGraphicObjects
                    If OtherObject.GroupGUID = CurrentGraphic.GroupGUID Then
                        OtherObject.Hide = True
                        OtherObject.Selected = False
                        OtherObject.PathNeedsUpdate = True
                    End If
                Next
            End If
            ' Result is set before the grid refresh, so True is returned even if
            ' UpdatePropertyGrid throws.
            Result = True
            Call UpdatePropertyGrid()
        Catch ex As Exception

        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Deselects the first object whose outline is under the mouse, along with its group. No
    ''' top-form action follows. An exception part-way through returns whatever was found up to that
    ''' point.
    ''' </summary>
    Public Function UnSelectItems() As Boolean
        Dim FoundSomethingAndSelectedIt As Boolean = False
        'this function gets called from the mouse move sub 
        'loop through all the graphics paths in MyGraphicObjects, checking the mainpath to see if the
        'click point is within the outline.
        Try

            For Each CurrentGraphic In MyGraphicObjects
                If CurrentGraphic.PathPoints.Count < 5000 Or CurrentZoomValue < 2 Then

                    If CurrentGraphic.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                        FoundSomethingAndSelectedIt = True

                        CurrentGraphic.Selected = False
                        CurrentGraphic.PathNeedsUpdate = True
                        If CurrentGraphic.GroupGUID <> Guid.Empty Then
                            For Each OtherObject In MyGraphicObjects
                                If OtherObject.GroupGUID = CurrentGraphic.GroupGUID Then
                                    OtherObject.Selected = False
                                    OtherObject.PathNeedsUpdate = True
                                End If
                            Next
                        End If
                        Exit For
                    End If

                End If
            Next
            Call UpdatePropertyGrid()
        Catch ex As Exception

        End Try
        Return FoundSomethingAndSelectedIt
    End Function

    ''' <summary>
    ''' Index-based counterpart of the mouse overload. Exceptions are swallowed and False is
    ''' returned.
    ''' </summary>
    Public Function UnSelectItems(ByVal ItemNumber As Integer) As Boolean
        Dim Result As Boolean = False
        'this function gets called from the tree
        Try
            Dim CurrentGraphic As GraphicOject = MyGraphicObjects(ItemNumber)
            CurrentGraphic.Selected = False
            CurrentGraphic.PathNeedsUpdate = True
            If CurrentGraphic.GroupGUID <> Guid.Empty Then
                For Each OtherObject In MyGraphicObjects
                    If OtherObject.GroupGUID = CurrentGraphic.GroupGUID Then
                        OtherObject.Selected = False
                        OtherObject.PathNeedsUpdate = True
                    End If
                Next
            End If

            Call UpdatePropertyGrid()
            Result = True
        Catch ex As Exception

        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Selected is not restored, so items cleared by HideItems reappear unselected.
    ''' </summary>
    Public Function UnHideItems(ByVal ItemNumber As Integer) As Boolean
        Dim Result As Boolean = False
        'this function gets called from the menuitem
        Try
            Dim CurrentGraphic As GraphicOject = MyGraphicObjects(ItemNumber)
            CurrentGraphic.Hide = False
            CurrentGraphic.PathNeedsUpdate = True
            If CurrentGraphic.GroupGUID <> Guid.Empty Then
                For Each OtherObject In MyGraphicObjects
                    If OtherObject.GroupGUID = CurrentGraphic.GroupGUID Then
                        OtherObject.Hide = False
                        OtherObject.PathNeedsUpdate = True
                    End If
                Next
            End If
            Call UpdatePropertyGrid()
            Result = True
        Catch ex As Exception

        End Try
        Return Result
    End Function

    ''' <summary>
    ''' The axis the mouse has moved farther along stays free, and the other axis is pinned to
    ''' LastClickMousePoint. The free coordinate then snaps to a point of MyCurrentGraphObject that
    ''' lies within 5 screen units. A tie in distance goes to the Else branch, which pins X.
    ''' </summary>
    Public Sub SnapToPoints()

        Dim CompPoint As New PointF(0, 0)
        Dim NewCurrentPoint As New PointF(CurrentMousePoint.X, CurrentMousePoint.Y)
        ' Example: last click (100,100) and mouse (180,112) give dx 80 > dy 12, so Y becomes 100.
        ' If a point maps to screen X 183, X becomes 183.
        If Math.Abs(CurrentMousePoint.X - LastClickMousePoint.X) > Math.Abs(CurrentMousePoint.Y - LastClickMousePoint.Y) Then
            NewCurrentPoint.Y = LastClickMousePoint.Y
            For i = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                ' Converts a stored coordinate to screen space. For example, X 40 at zoom 2 with
                ' CanvasStartX 10 gives 90.
                CompPoint.X = MyCurrentGraphObject.PathPoints.Item(i).X * CurrentZoomValue + CanvasStartX

                If Math.Abs(CurrentMousePoint.X - CompPoint.X) < 5 Then
                    NewCurrentPoint.X = CompPoint.X
                    ' The first point in order within range wins, not the nearest one.
                    Exit For
                End If
            Next
        Else
            NewCurrentPoint.X = LastClickMousePoint.X
            For i = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                CompPoint.Y = MyCurrentGraphObject.PathPoints.Item(i).Y * CurrentZoomValue + CanvasStartY
                If Math.Abs(CurrentMousePoint.Y - CompPoint.Y) < 5 Then
                    NewCurrentPoint.Y = CompPoint.Y
                    Exit For
                End If
            Next
        End If
        ' The result replaces the shared CurrentMousePoint that later drawing and click handling
        ' read.
        CurrentMousePoint = New PointF(NewCurrentPoint.X, NewCurrentPoint.Y)
    End Sub

    ''' <summary>
    ''' Clears both Found flags, then tests the in-progress object (when creating) followed by every
    ''' object in the collection. A later match overwrites an earlier one, so the last matching
    ''' endpoint in scan order decides each axis.
    ''' </summary>
    Public Sub SnapToPointsUsingGraphicsPaths()
        'for each graphic object get the x and y values and check to see if they are within 5 pixels of points
        'Loop through the whole collection of graphic objects, calling a sub for each one. 
        Dim MatchingPointLocation As New PointF
        MatchingPointLocation = New PointF(CurrentMousePoint.X, CurrentMousePoint.Y)
        FoundX = False
        FoundY = False
        If CurrentMode = "Creating" Then
            ' MultiStepHandle1 becomes one past the last index of the in-progress object. The
            ' value persists into the collection loop below, where it takes part in the
            ' index-and-object exclusion.
            MultiStepHandle1 = MyCurrentGraphObject.PathPoints.Count
            ' An in-progress object with no points is not scanned.
            If MultiStepHandle1 <> 0 Then
                ' Passes -1 as the object index for the in-progress object, which is not in the
                ' collection.
                Call FindMatchesToTheseGraphicPoints(MyCurrentGraphObject, -1, MatchingPointLocation)
            End If
        End If
        Dim SelectedObject As New GraphicOject
        For j = 0 To MyGraphicObjects.Count - 1
            Call FindMatchesToTheseGraphicPoints(MyGraphicObjects(j), j, MatchingPointLocation)
        Next
        ' CurrentMousePoint is written only here, so every comparison during the scan uses the
        ' original mouse position.
        CurrentMousePoint = New PointF(MatchingPointLocation.X, MatchingPointLocation.Y)
    End Sub

    ''' <summary>
    ''' Only points whose PointTypes entry is "EndPoint" are candidates. NewCurrentPoint is ByRef,
    ''' so matches update the caller's location.
    ''' </summary>
    Public Sub FindMatchesToTheseGraphicPoints(ByRef MyGraphicObject As GraphicOject, ByVal j As Integer, ByRef NewCurrentPoint As PointF)
        Dim CompPoint As New PointF(0, 0)

        For i = 0 To MyGraphicObject.PathPoints.Count - 1
            If MyGraphicObject.PointTypes(i) = "EndPoint" Then
                CompPoint.X = MyGraphicObject.PathPoints.Item(i).X * CurrentZoomValue + CanvasStartX

                ' X and Y are tested independently, so one endpoint can set X while a different
                ' endpoint sets Y.
                If Math.Abs(CurrentMousePoint.X - CompPoint.X) < 5 AndAlso (Not (MultiStepHandle1 = i And MultiStepParentCurve1 = j)) Then
                    NewCurrentPoint.X = CompPoint.X
                    ' Stores both screen coordinates of the matched point, not just the X that
                    ' snapped.
                    SnapToPointX = New PointF(MyGraphicObject.PathPoints.Item(i).X * CurrentZoomValue + CanvasStartX, MyGraphicObject.PathPoints.Item(i).Y * CurrentZoomValue + CanvasStartY)
                    FoundX = True
                End If
                ' The test compares against CurrentMousePoint, not NewCurrentPoint, so an earlier
                ' match does not shift later tests.
                CompPoint.Y = MyGraphicObject.PathPoints.Item(i).Y * CurrentZoomValue + CanvasStartY
                If Math.Abs(CurrentMousePoint.Y - CompPoint.Y) < 5 AndAlso (Not (MultiStepHandle1 = i And MultiStepParentCurve1 = j)) Then
                    NewCurrentPoint.Y = CompPoint.Y
                    SnapToPointY = New PointF(MyGraphicObject.PathPoints.Item(i).X * CurrentZoomValue + CanvasStartX, MyGraphicObject.PathPoints.Item(i).Y * CurrentZoomValue + CanvasStartY)
                    FoundY = True
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces each non-positive grid setting with a fixed default. Positive values are left
    ''' untouched.
    ''' </summary>
    Public Sub MakeSureAppSettingsAreNotZero()
        If StartUp.AppSettings.Grid.Height <= 0 Then
            StartUp.AppSettings.Grid.Height = 120
        End If
        If StartUp.AppSettings.Grid.Width <= 0 Then
            StartUp.AppSettings.Grid.Width = 120
        End If
        If StartUp.AppSettings.Grid.MajorDivision <= 0 Then
            StartUp.AppSettings.Grid.MajorDivision = 10
        End If
        If StartUp.AppSettings.Grid.MinorDivision <= 0 Then
            StartUp.AppSettings.Grid.MinorDivision = 1
        End If
        If StartUp.AppSettings.Grid.SnapDistance <= 0 Then
            StartUp.AppSettings.Grid.SnapDistance = 1
        End If
        ' A negative Units value becomes 0, and 0 stays 0.
        If StartUp.AppSettings.Grid.Units <= 0 Then
            StartUp.AppSettings.Grid.Units = 0
        End If
    End Sub
End Class
End Namespace
