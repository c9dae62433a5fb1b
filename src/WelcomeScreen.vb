Namespace QuadaFen
''' <summary>
''' Shown modally by TopForm_Load before the main window: reads the stored e-mail and key, checks
''' them, shows the licence state and opens LicenseKeyForm on request.
''' </summary>
Public Class WelcomeScreen
    Inherits System.Windows.Forms.Form
    Friend LicenseLabel As New Label With {.Location = New Point(12, 12), .Size = New Size(396, 100)}
    Friend WithEvents EnterKeyButton As New Button With {.Text = "Enter License Key", .Location = New Point(12, 124), .Size = New Size(140, 26)}
    Friend WithEvents ContinueButton As New Button With {.Text = "Continue", .Location = New Point(308, 124), .Size = New Size(100, 26), .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Welcome to QuadaFen"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(420, 162)
        Controls.AddRange({ContinueButton, EnterKeyButton, LicenseLabel})
        ' AcceptButton routes the Enter key to ContinueButton, so Enter dismisses the screen
        ' without a mouse click.
        AcceptButton = ContinueButton
    End Sub

    ''' <summary>Any failure in the check leaves LicenseMode at 5, which blocks the exports.</summary>
    Private Sub WelcomeScreen_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' The stored e-mail and key are loaded into the shared EmailAddress and LicenseKey
            ' first, because CheckLicense judges exactly those values.
            ReadRegistryKey(EmailAddress, LicenseKey)
            ' The result goes into the shared LicenseMode, which UpdateLicenseScreen reads to pick
            ' its message.
            LicenseMode = CheckLicense(EmailAddress, LicenseKey)
        Catch ex As Exception
            LicenseMode = 5
        End Try
        ' Sits outside the Try, so the label is filled after a failure too, showing the mode-5
        ' text.
        UpdateLicenseScreen()
    End Sub

    Public Sub UpdateLicenseScreen()
        ' Modes 1, 2, 4, 5 and 6 each have their own text; any other value, 0 and 3 included, gets
        ' the not-yet-licensed message.
        Select Case LicenseMode
            Case 1
                ' LicensedDate is read as it stands when this runs, so modes 1, 2 and 6 show
                ' whatever date was set before the call.
                LicenseLabel.Text = "This trial of QuadaFen is licensed to " & EmailAddress & " until " & LicensedDate & "."
            Case 2
                LicenseLabel.Text = "Your trial of QuadaFen expired on " & LicensedDate & ". Exporting designs is disabled."
            Case 4
                LicenseLabel.Text = "This copy of QuadaFen is licensed to " & EmailAddress & "."
            Case 5
                LicenseLabel.Text = "Your email address or key is not entered correctly. Exporting designs is disabled until a valid key is entered."
            Case 6
                LicenseLabel.Text = "Your key (" & LicensedDate & ") is past your eligible free upgrade date. Exporting designs is disabled."
            Case Else
                LicenseLabel.Text = "This copy of QuadaFen is not licensed yet. You can design and save, but exporting designs is disabled until a license key is entered."
        End Select
    End Sub

    Private Sub EnterKeyButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EnterKeyButton.Click
        ' The key form is shown modally with this screen as owner, and Using disposes it once
        ' ShowDialog returns.
        Using KeyForm As New LicenseKeyForm
            KeyForm.ShowDialog(Me)
        End Using
    End Sub
End Class
End Namespace
