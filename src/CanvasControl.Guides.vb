Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl

#Region "Guides"
    ' Drawn over the graphics: the quick-edit box, the stitch guide marker and the ruler, each while its menu item is checked.
    Private Sub DrawGuides(ByVal Gr As Graphics, ByVal DrawControlPoints As Boolean)
        If StartUp.MyTopForm.QuickEditBoxMenu.Checked And DrawControlPoints Then
            ' The box of the first selected graphic (of every one with ShowQuickEditBoxAllSelected) and its eight handles.
            For Each G In MyGraphicObjects.Where(Function(X) X.Selected And X.BoundingBoxHandlePath.Count = 8).Take(If(AppSettings.Defaults.ShowQuickEditBoxAllSelected, MyGraphicObjects.Count, 1))
                Dim A = G.BoundingBoxHandlePath(0).GetBounds, B = G.BoundingBoxHandlePath(7).GetBounds
                Gr.DrawRectangle(New Pen(Color.Gray) With {.DashStyle = Drawing2D.DashStyle.Dash}, A.X + A.Width / 2, A.Y + A.Height / 2, B.X - A.X, B.Y - A.Y)
                For Each H In G.BoundingBoxHandlePath
                    Gr.DrawPath(Pens.Black, H)
                Next
            Next
        End If
        Dim M As PointF
        If StartUp.MyTopForm.StitchDistanceGuideMarkerMenu.Checked AndAlso GuideMarkerPoint(M) Then
            Gr.DrawEllipse(Pens.Red, CanvasStartX + M.X * CurrentZoomValue - 4, CanvasStartY + M.Y * CurrentZoomValue - 4, 8, 8)
        End If
        If StartUp.MyTopForm.RulerMenu.Checked Then DrawRuler(Gr)
    End Sub

    ''' <summary>
    ''' The point at the stitch guide distance (design units, the graphic's hoop setting, else the
    ''' program default) from the last point of the graphic being drawn toward the mouse.
    ''' </summary>
    Private Function GuideMarkerPoint(ByRef M As PointF) As Boolean
        If Not IsCreating() OrElse MyCurrentGraphObject.PathPoints.Count = 0 Then Return False
        Dim D As Single = If(MyCurrentGraphObject.MultiHoop.Count > 0, MyCurrentGraphObject.MultiHoop(0).StitchDistanceGuideMarker, 0)
        If D <= 0 Then D = AppSettings.Defaults.StitchDistanceGuideMarker
        Dim P As PointF = MyCurrentGraphObject.PathPoints.Last, Q As PointF = CurrentTransformedMousePoint
        Dim L As Single = Distance(P, Q)
        If D <= 0 Or L = 0 Then Return False
        M = New PointF(P.X + (Q.X - P.X) * D / L, P.Y + (Q.Y - P.Y) * D / L)
        Return True
    End Function

    ' Design units per grid unit: a millimetre, or an inch when Units = 1 (zero grid settings get their defaults first).
    Private Function GridUnit() As Single
        MakeSureAppSettingsAreNotZero()
        Return If(AppSettings.Grid.Units = 1, 254, 10)
    End Function

    ' Ticks at the grid's minor and major divisions (mm or inch) from the design origin, major ones numbered; Y counts upwards.
    Private Sub DrawRuler(ByVal Gr As Graphics)
        Dim U As Single = GridUnit() * CurrentZoomValue, W = ClientSize.Width, H = ClientSize.Height
        Dim F As New Font(Font.FontFamily, 6)
        Gr.FillRectangle(Brushes.WhiteSmoke, 0, 0, W, 20)
        Gr.FillRectangle(Brushes.WhiteSmoke, 0, 0, 20, H)
        For Each D In {AppSettings.Grid.MinorDivision, AppSettings.Grid.MajorDivision}
            Dim S As Single = D * U, Major As Boolean = D = AppSettings.Grid.MajorDivision, T As Integer = If(Major, 0, 15)
            If S < 3 Then Continue For
            For k = CInt(Math.Ceiling((20 - CanvasStartX) / S)) To CInt(Math.Floor((W - CanvasStartX) / S))
                Gr.DrawLine(Pens.Black, CanvasStartX + k * S, T, CanvasStartX + k * S, 20)
                If Major Then Gr.DrawString(CStr(k * D), F, Brushes.Black, CanvasStartX + k * S + 1, 0)
            Next
            For k = CInt(Math.Ceiling((20 - CanvasStartY) / S)) To CInt(Math.Floor((H - CanvasStartY) / S))
                Gr.DrawLine(Pens.Black, T, CanvasStartY + k * S, 20, CanvasStartY + k * S)
                If Major Then Gr.DrawString(CStr(-k * D), F, Brushes.Black, 0, CanvasStartY + k * S + 1)
            Next
        Next
    End Sub
#End Region

End Class
End Namespace
