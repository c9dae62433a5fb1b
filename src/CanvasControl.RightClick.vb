' Builds and shows the canvas's right-click context menus according to CurrentMode, and turns menu
' picks back into drawing or editing actions by reading each item's integer Tag in a shared click
' handler. RightMouseUp is the entry point: it skips menus and mode exits when
' RightMousePanJustOccured says the right button was just used to pan, and clears that flag on
' every call. Drawing-mode menus route to CreatingLineOrCurveRightMouseClick or its column
' variant, and selecting mode routes to HandleRightMouseClick. Each menu that is shown disposes
' itself through DisposeRightClickMenu when it closes. The section-start-path and jump-anchor
' modes instead fold MyCurrentGraphObject into the selected graphic and open a modal dialog.
Imports System.Drawing.Imaging
Imports QuadaFen.ThreadControls

Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl

#Region "Public Class Properties"
    ''' <summary>
    ''' Set by DeleteLastPointLineOrCurve from the trailing point types, in the range 0 to 3. It
    ''' picks how ColumnPoints0 is rebuilt and which instruction the status bar shows. It keeps its
    ''' old value when no trailing pattern matches.
    ''' </summary>
    Public CurrentBiezerPoint0 As Int32
    ''' <summary>
    ''' When True, the selecting-mode menu starts with three items tagged 1 to 3 for path, inside
    ''' satin and outside satin points. These items are added even right after a pan.
    ''' </summary>
    Public ManualSatinPointSelected As Boolean
    ''' <summary>
    ''' When True, RightMouseUp treats the release as the end of a pan and shows no drawing menu,
    ''' general selecting items or mode exit. RightMouseUp resets it at the end of every call, so it
    ''' suppresses only the next release.
    ''' </summary>
    Public RightMousePanJustOccured As Boolean
    ''' <summary>
    ''' Rebuilt by DeleteLastPointLineOrCurve from the last remaining path points. It must already
    ''' hold a list, because that method calls Clear on it before adding points.
    ''' </summary>
    Public ColumnPoints0 As List(Of PointF)
#End Region

