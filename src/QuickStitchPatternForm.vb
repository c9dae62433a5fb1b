' Assigns a stitch pattern file to the selected canvas objects. On load, the dialog takes its
' position from the top form, passes its LoadedDialog flag to the pattern control, and shows the
' pattern file of the first selected object. On close, it saves its position and reads the flag
' back. If a file is set, it gives every selected object the stitch-pattern type and that file and
' marks each one for rebuilding. It then unsets the 3D view in every case. A button reverses the
' point order of each selected object and refreshes the pattern preview.
Namespace QuadaFen
Public Class QuickStitchPatternForm

    Private LoadedDialog As Boolean
    Private Sub VisualLetteringSelectionForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.Left = StartUp.MyTopForm.EditPatternPointsDialogLeft
        Me.Top = StartUp.MyTopForm.EditPatternPointsDialogTop

        Me.StitchPatternControl.LoadedDialog = LoadedDialog

        For Each item In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            If item.Selected Then
                ' Only the first selected object sets the starting file; the chosen file is later
                ' applied to all selected objects.
                Me.StitchPatternControl.FileNameTextBox = item.StitchPatternFilename
                Exit For
            End If
        Next


    End Sub

    Private Sub VisualLetteringSelectionForm_Closed(sender As Object, e As System.EventArgs) Handles MyBase.Closed
        StartUp.MyTopForm.EditPatternPointsDialogLeft = Me.Left
        StartUp.MyTopForm.EditPatternPointsDialogTop = Me.Top

        LoadedDialog = Me.StitchPatternControl.LoadedDialog

        ' With no file set, the objects stay unchanged, but Unset3DView below still runs.
        If Me.StitchPatternControl.FileNameTextBox <> "" Then
            For Each item In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If item.Selected Then
                    StartUp.MyNewCurrentDocument.UpdateStitchType(item, "StitchPattern")
                    item.StitchPatternFilename = Me.StitchPatternControl.FileNameTextBox

                    item.PathNeedsUpdate = True
                    item.StichesNeedUpdate = True
                End If
            Next
        End If
        StartUp.MyTopForm.Unset3DView()

        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub OKButton_Click(sender As System.Object, e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub VisualLetteringSelectionForm_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Me.StitchPatternControl.UpdateDialog()
        

    End Sub


    Private Sub ReversePointOrderButton_Click(sender As System.Object, e As System.EventArgs) Handles ReversePointOrderButton.Click


        ' The loop uses an index because ReversePointOrder takes a position. An empty list gives
        ' an upper bound of -1, so the loop body never runs.
        Dim ItemCount As Int32 = StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count - 1
        For Index As Int32 = 0 To ItemCount
            If StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(Index).Selected Then

                StartUp.MyNewCurrentDocument.MyCanvasControl.ReversePointOrder(Index)

            End If
        Next
        ' The preview is redrawn with the current file so that it shows the reversed point order.
        Me.StitchPatternControl.UpdateDesign(Me.StitchPatternControl.FileNameTextBox)

    End Sub

    Private Sub Me_Move(sender As System.Object, e As System.EventArgs) Handles MyBase.Move
        ' Redraw errors are discarded so moving the dialog never raises an exception.
        Try
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Me_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize
        Try
            StartUp.MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
