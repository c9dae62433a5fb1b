Namespace QuadaFen
Partial Public Class TopForm

    ' Insert and End are held for the Insert+L/C and End+L/C shortcuts.
    Private InsertKeyDown, EndKeyDown As Boolean

    ''' <summary>
    ''' The single-key shortcuts the menus show, while the canvas has the focus (so typing in a text
    ''' box or the property grid is left alone). Each runs the code of its menu item; held Ctrl and
    ''' 1-4 go to the canvas key state.
    ''' </summary>
    Private Sub TopForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' With no document there is no canvas to send keys to, and the Insert, End and Ctrl state
        ' is not tracked either.
        If IsNothing(MyNewCurrentDocument) Then Exit Sub
        Dim Canvas As CanvasControl = MyNewCurrentDocument.MyCanvasControl
        ' Modifier tracking runs before the focus test. Ctrl, Insert and End presses are therefore
        ' recorded even when the canvas lacks focus, which keeps them in step with TopForm_KeyUp.
        Select Case e.KeyCode
            Case Keys.ControlKey
                Canvas.SetControlKey(True)
            Case Keys.Insert
                InsertKeyDown = True
            Case Keys.End
                EndKeyDown = True
        End Select
        ' Keys pressed with Ctrl or Alt are left to menu accelerators. e.Handled stays False for
        ' them, so they pass on.
        If Not Canvas.IsInCanvasControl Or e.Control Or e.Alt Then Exit Sub
        Dim Item As Object = Nothing
        Select Case e.KeyCode
            Case Keys.L
                ' Insert held wins over End held, which wins over Shift. For example,
                ' Insert+Shift+L picks AddLineBeforeMenu. CObj gives the nested If expressions a
                ' common Object type.
                Item = If(InsertKeyDown, AddLineBeforeMenu, If(EndKeyDown, AddLineAfterMenu, If(e.Shift, CObj(LineColumnMenu), LineMenu)))
            Case Keys.C
                Item = If(InsertKeyDown, AddCurveBeforeMenu, If(EndKeyDown, AddCurveAfterMenu, If(e.Shift, CObj(CurveColumnMenu), CurveMenu)))
            Case Keys.Space
                ' Space swaps line and curve within the same family, plain or column. When none of
                ' the four is checked, Item stays Nothing and the key is only marked handled.
                Item = If(LineMenu.Checked, CurveMenu, If(CurveMenu.Checked, LineMenu, If(LineColumnMenu.Checked, CObj(CurveColumnMenu), If(CurveColumnMenu.Checked, LineColumnMenu, Nothing))))
            Case Keys.S
                Item = If(e.Shift, SnapToHoopMenu, ScaleUsingTwoPointsMenu)
            Case Keys.A
                Item = If(e.Shift, CObj(UnselectMenu), SelectMenu)
            Case Keys.E
                Item = ModifyPointsMenu
            Case Keys.M
                Item = MoveGraphicMenu
            Case Keys.R
                Item = FreeRotateMenu
            Case Keys.X
                Item = If(e.Shift, AlignCurvesXMenu, AlignPointXMenu)
            Case Keys.Y
                Item = If(e.Shift, AlignCurvesYMenu, AlignPointYMenu)
            Case Keys.U
                Item = If(e.Shift, AlignCurvesXYMenu, AlignPointXYMenu)
            Case Keys.H
                Item = MakePointsHorizontalMenu
            Case Keys.V
                Item = MakePointsVerticalMenu
            Case Keys.W
                Item = If(e.Shift, MirrorPointInYMenu, MirrorPointInXMenu)
            Case Keys.J
                Item = If(e.Shift, SplitCurvesMenu, JoinCurvesMenu)
            Case Keys.O
                Item = ReversePointOrderMenu
            Case Keys.P
                Item = PanMenu
            Case Keys.G
                Item = AlignCurveToGridMenu
            Case Keys.OemSemicolon
                Item = FreeHandByLengthMenu
            Case Keys.Oemplus, Keys.Add
                Item = ZoomInMenu
            Case Keys.OemMinus, Keys.Subtract
                Item = ZoomOutMenu
            Case Keys.D
                ' While drawing, D deletes the last point as the tablet bar's button does.
                Item = If(Canvas.CurrentMode = "Creating" Or Canvas.CurrentMode = "CreatingColumn", DeleteLastPointButton, CObj(DeleteLineOrCurveBeforeMenu))
            Case Keys.Enter
                ' Enter applies the gathered spacing, else ends the drawing (Shift: and starts another).
                Select Case Canvas.CurrentMode
                    ' The spacing modes call the canvas directly and leave Item as Nothing, so
                    ' Enter in these modes does not end a drawing.
                    Case "SpacePointsEquallyVertically", "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth"
                        Canvas.SpacePointsEqually()
                    Case "SpaceCurveEquallyVertical", "SpaceCurveEquallyHorizontal", "SpaceCurveEquallyBoth"
                        Canvas.SpaceCurvesEqually()
                    Case Else
                        Item = If(e.Shift, OKContinueButton, OKButton)
                End Select
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                Item = If(e.KeyCode = Keys.Left, PanLeftButton, If(e.KeyCode = Keys.Right, PanRightButton, If(e.KeyCode = Keys.Up, PanUpButton, PanDownButton)))
            ' N is the offset from D0; for example D3 - D0 gives 3, so CallByName calls
            ' Canvas.Set3Key(True). ClearNumberKey(N) runs before that call.
            Case Keys.D1 To Keys.D4
                Dim N As Integer = e.KeyCode - Keys.D0
                ClearNumberKey(N)
                CallByName(Canvas, "Set" & N & "Key", CallType.Method, True)
            Case Else
                ' Unlisted keys exit before e.Handled is set, so they reach the focused control as
                ' usual.
                Exit Sub
        End Select
        ' PerformClick runs the item's own Click handler, so the checked state and canvas mode are
        ' set in the same place as for a mouse click.
        If Item IsNot Nothing Then Item.PerformClick()
        e.Handled = True
    End Sub

    ''' <summary>
    ''' KeyUp tracks the same keys but has no focus test, so a key released after focus moved still
    ''' clears its flag.
    ''' </summary>
    Private Sub TopForm_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        If IsNothing(MyNewCurrentDocument) Then Exit Sub
        Select Case e.KeyCode
            Case Keys.ControlKey
                MyNewCurrentDocument.MyCanvasControl.SetControlKey(False)
            Case Keys.Insert
                InsertKeyDown = False
            Case Keys.End
                EndKeyDown = False
            Case Keys.D1 To Keys.D4
                ' The subtraction binds tighter than &, so D2 builds "Set2Key" and calls it with
                ' False to release the key.
                CallByName(MyNewCurrentDocument.MyCanvasControl, "Set" & e.KeyCode - Keys.D0 & "Key", CallType.Method, False)
        End Select
    End Sub

End Class
End Namespace
