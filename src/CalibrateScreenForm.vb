Namespace QuadaFen
''' <summary>
''' Sets AppSettings.CalibrationValue from the measured length of a 300-pixel line: canvas units are
''' 0.1 mm, and at 100 % one unit is 100 / CalibrationValue pixels.
''' </summary>
Public Class CalibrateScreenForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Sets both the drawn line's width and the client width, which adds a 16-pixel margin on each
    ''' side.
    ''' </summary>
    Const LinePixels As Integer = 300
    Friend LengthBox As New NumericUpDown With {.Location = New Point(230, 58), .Width = 90, .DecimalPlaces = 1, .Minimum = 1, .Maximum = 10000}
    Friend WithEvents OKButton As New Button With {.Text = "OK", .Location = New Point(240, 94), .Size = New Size(80, 26), .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Calibrate Screen"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(LinePixels + 32, 130)
        Controls.Add(New Panel With {.BackColor = Color.Black, .Location = New Point(16, 30), .Size = New Size(LinePixels, 4)})
        Controls.Add(New Label With {.Text = "Measure the black line on your screen.", .Location = New Point(12, 8), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Its length in millimetres:", .Location = New Point(12, 62), .AutoSize = True})
        Controls.AddRange({LengthBox, OKButton})
        AcceptButton = OKButton
    End Sub

    Private Sub CalibrateScreenForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Shows the current setting in millimetres, the inverse of the OK formula: a
        ' CalibrationValue of 250 shows 250 * 300 / 1000 = 75 mm. Math.Max keeps it at or above
        ' the box's minimum of 1.
        LengthBox.Value = CDec(Math.Max(1, AppSettings.CalibrationValue * LinePixels / 1000))
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        ' 75 mm is 750 units of 0.1 mm over 300 pixels, giving 750 * 100 / 300 = 250, so one unit
        ' draws as 100 / 250 = 0.4 pixels.
        AppSettings.CalibrationValue = CSng(LengthBox.Value) * 10 * 100 / LinePixels
    End Sub
End Class
End Namespace
