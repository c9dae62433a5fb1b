' The main window and documents as the program makes them, shared by the test classes.
Friend Module TestHost
    ' The folders the build ships beside the program (xunit runs a shadow copy of it).
    Sub New()
        ' Settings are kept in a folder of this run, so what an earlier run saved can't change what the tests see.
        CommonApplicationDataFolderLocation = IO.Path.Combine(IO.Path.GetTempPath(), "QuadaFenTests" & Process.GetCurrentProcess().Id)
        For Each Folder In {"FillPatterns", "Lettering", "StitchPatterns"}
            IO.Directory.CreateDirectory(ApplicationDirectoryPath & "\" & Folder)
        Next
    End Sub

    ' Runs Act once a form of type T is open (e.g. inside a modal loop), as a user would; stop the timer it gives
    ' when the form may not come.
    Function WhenOpen(Of T As Form)(Act As Action(Of T), Optional Match As Func(Of T, Boolean) = Nothing) As System.Windows.Forms.Timer
        Dim Tick As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler Tick.Tick, Sub()
                                  Dim F = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(X) X.Visible AndAlso (Match Is Nothing OrElse Match(X)))
                                  If F Is Nothing Then Return
                                  Tick.Stop()
                                  Act(F)
                              End Sub
        Tick.Start()
        Return Tick
    End Function

    ' Types Text into the input box titled Title once it opens, and presses OK.
    Sub Answer(Title As String, Text As String)
        WhenOpen(Of Form)(Sub(F)
                              F.Controls.OfType(Of TextBox).Single.Text = Text
                              F.AcceptButton.PerformClick()
                          End Sub, Function(X) X.Text = Title)
    End Sub

    ' The program's default instance of TopForm (My.Forms.TopForm); Existing gives Nothing instead of making one.
    Function DefaultTopForm(Optional Existing As Boolean = False) As TopForm
        Dim Forms = GetType(TopForm).Assembly.GetType("My.MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        If Existing Then Return Forms.GetType.GetField("m_TopForm").GetValue(Forms)
        Return Forms.GetType.GetProperty("TopForm").GetValue(Forms)
    End Function

    ' The main window as the program creates it: its Load shows the welcome screen, sets MyTopForm and runs Main.
    Function Started() As TopForm
        Dim F = DefaultTopForm()
        If Not F.Visible Then
            WhenOpen(Of WelcomeScreen)(Sub(W) W.ContinueButton.PerformClick())
            F.Show()
        End If
        Return F
    End Function

    ' A new document from the main window, as File > New makes it; optionally at a zoom and canvas origin.
    Function NewCanvas(Optional Zoom As Single = 0, Optional X As Single = 0, Optional Y As Single = 0) As CanvasControl
        Started().CreateNewDocument()
        Dim C = MyNewCurrentDocument.MyCanvasControl
        If Zoom > 0 Then
            C.CurrentZoomValue = Zoom
            C.CanvasStartX = X : C.CanvasStartY = Y
        End If
        Return C
    End Function

    ' Raises a canvas mouse event (Down, Move or Up) over design point (X, Y).
    Sub Mouse(C As CanvasControl, Kind As String, Button As MouseButtons, X As Single, Y As Single)
        GetType(Control).GetMethod("OnMouse" & Kind, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(C, {New MouseEventArgs(Button, 1, CInt(C.CanvasStartX + X * C.CurrentZoomValue), CInt(C.CanvasStartY + Y * C.CurrentZoomValue), 0)})
    End Sub

    ' A line through the x, y pairs, drawn as the Line tool draws it and added to the design.
    Function Line(C As CanvasControl, Selected As Boolean, ParamArray Xy() As Single) As GraphicOject
        C.CreateNewGraphObject()
        For i = 0 To Xy.Length - 1 Step 2
            C.AddPointsToCurrentGraphic(New PointF(Xy(i), Xy(i + 1)))
        Next
        C.MyCurrentGraphObject.Selected = Selected
        C.MyGraphicObjects.Add(C.MyCurrentGraphObject)
        C.MyCurrentGraphObject = Nothing
        C.UpdateUndoBuffer()
        Return C.MyGraphicObjects.Last
    End Function

    ' The points as "x,y x,y ...", to one decimal.
    Function Pts(P As IEnumerable(Of PointF)) As String
        Return String.Join(" ", P.Select(Function(Q) $"{Q.X:0.#},{Q.Y:0.#}"))
    End Function
End Module
