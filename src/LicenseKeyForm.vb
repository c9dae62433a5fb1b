' Fills the email and license key boxes from the clipboard or from the values already held, then
' checks and stores them. ActivateKeyNow copies the boxes into the shared EmailAddress and
' LicenseKey, sets LicenseMode from CheckLicense, refreshes the welcome screen and writes both to
' the registry.
Namespace QuadaFen
Public Class LicenseKeyForm
    Private Sub EnterUsingEmailCopyButton_Click(sender As System.Object, e As System.EventArgs) Handles EnterUsingEmailCopyButton.Click
        Dim S As String, S2 As String, Z As Integer, Z2 As Integer
        Try
            S = Clipboard.GetText()

            If S <> "" Then
                S2 = "Your Email Address:"
                ' InStr is 1-based, so for a label at the start (19 characters) Z is 20, just past
                ' the colon, and Mid takes the Z2 - Z characters up to the line break, with spaces
                ' removed.
                Z = InStr(S, S2) + Len(S2)
                ' With no line break after the value Z2 is 0, the length is negative and Mid
                ' throws, which the empty Catch swallows, leaving later boxes unchanged.
                Z2 = InStr(Z, S, vbCrLf)
                YourEmailTextBox.Text = Replace(Mid(S, Z, (Z2 - Z)), " ", "")

                S2 = "Your License Key:"
                Z = InStr(S, S2) + Len(S2)
                Z2 = InStr(Z, S, vbCrLf)
                YourLicenseKeyTextBox.Text = Replace(Mid(S, Z, (Z2 - Z)), " ", "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ActivateButton_Click(sender As System.Object, e As System.EventArgs) Handles ActivateButton.Click
        ActivateKeyNow()
        Me.Close()
    End Sub

    Public Sub ActivateKeyNow()
        EmailAddress = YourEmailTextBox.Text
        LicenseKey = YourLicenseKeyTextBox.Text
        ' LicenseMode is set before the welcome screen refreshes so that it shows the new mode.
        LicenseMode = CheckLicense(EmailAddress, LicenseKey)
        MyWelcomeScreen.UpdateLicenseScreen()
        WriteRegistryKey(EmailAddress, LicenseKey)
    End Sub

    Private Sub LicenseKeyForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        YourEmailTextBox.Text = EmailAddress
        YourLicenseKeyTextBox.Text = LicenseKey
        InstructionsLabel.Text = My.Resources.EnteringKeyInstructions
    End Sub
End Class
End Namespace
