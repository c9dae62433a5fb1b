Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' The application opens with the default instance of TopForm as its main form.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.QuadaFen.TopForm
        End Sub
    End Class
End Namespace
