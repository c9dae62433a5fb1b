' Dialog for choosing a lettering file, either through a file browser or through
' FontSelectionControl, whose file name is copied back whenever the control is invalidated. On
' close, the chosen path goes to the current document's canvas control. The control's LoadedDialog
' flag is copied back into this form. The position is stored in MyTopForm's
' EditPatternPointsDialog fields, which the form also reads when it loads. Moving or resizing the
' dialog redraws the canvas objects.
Namespace QuadaFen
Public Class VisualLetteringSelectionForm
    Private Sub VisualLetteringSelectionForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The position comes from the same MyTopForm fields that the Closed handler writes, so the
        ' dialog reopens where it was last closed.
        Me.Left = MyTopForm.EditPatternPointsDialogLeft
        Me.Top = MyTopForm.EditPatternPointsDialogTop

        ' LoadedDialog is kept per form instance, so the control's flag carries over only while
        ' this instance is reused.
        FontSelectionControl.LoadedDialog = LoadedDialog
    End Sub

    Private LoadedDialog As Boolean

    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Dim Dialog As New OpenFileDialog
        Dialog.Title = "Open lettering files"
        Dialog.Filter = "Lettering files (*.ewlet)|*.ewlet"
        Dialog.InitialDirectory = CommonApplicationDataFolderLocation & "\Lettering"

        If Dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            FileNameTextBox.Text = Dialog.FileName
        End If
    End Sub

    Private Sub RebuildListButton_Click(sender As System.Object, e As System.EventArgs) Handles RebuildListButton.Click
        Dim MsgBoxResult As MsgBoxResult
        MsgBoxResult = MsgBox("This Is a Long process are you sure.", MsgBoxStyle.YesNo)

        If MsgBoxResult = vbYes Then
            ' Image and name lists are cleared together before the control refreshes.
            AppSettings.LetteringImage.Clear()
            AppSettings.LetteringImageName.Clear()
            FontSelectionControl.UpdateDialog()
        End If
    End Sub

    Private Sub VisualLetteringSelectionForm_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        MyTopForm.EditPatternPointsDialogLeft = Me.Left
        MyTopForm.EditPatternPointsDialogTop = Me.Top

        ' The canvas receives the text box contents even when nothing was chosen.
        MyNewCurrentDocument.MyCanvasControl.FileNameFromDialog = FileNameTextBox.Text
        LoadedDialog = FontSelectionControl.LoadedDialog

        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
    End Sub


    Private Sub OKButton_Click(sender As System.Object, e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub


    Private Sub VisualLetteringSelectionForm_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        FontSelectionControl.UpdateDialog()
    End Sub

    Private Sub FontSelectionControl_Invalidated(sender As Object, e As System.Windows.Forms.InvalidateEventArgs) Handles FontSelectionControl.Invalidated
        ' Invalidation is used as the signal that the control's file name may have changed.
        FileNameTextBox.Text = FontSelectionControl.FileNameTextBox
    End Sub

    Private Sub Me_Move(sender As Object, e As System.EventArgs) Handles MyBase.Move
        Try
            ' Errors from redrawing are ignored so that moving the dialog never raises one.
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Me_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        Try
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
