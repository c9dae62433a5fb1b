Namespace QuadaFen
''' <summary>
''' Jump stitches of the graphic being edited: Auto closes with Yes, Manual with No; "Add Anchor
''' Points" starts drawing them on the canvas (right click ends and reopens this dialog).
''' </summary>
Public Class EditJumpsForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each button's DialogResult closes a modal dialog on its own: Auto returns Yes and Manual
    ''' returns No, with no Click handler needed.
    ''' </summary>
    Friend WithEvents AutoButton As New Button With {.Text = "Auto", .Location = New Point(12, 12), .Size = New Size(120, 26), .DialogResult = DialogResult.Yes}
    Friend WithEvents ManualButton As New Button With {.Text = "Manual", .Location = New Point(140, 12), .Size = New Size(120, 26), .DialogResult = DialogResult.No}
    Friend WithEvents AddAnchorPointsButton As New Button With {.Text = "Add Anchor Points", .Location = New Point(12, 46), .Size = New Size(120, 26)}
    Friend WithEvents ClearAnchorPointsButton As New Button With {.Text = "Clear Anchor Points", .Location = New Point(140, 46), .Size = New Size(120, 26)}

    Public Sub New()
        Text = "Jump Stitches"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ' Manual placement lets Load restore the position saved at the last close instead of
        ' Windows choosing one.
        StartPosition = FormStartPosition.Manual
        ClientSize = New Size(272, 84)
        Controls.AddRange({AutoButton, ManualButton, AddAnchorPointsButton, ClearAnchorPointsButton})
    End Sub

    Private Sub EditJumpsForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Left = MyTopForm.JumpStitchDialogLeft
        Top = MyTopForm.JumpStitchDialogTop
    End Sub

    Private Sub AddAnchorPointsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddAnchorPointsButton.Click
        ' A fresh graphic object is created before the mode changes, so the anchor clicks are
        ' taken in AddingJumpAnchorPoints mode. Setting DialogResult to No then closes this dialog
        ' so the canvas gets the clicks.
        MyNewCurrentDocument.MyCanvasControl.CreateNewGraphObject()
        MyNewCurrentDocument.MyCanvasControl.CurrentMode = "AddingJumpAnchorPoints"
        MyTopForm.InstructionStatusBar.Text = "Click the jump anchor points, then press the right mouse button."
        DialogResult = DialogResult.No
    End Sub

    Private Sub ClearAnchorPointsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearAnchorPointsButton.Click
        With MyNewCurrentDocument.MyCanvasControl
            ' Only the graphic at CurrentEditingGraphic loses its anchors. Both update flags are
            ' raised so the redraw from DrawJustObjects(True) rebuilds its path and stitches.
            .MyGraphicObjects(.CurrentEditingGraphic).JumpAnchorPoints.Clear()
            .MyGraphicObjects(.CurrentEditingGraphic).PathNeedsUpdate = True
            .MyGraphicObjects(.CurrentEditingGraphic).StichesNeedUpdate = True
            .DrawJustObjects(True)
        End With
    End Sub

    Private Sub EditJumpsForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' When the close is the hand-off to anchor drawing, jump editing stays on and selection
        ' mode is not restored. Any other close ends jump editing.
        If MyNewCurrentDocument.MyCanvasControl.CurrentMode <> "AddingJumpAnchorPoints" Then
            MyNewCurrentDocument.MyCanvasControl.EditingJumpStitches = False
            MyTopForm.SelectingItems()
        End If
        ' The position is saved on every close, the hand-off included, so the reopened dialog
        ' appears in the same place.
        MyTopForm.JumpStitchDialogLeft = Left
        MyTopForm.JumpStitchDialogTop = Top
    End Sub
End Class
End Namespace
