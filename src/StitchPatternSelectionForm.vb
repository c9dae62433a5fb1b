' Lets the user pick a stitch pattern file, either through the embedded StitchPatternControl or a
' file browser, and passes the chosen path to the current document's canvas when the form closes.
' The window position is read from MyTopForm at load and written back at close, so the dialog
' reopens where it was left. The control is filled once the form is shown, and again after a
' rebuild clears the cached image lists. Its invalidations copy its file name into the text box.
Namespace QuadaFen
Public Class StitchPatternSelectionForm

    Private LoadedDialog As Boolean = False
    Private Sub VisualFileSelectionForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Left = MyTopForm.EditPatternPointsDialogLeft
        Me.Top = MyTopForm.EditPatternPointsDialogTop
        ' LoadedDialog is handed to the control here and read back from it when the form closes.
        StitchPatternControl.LoadedDialog = LoadedDialog
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Dim FileDialog As New OpenFileDialog()
        FileDialog.Title = "Open stitch pattern files"
        FileDialog.Filter = "Stitch Pattern files (*.stipat)|*.stipat"
        FileDialog.InitialDirectory = CommonApplicationDataFolderLocation & "\StitchPatterns"
        If FileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FileNameTextBox.Text = FileDialog.FileName
            StitchPatternControl.UpdateDesign(FileNameTextBox.Text)
        End If
    End Sub

    Private Sub RebuildListButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RebuildListButton.Click
        Dim SelOption As MsgBoxResult = MsgBox("This is a long process are you sure.", MsgBoxStyle.YesNo)
        If SelOption <> MsgBoxResult.Yes Then Exit Sub
        ' Both image lists are emptied together before UpdateDialog, so the control starts again
        ' from empty lists.
        AppSettings.StitchPatternImage.Clear()
        AppSettings.StitchPatternImageName.Clear()

        StitchPatternControl.UpdateDialog()
    End Sub

    ''' <summary>
    ''' Runs however the form is closed, including through the OK button, so the path and position
    ''' are saved each time.
    ''' </summary>
    Private Sub VisualFileSelectionForm_Closed(sender As Object, e As System.EventArgs) Handles Me.Closed
        MyTopForm.EditPatternPointsDialogLeft = Me.Left
        MyTopForm.EditPatternPointsDialogTop = Me.Top
        MyNewCurrentDocument.MyCanvasControl.FileNameFromDialog = FileNameTextBox.Text
        LoadedDialog = StitchPatternControl.LoadedDialog
        MyTopForm.Unset3DView()
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub OKButton_Click(sender As System.Object, e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub VisualFileSelectionForm_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        StitchPatternControl.UpdateDialog()
    End Sub

    Private Sub FontSelectionControl_Invalidated(sender As Object, e As System.Windows.Forms.InvalidateEventArgs) Handles StitchPatternControl.Invalidated
        ' Keeps the text box in step with whatever the control last selected.
        FileNameTextBox.Text = StitchPatternControl.FileNameTextBox
    End Sub


    Private Sub Me_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' Redraw exceptions are caught and ignored, so moving or resizing the dialog does not
        ' raise an error.
        Try
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Me_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