#Region "Public Sub Right Mouse Up"
    ''' <summary>
    ''' MouseX and MouseY are untyped, so the additions below are late-bound. They are added to the
    ''' top form's Left and Top to get the screen point where the menu appears.
    ''' </summary>
    Public Sub RightMouseUp(MouseX, MouseY)
        Select Case CurrentMode
            ' In these point-spacing, moving and curve-spacing modes a right release does nothing
            ' here except clear the pan flag at the end.
            Case "SpacePointsEquallyVertically", "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth", "MoveSelectedPoints", "SpaceCurveEquallyVertical", "SpaceCurveEquallyHorizontal", "SpaceCurveEquallyBoth"

            'Right Click when creating Line or Curve
            Case "Creating", "Freehand"
                ' A right-drag pan ends with a release too, and this check keeps that release from
                ' opening the menu.
                If RightMousePanJustOccured = True Then Exit Select
                ' A new menu is built on every right-click. Its lifetime is handed to
                ' DisposeRightClickMenu through the Closed handler added below.
                Dim MyRightClickMenu As New ContextMenuStrip
                Dim SnapMenuTooltip As String
                ' The snap item's label names the action the click will perform, so it shows the
                ' opposite of the current SnapToHoopMenu check state.
                If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then
                    SnapMenuTooltip = "Turn Snap Off                         Shift+S"
                Else
                    SnapMenuTooltip = "Turn Snap On                          Shift+S"
                End If

                ' The spacing inside the labels lines up the shortcut text by eye. Item order sets
                ' only the display; behaviour comes from the Tags.
                Dim ContinueDrawingMenu As ToolStripItem = MyRightClickMenu.Items.Add("Continue Drawing")
                Dim LineMenu As ToolStripItem = MyRightClickMenu.Items.Add("Switch To Line                       L")
                Dim CurveMenu As ToolStripItem = MyRightClickMenu.Items.Add("Switch To Curve                    C")
                Dim LineColumnMenu As ToolStripItem = MyRightClickMenu.Items.Add("Switch To Line Column        Shift+L")
                Dim CurveColumnMenu As ToolStripItem = MyRightClickMenu.Items.Add("Switch To Curve Column     Shift+C")
                Dim SnapMenu As ToolStripItem = MyRightClickMenu.Items.Add(SnapMenuTooltip)
                Dim DeleteLastPointMenu As ToolStripItem = MyRightClickMenu.Items.Add("Delete Last Point                    D")
                Dim EndDrawingMenu As ToolStripItem = MyRightClickMenu.Items.Add("End Drawing                           Enter")
                Dim EndAndCreateAnotherMenu As ToolStripItem = MyRightClickMenu.Items.Add("End and Create another        Shift+Enter")

                ' The icons are taken from the matching items on the top form's own menus, so both
                ' places show the same picture.
                ContinueDrawingMenu.Image = StartUp.MyTopForm.ContinueIconMenu.Image
                LineMenu.Image = StartUp.MyTopForm.LineMenu.Image
                CurveMenu.Image = StartUp.MyTopForm.CurveMenu.Image
                LineColumnMenu.Image = StartUp.MyTopForm.LineColumnMenu.Image
                CurveColumnMenu.Image = StartUp.MyTopForm.CurveColumnMenu.Image
                If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then SnapMenu.Image = StartUp.MyTopForm.SnapOnIconMenu.Image Else SnapMenu.Image = StartUp.MyTopForm.SnapOffIconMenu.Image
                DeleteLastPointMenu.Image = StartUp.MyTopForm.DeletePointIconMenuItem.Image
                EndDrawingMenu.Image = StartUp.MyTopForm.OKIconMenu.Image
                EndAndCreateAnotherMenu.Image = StartUp.MyTopForm.OKContinueIconMenu.Image


                ' Tags 1 to 9 must match the Case values in CreatingLineOrCurveRightMouseClick.
                ' Changing a number here without changing it there sends the click to a different
                ' action.
                ContinueDrawingMenu.Tag = 1
                LineMenu.Tag = 2
                CurveMenu.Tag = 3
                LineColumnMenu.Tag = 4
                CurveColumnMenu.Tag = 5
                SnapMenu.Tag = 6
                DeleteLastPointMenu.Tag = 7
                EndDrawingMenu.Tag = 8
                EndAndCreateAnotherMenu.Tag = 9

                AddHandler ContinueDrawingMenu.Click, AddressOf CreatingLineOrCurveRightMouseClick
                AddHandler LineMenu.Click, AddressOf CreatingLineOrCurveRightMouseClick
                AddHandler CurveMenu.Click, AddressOf CreatingLineOrCurveRightMouseClick
                AddHandler LineColumnMenu.Click, AddressOf CreatingLineOrCurveRightMouseClick
                AddHandler CurveColumnMenu.Click, AddressOf CreatingLineOrCurveRightMouseClick
                AddHandler SnapMenu.Click, AddressOf CreatingLineOrCurveRightMouseClick
                AddHandler DeleteLastPointMenu.Click, AddressOf CreatingLineOrCurveRightMouseClick
                AddHandler EndDrawingMenu.Click, AddressOf CreatingLineOrCurveRightMouseClick
                AddHandler EndAndCreateAnotherMenu.Click, AddressOf CreatingLineOrCurveRightMouseClick

                ' The handler is added just before Show so that every path that shows a menu also
                ' disposes it.
                AddHandler MyRightClickMenu.Closed, AddressOf DisposeRightClickMenu
                MyRightClickMenu.Show(New Point(StartUp.MyTopForm.Left + MouseX, StartUp.MyTopForm.Top + MouseY))
            ' The column menu has the same nine items and Tags, but it routes to
            ' CreatingLineOrCurveColumnRightMouseClick, whose Tag 7 deletes with the
            ' column-specific method.
            Case "CreatingColumn"
                If RightMousePanJustOccured = True Then Exit Select
                Dim MyRightClickMenu As New ContextMenuStrip
                Dim SnapMenuTooltip As String
                If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then
                    SnapMenuTooltip = "Turn Snap Off                         Shift+S"
                Else
                    SnapMenuTooltip = "Turn Snap On                          Shift+S"
                End If

                Dim ContinueDrawingMenu As ToolStripItem = MyRightClickMenu.Items.Add("Continue Drawing")
                Dim LineMenu As ToolStripItem = MyRightClickMenu.Items.Add("Switch To Line        L")
                Dim CurveMenu As ToolStripItem = MyRightClickMenu.Items.Add("Switch To Curve       C")
                Dim LineColumnMenu As ToolStripItem = MyRightClickMenu.Items.Add("Switch To Line Column   Shift+L")
                Dim CurveColumnMenu As ToolStripItem = MyRightClickMenu.Items.Add("Switch To Curve Column   Shift+C")
                Dim SnapMenu As ToolStripItem = MyRightClickMenu.Items.Add(SnapMenuTooltip)
                Dim DeleteLastPointMenu As ToolStripItem = MyRightClickMenu.Items.Add("Delete Last Point")
                Dim EndDrawingMenu As ToolStripItem = MyRightClickMenu.Items.Add("End Drawing          Enter")
                Dim EndAndCreateAnotherMenu As ToolStripItem = MyRightClickMenu.Items.Add("End and Create another        Shift+Enter")

                ContinueDrawingMenu.Image = StartUp.MyTopForm.ContinueIconMenu.Image
                LineMenu.Image = StartUp.MyTopForm.LineMenu.Image
                CurveMenu.Image = StartUp.MyTopForm.CurveMenu.Image
                LineColumnMenu.Image = StartUp.MyTopForm.LineColumnMenu.Image
                CurveColumnMenu.Image = StartUp.MyTopForm.CurveColumnMenu.Image
                If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then SnapMenu.Image = StartUp.MyTopForm.SnapOnIconMenu.Image Else SnapMenu.Image = StartUp.MyTopForm.SnapOffIconMenu.Image
                DeleteLastPointMenu.Image = StartUp.MyTopForm.DeletePointIconMenuItem.Image
                EndDrawingMenu.Image = StartUp.MyTopForm.OKIconMenu.Image
                EndAndCreateAnotherMenu.Image = StartUp.MyTopForm.OKContinueIconMenu.Image

                ContinueDrawingMenu.Tag = 1
                LineMenu.Tag = 2
                CurveMenu.Tag = 3
                LineColumnMenu.Tag = 4
                CurveColumnMenu.Tag = 5
                SnapMenu.Tag = 6
                DeleteLastPointMenu.Tag = 7
                EndDrawingMenu.Tag = 8
                EndAndCreateAnotherMenu.Tag = 9

                AddHandler ContinueDrawingMenu.Click, AddressOf CreatingLineOrCurveColumnRightMouseClick
                AddHandler LineMenu.Click, AddressOf CreatingLineOrCurveColumnRightMouseClick
                AddHandler CurveMenu.Click, AddressOf CreatingLineOrCurveColumnRightMouseClick
                AddHandler LineColumnMenu.Click, AddressOf CreatingLineOrCurveColumnRightMouseClick
                AddHandler CurveColumnMenu.Click, AddressOf CreatingLineOrCurveColumnRightMouseClick
                AddHandler SnapMenu.Click, AddressOf CreatingLineOrCurveColumnRightMouseClick
                AddHandler DeleteLastPointMenu.Click, AddressOf CreatingLineOrCurveColumnRightMouseClick
                AddHandler EndDrawingMenu.Click, AddressOf CreatingLineOrCurveColumnRightMouseClick
                AddHandler EndAndCreateAnotherMenu.Click, AddressOf CreatingLineOrCurveColumnRightMouseClick
                AddHandler MyRightClickMenu.Closed, AddressOf DisposeRightClickMenu


                MyRightClickMenu.Show(New Point(StartUp.MyTopForm.Left + MouseX, StartUp.MyTopForm.Top + MouseY))

            ' A right-click ends start-path drawing. The mode goes back to Selecting, the drawn
            ' path replaces the matching section child of the selected graphic, the canvas is
            ' redrawn and then the section ordering dialog opens modally.
            Case "AddingSectionStartPath"
                If RightMousePanJustOccured = True Then Exit Select
                CurrentMode = "Selecting"
                AddStartPathGraphic()
                DrawJustObjects(False)
                EditingSectionOrders = True
                SectionSorting.ShowDialog()
            ' A right-click ends anchor placement. Every point drawn into MyCurrentGraphObject is
            ' appended to JumpAnchorPoints of the first selected graphic only, because of the Exit
            ' For. Existing anchors are kept, not replaced.
            Case "AddingJumpAnchorPoints"
                If RightMousePanJustOccured = True Then Exit Select
                CurrentMode = "Selecting"
                For Each grahic As GraphicOject In MyGraphicObjects
                    If grahic.Selected = True Then
                        For i = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                            grahic.JumpAnchorPoints.Add(New PointF(MyCurrentGraphObject.PathPoints.Item(i).X, MyCurrentGraphObject.PathPoints.Item(i).Y))
                        Next
                        ' Both flags are set so the selected graphic rebuilds its path and
                        ' stitches with the new anchors before the redraw and the jumps dialog.
                        grahic.PathNeedsUpdate = True
                        grahic.StichesNeedUpdate = True
                        Exit For
                    End If
                Next
                DrawJustObjects(True)
                EditJumpsForm.ShowDialog()

            ' Selecting and any mode string not named above end up here.
            Case Else
                '"Selecting
                Dim MyRightClickMenu As New ContextMenuStrip
                ' ShowMenu records whether any item was added. With no satin point selected and a
                ' pan just finished, the menu stays empty and is disposed without being shown.
                Dim ShowMenu As Boolean = False
                If ManualSatinPointSelected = True Then
                    Dim PathPointMenu As ToolStripItem = MyRightClickMenu.Items.Add("Path Point")
                    Dim InsideSatinMenu As ToolStripItem = MyRightClickMenu.Items.Add("Inside Satin Point")
                    Dim OutsideSatinMenu As ToolStripItem = MyRightClickMenu.Items.Add("Outside Satin Point")
                    ' Tags 1 to 3 are reserved for the satin items, which is why the general items
                    ' below start at 4.
                    PathPointMenu.Tag = 1
                    InsideSatinMenu.Tag = 2
                    OutsideSatinMenu.Tag = 3

                    AddHandler PathPointMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler InsideSatinMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler OutsideSatinMenu.Click, AddressOf HandleRightMouseClick
                    ShowMenu = True
                End If
                ' The general selecting items are added only when the release did not end a pan.
                ' The satin items above do not depend on this check.
                If RightMousePanJustOccured = False Then
                    Dim SnapMenuTooltip As String
                    If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then
                        SnapMenuTooltip = "Turn Snap Off                           Shift+S"
                    Else
                        SnapMenuTooltip = "Turn Snap On                            Shift+S"
                    End If

                    Dim UnselectAllMenu As ToolStripItem = MyRightClickMenu.Items.Add("Unselect All                              Ctrl+Shift+A")
                    Dim SelectAllMenu As ToolStripItem = MyRightClickMenu.Items.Add("Select All                                   Ctrl+A")
                    Dim UnselectCurveMenu As ToolStripItem = MyRightClickMenu.Items.Add("Unselect Curve                         Shift+A")
                    Dim SelectCurveMenu As ToolStripItem = MyRightClickMenu.Items.Add("Select Curve                             A")
                    Dim EditPointsMenu As ToolStripItem = MyRightClickMenu.Items.Add("Edit Points                                E")
                    Dim MoveMenu As ToolStripItem = MyRightClickMenu.Items.Add("Move                                         M")
                    Dim ScaleMenu As ToolStripItem = MyRightClickMenu.Items.Add("Scale Using Two Points           S")
                    Dim AlignPointXYMenu As ToolStripItem = MyRightClickMenu.Items.Add("Align Point XY")
                    Dim AlignCurveXYMenu As ToolStripItem = MyRightClickMenu.Items.Add("Align Curves XY")
                    Dim AlignCurveToGridMenu As ToolStripItem = MyRightClickMenu.Items.Add("Align Curve XY To grid           G")
                    Dim DeleteLineOrCurveBeforeMenu As ToolStripItem = MyRightClickMenu.Items.Add("Delete Line Or Curve Before   D")
                    Dim AddLineBeforeMenu As ToolStripItem = MyRightClickMenu.Items.Add("Add Line Before                        Insert+L")
                    Dim AddCurveBeforeMenu As ToolStripItem = MyRightClickMenu.Items.Add("Add Curve Before                     Insert+C")
                    Dim RotateMenu As ToolStripItem = MyRightClickMenu.Items.Add("Rotate Using Two Points         R")
                    Dim SnapMenu As ToolStripItem = MyRightClickMenu.Items.Add(SnapMenuTooltip)
                    UnselectAllMenu.Image = StartUp.MyTopForm.UnSelectAllMenuItem.Image
                    SelectAllMenu.Image = StartUp.MyTopForm.SelectAllMenuItem.Image
                    UnselectCurveMenu.Image = StartUp.MyTopForm.UnselectMenu.Image
                    SelectCurveMenu.Image = StartUp.MyTopForm.SelectMenu.Image
                    EditPointsMenu.Image = StartUp.MyTopForm.ModifyPointsMenu.Image
                    MoveMenu.Image = StartUp.MyTopForm.MoveGraphicMenu.Image
                    ScaleMenu.Image = StartUp.MyTopForm.ScaleUsingTwoPointsMenu.Image
                    AlignPointXYMenu.Image = StartUp.MyTopForm.AlignPointXYMenu.Image
                    AlignCurveXYMenu.Image = StartUp.MyTopForm.AlignCurvesXYMenu.Image
                    AlignCurveToGridMenu.Image = StartUp.MyTopForm.AlignCurveToGridMenu.Image
                    DeleteLineOrCurveBeforeMenu.Image = StartUp.MyTopForm.DeleteLineOrCurveBeforeMenu.Image
                    AddLineBeforeMenu.Image = StartUp.MyTopForm.AddLineBeforeMenu.Image
                    AddCurveBeforeMenu.Image = StartUp.MyTopForm.AddCurveBeforeMenu.Image
                    RotateMenu.Image = StartUp.MyTopForm.FreeRotateMenu.Image
                    If StartUp.MyTopForm.SnapToHoopMenu.Checked = True Then SnapMenu.Image = StartUp.MyTopForm.SnapOnIconMenu.Image Else SnapMenu.Image = StartUp.MyTopForm.SnapOffIconMenu.Image
                    ' Tags 4 to 18 stay the same whether or not the satin items were added, so
                    ' HandleRightMouseClick can read one fixed numbering. For example, Move is
                    ' always 9.
                    UnselectAllMenu.Tag = 4
                    SelectAllMenu.Tag = 5
                    UnselectCurveMenu.Tag = 6
                    SelectCurveMenu.Tag = 7
                    EditPointsMenu.Tag = 8
                    MoveMenu.Tag = 9
                    ScaleMenu.Tag = 10
                    AlignPointXYMenu.Tag = 11
                    AlignCurveXYMenu.Tag = 12
                    AlignCurveToGridMenu.Tag = 13
                    DeleteLineOrCurveBeforeMenu.Tag = 14
                    AddLineBeforeMenu.Tag = 15
                    AddCurveBeforeMenu.Tag = 16
                    RotateMenu.Tag = 17
                    SnapMenu.Tag = 18
                    AddHandler UnselectAllMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler SelectAllMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler UnselectCurveMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler SelectCurveMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler EditPointsMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler MoveMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler ScaleMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler AlignPointXYMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler AlignCurveXYMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler AlignCurveToGridMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler DeleteLineOrCurveBeforeMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler AddLineBeforeMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler AddCurveBeforeMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler RotateMenu.Click, AddressOf HandleRightMouseClick
                    AddHandler SnapMenu.Click, AddressOf HandleRightMouseClick
                    ShowMenu = True
                End If
                If ShowMenu = True Then
                    AddHandler MyRightClickMenu.Closed, AddressOf DisposeRightClickMenu
                    MyRightClickMenu.Show(New Point(StartUp.MyTopForm.Left + MouseX, StartUp.MyTopForm.Top + MouseY))
                Else
                    ' An empty menu was never shown and so never gets a Closed event, so it is
                    ' disposed here directly.
                    MyRightClickMenu.Dispose()
                End If

        End Select
        ' Reached after every branch, including the early Exit Select exits, so the pan flag never
        ' lasts past one release.
        RightMousePanJustOccured = False
    End Sub

    ''' <summary>
    ''' The Closed handler is removed first so the closed menu no longer points back to this
    ''' control. Dispose is then queued with BeginInvoke, which runs it in a later message and not
    ''' while the menu is still handling its own close and any item Click that came with it.
    ''' </summary>
    Private Sub DisposeRightClickMenu(sender As Object, e As ToolStripDropDownClosedEventArgs)
        Dim ClosedMenu As ContextMenuStrip = DirectCast(sender, ContextMenuStrip)
        RemoveHandler ClosedMenu.Closed, AddressOf DisposeRightClickMenu
        Me.BeginInvoke(New MethodInvoker(AddressOf ClosedMenu.Dispose))
    End Sub

#End Region

#Region "Creating a Line or Curve"
    ''' <summary>
    ''' Sets the mode so the next right release goes to the AddingSectionStartPath branch. It stamps
    ''' the new graph object with the section ID that AddStartPathGraphic later uses to find which
    ''' child to replace.
    ''' </summary>
    Public Sub InitateStartPathDrawing(MySectionID As Int32)
        CurrentMode = "AddingSectionStartPath"
        Me.CreateNewGraphObject()
        MyCurrentGraphObject.SectionID = MySectionID
    End Sub
    ''' <summary>
    ''' Works only on the first selected graphic and returns after it. Inside it, the first child
    ''' whose SectionID equals the current object's ID is replaced by a copy set up as a single
    ''' as-drawn start path with stitch length 25. If no child matches, nothing is replaced, but the
    ''' graphic is still marked for path and stitch rebuild.
    ''' </summary>
    Public Sub AddStartPathGraphic()
        For Each graphic As GraphicOject In MyGraphicObjects
            If graphic.Selected = True Then
                For i = 0 To graphic.ChildGraphic.Count - 1
                    If graphic.ChildGraphic(i).SectionID = MyCurrentGraphObject.SectionID Then
                        graphic.ChildGraphic(i) = CopyClasses.CopyClass(MyCurrentGraphObject)
                        graphic.ChildGraphic(i).InitializeNonSerialiableComponents()
                        graphic.ChildGraphic(i).TypeOfStichLine = "AsDrawnSingle"
                        graphic.ChildGraphic(i).StichLength = 25
                        graphic.ChildGraphic(i).IsSectionStartPath = True
                        Exit For
                    End If
                Next
                graphic.PathNeedsUpdate = True
                graphic.StichesNeedUpdate = True
                Return
            End If
        Next
    End Sub
    ''' <summary>
    ''' This overload does the same child replacement on the graphic it is given, but it does not
    ''' set PathNeedsUpdate or StichesNeedUpdate, so the caller must mark the graphic for rebuild.
    ''' </summary>
    Public Sub AddStartPathGraphic(ByRef Graphic As GraphicOject)

        For i = 0 To Graphic.ChildGraphic.Count - 1
            If Graphic.ChildGraphic(i).SectionID = MyCurrentGraphObject.SectionID Then
                Graphic.ChildGraphic(i) = CopyClasses.CopyClass(MyCurrentGraphObject)
                Graphic.ChildGraphic(i).InitializeNonSerialiableComponents()
                Graphic.ChildGraphic(i).TypeOfStichLine = "AsDrawnSingle"
                Graphic.ChildGraphic(i).StichLength = 25
                Graphic.ChildGraphic(i).IsSectionStartPath = True
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' sender.Tag is read late-bound and compared with the integer Tags set in RightMouseUp. In
    ''' Freehand mode the current freehand graphic is committed with DoneDrawingAddGraphicToList
    ''' before switching tool. In Creating mode the top form's mode method is called directly. The
    ''' canvas is redrawn after every choice, including Continue Drawing.
    ''' </summary>
    Public Sub CreatingLineOrCurveRightMouseClick(sender As Object, e As System.EventArgs)
        Select Case sender.Tag
            Case 1
                'Continue drawing Do nothing just close me
            Case 2
                If CurrentMode = "Freehand" Then StartUp.MyTopForm.DoneDrawingAddGraphicToList()
                StartUp.MyTopForm.LineButtonMode()
            Case 3
                If CurrentMode = "Freehand" Then StartUp.MyTopForm.DoneDrawingAddGraphicToList()
                StartUp.MyTopForm.CurveButtonMode()
            Case 4
                If CurrentMode = "Freehand" Then StartUp.MyTopForm.DoneDrawingAddGraphicToList()
                StartUp.MyTopForm.LineColumnButtonMode()
            Case 5
                If CurrentMode = "Freehand" Then StartUp.MyTopForm.DoneDrawingAddGraphicToList()
                StartUp.MyTopForm.CurveColumnButtonMode()
            Case 6
                StartUp.MyTopForm.ToggleSnap()
            Case 7
                Me.DeleteLastPointLineOrCurve()
            Case 8
                StartUp.MyTopForm.DoneDrawingAddGraphicToList()
            Case 9
                StartUp.MyTopForm.DoneAddgraphicToListAndStartANewGraphic()
        End Select
        Me.DrawJustObjects(False)
    End Sub
    ''' <summary>
    ''' Reads the point types from the end backwards, joining them into a string until it matches a
    ''' pattern. For example, if the last type is EndPoint the result is 0. If the last two types
    ''' read backwards are ControlPoint and EndPoint the result is 1. If they are ControlPoint,
    ''' ControlPoint and EndPoint the result is 2. The types are read before anything is removed.
    ''' </summary>
    Public Sub DeleteLastPointLineOrCurve()
        'find out if we delete a regular point a control point or an end point of curve
        'also note that we current biezer point so that the context menu buttons work
        Dim MyPointTypeString As String = ""
        ' If the list is empty, or no pattern forms, the loop ends without changing
        ' CurrentBiezerPoint0, and the previous value drives the steps below.
        For k = MyCurrentGraphObject.PointTypes.Count - 1 To 0 Step -1
            MyPointTypeString &= MyCurrentGraphObject.PointTypes.Item(k)
            If MyPointTypeString = "EndPointControlPointControlPointEndPoint" Then
                CurrentBiezerPoint0 = 3
                Exit For
            ElseIf MyPointTypeString = "ControlPointControlPointEndPoint" Then
                CurrentBiezerPoint0 = 2
                Exit For
            ElseIf MyPointTypeString = "ControlPointEndPoint" Then
                CurrentBiezerPoint0 = 1
                Exit For
            ElseIf MyPointTypeString = "EndPoint" Then
                CurrentBiezerPoint0 = 0
                Exit For
            End If
        Next
        ' The last path point and its type are removed together, so the two lists stay the same
        ' length. On an empty list RemoveAt throws, the Catch ignores it, and nothing is deleted.
        Try
            MyCurrentGraphObject.PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
            MyCurrentGraphObject.PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)
        Catch ex As Exception

        End Try
        'reload ColumnPoints0   
        Try
            ' The points are read after removal. Case 0 (an end point was removed) loads the last
            ' three remaining points. Case 1 loads the last remaining point. Case 2 loads the last
            ' two. Case 3 leaves ColumnPoints0 as it is. If there are too few points, for example
            ' two left in case 0, the index -1 throws after Clear, the Catch ignores it, and
            ' ColumnPoints0 stays empty.
            Select Case CurrentBiezerPoint0
                Case 0
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 3))
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 1
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 2
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
            End Select
        Catch ex As Exception

        End Try


        ' The status bar shows the first curve-creation instruction for results 0 and 3, and the
        ' second instruction for results 1 and 2.
        Select Case CurrentBiezerPoint0
            Case 0, 3
                StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.CurveCreateStep1
            Case 1, 2
                StartUp.MyTopForm.InstructionStatusBar.Text = My.Resources.CurveCreateStep2
        End Select
    End Sub


    ''' <summary>
    ''' Matches CreatingLineOrCurveRightMouseClick case for case, except that Tag 7 calls
    ''' DeleteLastPointLineOrCurveColumn. The same Tag numbers 1 to 9 set in the CreatingColumn menu
    ''' must be kept in step with these Case values.
    ''' </summary>
    Public Sub CreatingLineOrCurveColumnRightMouseClick(sender As Object, e As System.EventArgs)
        Select Case sender.Tag
            Case 1
                'Continue drawing Do nothing just close me
            Case 2
                If CurrentMode = "Freehand" Then StartUp.MyTopForm.DoneDrawingAddGraphicToList()
                StartUp.MyTopForm.LineButtonMode()
            Case 3
                If CurrentMode = "Freehand" Then StartUp.MyTopForm.DoneDrawingAddGraphicToList()
                StartUp.MyTopForm.CurveButtonMode()
            Case 4
                If CurrentMode = "Freehand" Then StartUp.MyTopForm.DoneDrawingAddGraphicToList()
                StartUp.MyTopForm.LineColumnButtonMode()
            Case 5
                If CurrentMode = "Freehand" Then StartUp.MyTopForm.DoneDrawingAddGraphicToList()
                StartUp.MyTopForm.CurveColumnButtonMode()
            Case 6
                StartUp.MyTopForm.ToggleSnap()
            Case 7
                Me.DeleteLastPointLineOrCurveColumn()
            Case 8
                StartUp.MyTopForm.DoneDrawingAddGraphicToList()
            Case 9
                StartUp.MyTopForm.DoneAddgraphicToListAndStartANewGraphic()
        End Select
        Me.DrawJustObjects(False)
    End Sub

#End Region


End Class
End Namespace
