Namespace QuadaFen
Public Class AboutBox
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Text = "About QuadaFen"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(300, 110)
        ' Its DialogResult closes the dialog when it is shown modally, and as AcceptButton it also
        ' answers the Enter key.
        Dim OKButton As New Button With {.Text = "OK", .Location = New Point(208, 74), .Size = New Size(80, 26), .DialogResult = DialogResult.OK}
        Controls.Add(New Label With {.Location = New Point(12, 12), .Size = New Size(276, 56),
                     .Text = "QuadaFen" & vbCrLf & "Version " & My.Application.Info.Version.ToString & vbCrLf & My.Application.Info.Copyright})
        Controls.Add(OKButton)
        AcceptButton = OKButton
    End Sub
End Class
End Namespace
