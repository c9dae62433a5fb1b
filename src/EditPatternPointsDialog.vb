' Shows the stitch points of every graphic object as black cells on a grid sized from the first
' object, lets the user toggle cells by clicking, and writes the result back when Update is
' pressed. Load paints the cells through PointCell, CellMouseUp flips one cell between black and
' white, and UpdateButton_Click rebuilds each object's point list from the black cells. Auto and
' Manual close the dialog with Yes and No. The window position is kept in MyTopForm between
' openings.
Option Strict On
Namespace QuadaFen
Public Class EditPatternPointsDialog

    Private Sub AutoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoButton.Click

        ' Yes marks the automatic choice, while ManualButton returns No, so the caller can tell
        ' them apart.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()

    End Sub

    Private Sub ManualButton_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualButton.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()

    End Sub

    Private Sub EditPatternPointsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.FillPointsDataGridView.Columns.Clear()
        Me.FillPointsDataGridView.Rows.Clear()

        ' Only object 0 sets the grid size, and MyGraphicObjects(0) must exist. Points of any
        ' object that fall outside this grid are clamped by PointCell onto border cells.
        Me.FillPointsDataGridView.ColumnCount = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(0).ProgWidth
        Me.FillPointsDataGridView.RowCount = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(0).ProgHeight

        ' Restores the position saved in FormClosed. Setting Left and Top here also raises Move
        ' and its canvas redraw.
        Me.Left = MyTopForm.EditPatternPointsDialogLeft
        Me.Top = MyTopForm.EditPatternPointsDialogTop

        Dim i As Integer = 0

        ' Ten-pixel rows and columns make each cell a small square.
        For i = 0 To Me.FillPointsDataGridView.Rows.Count - 1
            Me.FillPointsDataGridView.Rows.Item(i).Height = 10
        Next

        Dim c As Integer = 0

        For c = 0 To Me.FillPointsDataGridView.Columns.Count - 1
            Me.FillPointsDataGridView.Columns.Item(c).Width = 10
        Next

        ' Painting must follow the sizing, since PointCell clamps against ColumnCount and
        ' RowCount. On a 20 by 15 grid, point (25.4, -3) lands on cell (19, 0).
        For Each MyObject As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects

            For Each MyPoint As PointF In MyObject.StichObjectPoints

                Dim Cell As System.Drawing.Point = PointCell(MyPoint)

                Me.FillPointsDataGridView.Item(Cell.X, Cell.Y).Style.BackColor = System.Drawing.Color.Black

            Next

        Next

        Me.FillPointsDataGridView.ClearSelection()

    End Sub

    Private Sub FillPointsDataGridView_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FillPointsDataGridView.CellMouseUp

        Try

            ' A new cell has no back colour set, so it is not Black and the first click turns it
            ' black. Header clicks give index -1, and the Item lookup then throws, which the empty
            ' Catch swallows.
            If Me.FillPointsDataGridView.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = System.Drawing.Color.Black Then

                Me.FillPointsDataGridView.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = System.Drawing.Color.White

            Else

                Me.FillPointsDataGridView.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = System.Drawing.Color.Black

            End If

            ' Clearing the selection lets the clicked cell show its new colour instead of the
            ' selection highlight.
            Me.FillPointsDataGridView.ClearSelection()

        Catch ex As Exception

        End Try


    End Sub

    Private Sub UpdateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateButton.Click

        ' Records the cells claimed by existing points, so the grid scan below adds only cells
        ' that no object held.
        Dim KeptCells As New System.Collections.Generic.List(Of System.Drawing.Point)

        For Each MyObject As GraphicOject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects

            ' The copy is taken before Clear, because the loop below reads the old points while
            ' the live list is rebuilt.
            Dim OldPoints As New System.Collections.Generic.List(Of PointF)(MyObject.StichObjectPoints)

            With MyObject

                ' Every object is cleared and then keeps, as their cells, only the points whose
                ' cells are still black in the grid.
                .StichObjectPoints.Clear()
                .FillState = "Manual"
                .StichesNeedUpdate = True


            End With

            For Each MyPoint As PointF In OldPoints

                Dim Cell As System.Drawing.Point = PointCell(MyPoint)

                If Me.FillPointsDataGridView.Item(Cell.X, Cell.Y).Style.BackColor = System.Drawing.Color.Black Then
                    ' The point is stored as its cell coordinates rather than its original values,
                    ' so (3.6, 7.2) becomes (4, 7). Two old points in one cell are both kept.
                    MyObject.StichObjectPoints.Add(New PointF(Cell.X, Cell.Y))
                    KeptCells.Add(Cell)
                End If

            Next

        Next

        For r As Integer = 0 To Me.FillPointsDataGridView.Rows.Count - 1

            For c As Integer = 0 To Me.FillPointsDataGridView.Columns.Count - 1

                If Me.FillPointsDataGridView.Item(c, r).Style.BackColor = System.Drawing.Color.Black AndAlso Not KeptCells.Contains(New System.Drawing.Point(c, r)) Then

                    ' Black cells not held by any object are written to the first object. The
                    ' column is X and the row is Y.
                    MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(0).StichObjectPoints.Add(New PointF(CSng(c), CSng(r)))

                End If

            Next

        Next

        ' Redraws the canvas so the rebuilt point lists appear.
        MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)

    End Sub

    ''' <summary>
    ''' The grid cell of a point: CInt rounds to the nearest integer, with halves going to even
    ''' (2.5 gives 2), and points past the grid edge are clamped onto the border cell.
    ''' </summary>
    Private Function PointCell(ByVal MyPoint As PointF) As System.Drawing.Point

        Dim CellX As Integer = Math.Min(Math.Max(CInt(MyPoint.X), 0), Me.FillPointsDataGridView.ColumnCount - 1)
        Dim CellY As Integer = Math.Min(Math.Max(CInt(MyPoint.Y), 0), Me.FillPointsDataGridView.RowCount - 1)
        Return New System.Drawing.Point(CellX, CellY)

    End Function

    Private Sub EditPatternPointsDialog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed


        ' Saved for the next Load to restore.
        MyTopForm.EditPatternPointsDialogLeft = Me.Left
        MyTopForm.EditPatternPointsDialogTop = Me.Top

    End Sub

    Private Sub EditPatternPointsDialog_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move

        MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)

    End Sub

End Class
End Namespace
