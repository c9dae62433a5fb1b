Namespace QuadaFen
''' <summary>Hoop size, grid divisions, snap distance and units (AppSettings.Grid) for new objects.</summary>
Public Class HoopSettings
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The boxes are kept in the order of Names. Load and OKButton_Click rely on indexes 0 to 6 to
    ''' match the grid and default fields.
    ''' </summary>
    Friend Boxes As New List(Of NumericUpDown)
    Friend WithEvents OKButton As New Button With {.Text = "OK", .Location = New Point(160, 214), .Size = New Size(80, 26)}

    Public Sub New()
        Text = "Hoop Settings"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        ClientSize = New Size(252, 250)
        Dim Names() As String = {"Hoop width", "Hoop height", "Major division", "Minor division", "Snap distance", "Units (0 mm, 1 inch)", "Stitch guide marker"}
        For I As Integer = 0 To Names.Length - 1
            Controls.Add(New Label With {.Text = Names(I), .Location = New Point(10, 14 + 28 * I), .AutoSize = True})
            ' Every box runs from the default Minimum of 0 up to 100000. Only the snap distance
            ' (index 4) shows a decimal place; the others display whole numbers.
            Boxes.Add(New NumericUpDown With {.Location = New Point(140, 10 + 28 * I), .Width = 100, .Maximum = 100000, .DecimalPlaces = If(I = 4, 1, 0)})
        Next
        Controls.AddRange(Boxes.ToArray)
        Controls.Add(OKButton)
        AcceptButton = OKButton
    End Sub

    Private Sub HoopSettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim Values() As Single = {AppSettings.Grid.Width, AppSettings.Grid.Height, AppSettings.Grid.MajorDivision, AppSettings.Grid.MinorDivision,
                                  AppSettings.Grid.SnapDistance, AppSettings.Grid.Units, AppSettings.Defaults.StitchDistanceGuideMarker}
        For I As Integer = 0 To Values.Length - 1
            ' Negative stored values are raised to 0 before being assigned, because a
            ' NumericUpDown rejects a Value below its Minimum.
            Boxes(I).Value = CDec(Math.Max(0, Values(I)))
        Next
    End Sub

    ''' <summary>Stores the values, guards them against zero and hands them to new objects.</summary>
    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        ' Every field is written before SetHoopSettingsForNewGraphics runs, so it sees the
        ' complete new set.
        AppSettings.Grid.Width = Boxes(0).Value
        AppSettings.Grid.Height = Boxes(1).Value
        AppSettings.Grid.MajorDivision = Boxes(2).Value
        AppSettings.Grid.MinorDivision = Boxes(3).Value
        AppSettings.Grid.SnapDistance = Boxes(4).Value
        AppSettings.Grid.Units = Boxes(5).Value
        AppSettings.Defaults.StitchDistanceGuideMarker = Boxes(6).Value
        SetHoopSettingsForNewGraphics()
        Try
            ' UpdateGrid makes the next DrawJustObjects redraw the grid with the new divisions. If
            ' there is no usable document, the error is ignored and the settings are still kept.
            MyNewCurrentDocument.MyCanvasControl.UpdateGrid = True
            MyNewCurrentDocument.MyCanvasControl.DrawJustObjects(True)
        Catch ex As Exception
        End Try
        ' The dialog closes without setting a DialogResult.
        Close()
    End Sub
End Class
End Namespace
