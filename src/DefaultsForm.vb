Namespace QuadaFen
''' <summary>
''' The default graphic (StartUp.DefaultFileGraphicObject, saved on exit) that new objects copy:
''' take it from the selected object, or clear it.
''' </summary>
Public Class DefaultsForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The text is set by ShowDefault when the form loads and again after each button, so it always
    ''' describes the current default list.
    ''' </summary>
    Friend DefaultLabel As New Label With {.Location = New Point(12, 12), .Size = New Size(300, 40)}
    Friend WithEvents UseSelectedButton As New Button With {.Text = "Use Selected Object", .Location = New Point(12, 60), .Size = New Size(130, 26)}
    Friend WithEvents ClearButton As New Button With {.Text = "Clear", .Location = New Point(148, 60), .Size = New Size(70, 26)}
    ''' <summary>
    ''' Because this button has a DialogResult, a click closes a modal dialog without needing a
    ''' handler. AcceptButton makes Enter do the same.
    ''' </summary>
    Friend WithEvents CloseButton As New Button With {.Text = "Close", .Location = New Point(232, 60), .Size = New Size(80, 26), .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Defaults"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(324, 98)
        Controls.AddRange({DefaultLabel, UseSelectedButton, ClearButton, CloseButton})
        AcceptButton = CloseButton
    End Sub

    ''' <summary>
    ''' Only the first entry of DefaultFileGraphicObject is shown. An empty list means there is no
    ''' default.
    ''' </summary>
    Private Sub ShowDefault(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If DefaultFileGraphicObject.Count = 0 Then
            DefaultLabel.Text = "No default graphic: new objects use the built-in settings."
        Else
            DefaultLabel.Text = "Default graphic: " & DefaultFileGraphicObject(0).TypeOfStichLine & ", colour " & DefaultFileGraphicObject(0).ColorNumber
        End If
    End Sub

    Private Sub UseSelectedButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UseSelectedButton.Click
        Try
            ' First throws when no object is selected, and the empty Catch then leaves the
            ' previous default unchanged. CopyClass makes a deep copy, so later edits to the
            ' selected object do not reach the default.
            DefaultFileGraphicObject = New List(Of GraphicOject) From {CopyClass(MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.First(Function(G) G.Selected))}
        Catch ex As Exception
        End Try
        ShowDefault(sender, e)
    End Sub

    Private Sub ClearButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearButton.Click
        ' The list is emptied in place, so Count is zero when ShowDefault reads it next.
        DefaultFileGraphicObject.Clear()
        ShowDefault(sender, e)
    End Sub
End Class
End Namespace
