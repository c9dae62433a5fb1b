Imports System.IO
Namespace QuadaFen
Partial Public Class TopForm

    ''' <summary>
    ''' The five licence checks the other exports make; True when the export may go on.
    ''' </summary>
    Private Function ExportAllowed(ByVal Format As String) As Boolean
        ' Each of the listed LicenseMode values shows its own message and then falls through to
        ' Return False. Any other value reaches the Else branch and allows the export. Format is
        ' inserted into every message, so one set of checks serves both PES and PEC.
        If LicenseMode = 5 Then
            MsgBox("Your email address or key is not entered correctly. Restart QuadaFen and enter the correct information to enable " & Format & " output.")
        ElseIf LicenseMode = 0 Then
            MsgBox("Your trial of QuadaFen is not licensed yet.  Enter the license key to enable " & Format & " output.")
        ElseIf LicenseMode = 2 Then
            MsgBox("Your trial of QuadaFen is expired.  You must install the purchased version of QuadaFen to enable " & Format & " output.")
        ElseIf LicenseMode = 3 Then
            MsgBox("Your copy of QuadaFen is not licensed yet.  Enter the license key to enable " & Format & " output.")
        ElseIf LicenseMode = 6 Then
            MsgBox("Your QuadaFen has been upgraded using an upgrade that is past your eligible free upgrade date " + LicensedDate + ".  Uninstall this upgrade and install an upgrade with a date that is earlier than " + LicensedDate + " to enable " & Format & " output.")
        Else
            Return True
        End If
        ' This line is reached only after one of the message branches, so every blocked export has
        ' already shown its reason.
        Return False
    End Function

    ''' <summary>
    ''' Asks for a file name in the current directory and remembers its folder; "" when cancelled.
    ''' </summary>
    Private Function AskFileName(ByVal Dialog As FileDialog, ByVal Filter As String) As String
        Dialog.Filter = Filter
        ' The dialog starts in the folder remembered from the last successful open or save. All
        ' import and export dialogs share that folder through
        ' AppSettings.Defaults.CurrentDirectory.
        Dialog.InitialDirectory = AppSettings.Defaults.CurrentDirectory
        ' Cancel or close returns "" and leaves the remembered folder as it was. Callers therefore
        ' test for "", not Nothing.
        If Dialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return ""
        ' The parent of the chosen path is stored, so picking a file inside a folder named Work
        ' makes Work the start folder next time.
        AppSettings.Defaults.CurrentDirectory = My.Computer.FileSystem.GetDirectoryInfo(Dialog.FileName).Parent.FullName
        Return Dialog.FileName
    End Function

    '   Outputs a PES or PEC Brother file
    Private Sub ExportBrotherFile(ByVal Format As String, ByVal Writer As Action(Of List(Of GraphicOject), String))
        ' The Try covers the licence check, the dialog and the writer. An exception from writing
        ' is reported together with the format name instead of leaving the menu handler.
        Try
            If Not ExportAllowed(Format) Then Exit Sub
            ' The filter is built from Format, so "PES" gives "*.pes" and "PEC" gives "*.pec".
            Dim FileName As String = AskFileName(New SaveFileDialog, "Brother files (*." & LCase(Format) & ")|*." & LCase(Format))
            ' The writer gets the canvas's OrderGraphicByColor result, not MyGraphicObjects in its
            ' stored order. It is called only when a name was chosen.
            If FileName <> "" Then Writer(MyNewCurrentDocument.MyCanvasControl.OrderGraphicByColor, FileName)
        Catch ex As Exception
            MsgBox("The " & Format & " file could not be written. " + ex.Message)
        End Try
    End Sub

    Private Sub PESMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PESMenu.Click
        ' The writer is passed as a delegate; the shared routine supplies the licence check,
        ' dialog and error message.
        ExportBrotherFile("PES", AddressOf ExportPESFile)
    End Sub

    Private Sub ExportFilePECMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportFilePECMenu.Click
        ExportBrotherFile("PEC", AddressOf ExportPECFile)
    End Sub

    Private Sub ImportFilePESMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFilePESMenu.Click
        ' Imports have no licence check and no Try, so an exception from ReadPESFile or
        ' ReadSVGFile leaves this handler.
        Dim FileName As String = AskFileName(New OpenFileDialog, "Brother files (*.pes)|*.pes")
        If FileName <> "" Then AddImportedObjects(ReadPESFile(FileName))
    End Sub

    Private Sub ImportFileSVGMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportFileSVGMenu.Click
        Dim FileName As String = AskFileName(New OpenFileDialog, "SVG files (*.svg)|*.svg")
        If FileName <> "" Then AddImportedObjects(ReadSVGFile(FileName))
    End Sub

    ''' <summary>
    ''' Puts imported objects into the current document (a new one when none is open) and draws them.
    ''' </summary>
    Public Sub AddImportedObjects(ByVal Objects As List(Of GraphicOject))
        ' A document is created first, so an import also works when nothing is open.
        If IsNothing(MyNewCurrentDocument) Then CreateNewDocument()
        ' The imported objects go after the existing graphics, and UpdateUndoBuffer follows, as
        ' after the other list changes in this class.
        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.AddRange(Objects)
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

End Class
End Namespace
