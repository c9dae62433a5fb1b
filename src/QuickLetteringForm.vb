' Edits the lettering of the selected canvas objects. On load, the dialog takes its position from
' the top form, passes its LoadedDialog flag to the font picker, and shows the text of the first
' selected object. On close, it saves its position and reads the flag back. If a font file was
' picked, it applies the lettering stitch type, font file, text and spacing to every selected
' object and marks each one for rebuilding. Moving or resizing the dialog redraws the canvas
' objects.
Namespace QuadaFen
Public Class QuickLetteringForm

    Private LoadedDialog As Boolean
    Private Sub VisualLetteringSelectionForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        
        Me.Left = StartUp.MyTopForm.EditPatternPointsDialogLeft
        Me.Top = StartUp.MyTopForm.EditPatternPointsDialogTop


        Me.FontSelectionControl.LoadedDialog = LoadedDialog

        ' Only the first selected object fills the text box, but on close the typed text goes to
        ' every selected object.
        For Each item In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            If item.Selected Then
                TextTextBox.Text = item.LetteringText
                Exit For
            End If
        Next


    End Sub

    Private Sub VisualLetteringSelectionForm_Closed(sender As Object, e As System.EventArgs) Handles MyBase.Closed
        StartUp.MyTopForm.EditPatternPointsDialogLeft = Me.Left
        StartUp.MyTopForm.EditPatternPointsDialogTop = Me.Top

        LoadedDialog = Me.FontSelectionControl.LoadedDialog

        ' An empty file name means no font was picked, so the selected objects keep their current
        ' settings.
        If Me.FontSelectionControl.FileNameTextBox <> "" Then

            For Each item In StartUp.MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
                If item.Selected Then
                    StartUp.MyNewCurrentDocument.UpdateStitchType(item, "Lettering")
                    item.LetteringFilename = Me.FontSelectionControl.FileNameTextBox
                    StartUp.MyNewCurrentDocument.UpdateLetteringFilename(item)
                    StartUp.MyNewCurrentDocument.AddLetterFile(item, TextTextBox.Text)
                    ' Val reads the leading number and gives 0 for text with none, so "12pt"
                    ' becomes 12; CInt then rounds to even, so "2.5" becomes 2.
                    item.TextSpacingValue = CInt(Val(SpacingTextBox.Text))
                    StartUp.MyNewCurrentDocument.UpdateSpacing(item)
                    item.PathNeedsUpdate = True
                    item.StichesNeedUpdate = True
                End If
            Next

        End If


        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub OKButton_Click(sender As System.Object, e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub VisualLetteringSelectionForm_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Me.FontSelectionControl.UpdateDialog()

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
