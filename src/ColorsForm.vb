' Lets the user edit two stored display settings: the canvas background color, held in a picture
' box's BackColor, and a shadow percentage, held in a track bar. Loading copies both from
' AppSettings into the controls, and closing writes both back. The track bar also writes to
' AppSettings on every scroll or reset, and UpdateDialog then refreshes the label from that stored
' value.
Option Strict On
Option Explicit On
Option Infer Off

Namespace QuadaFen
Public Class ColorsForm

    Private Sub ChangeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeButton.Click

        Dim dialog As ColorDialog = New ColorDialog

        dialog.AllowFullOpen = True
        ' Opens the dialog on the current canvas color; cancelling leaves the color unchanged.
        dialog.Color = CanvasColorPictureBox.BackColor

        If (dialog.ShowDialog() = DialogResult.OK) Then
            CanvasColorPictureBox.BackColor = dialog.Color
        End If

    End Sub

    Private Sub SetToDefaultButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetToDefaultButton.Click

        CanvasColorPictureBox.BackColor = Color.FromArgb(235, 233, 220)       'set back color to default color

    End Sub

    Private Sub ColorsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        CanvasColorPictureBox.BackColor = AppSettings.CanvasColor 'set back color to stored color
        ' Setting Value outside the track bar's Minimum to Maximum range throws, so the stored
        ' value must fit that range.
        StartTrackBar.Value = AppSettings.ThreeDShadowColor

        UpdateDialog()

    End Sub

    Private Sub ColorsForm_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed

        AppSettings.CanvasColor = CanvasColorPictureBox.BackColor 'store color for canvas
        AppSettings.ThreeDShadowColor = StartTrackBar.Value

    End Sub

    Private Sub SetToDefaultButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetToDefaultButton2.Click
        StartTrackBar.Value = 20
        AppSettings.ThreeDShadowColor = StartTrackBar.Value
        UpdateDialog()
    End Sub

    Private Sub StartTrackBar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartTrackBar.Scroll
        AppSettings.ThreeDShadowColor = StartTrackBar.Value

        UpdateDialog()
    End Sub

    Private Sub UpdateDialog()
        ' Reads AppSettings rather than the track bar, so callers must store the new value first.
        StitchStartLabel.Text = "Percentage of Color (" & AppSettings.ThreeDShadowColor & ")"
    End Sub
End Class
End Namespace
