Namespace QuadaFen
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The document holding the letter that Edit Selected Letter opened; LetterIDBeingModified is
    ''' that letter's index in it.
    ''' </summary>
    Private LetterDocumentBeingModified As MyDocument

    Private Sub CircleMenu_Click(sender As Object, e As EventArgs) Handles CircleMenu.Click
        ' Circle is one of several tools that only switch the canvas mode; EnterMode takes the
        ' mode name, the prompt text and the menu item or items tied to that mode, and the canvas
        ' then acts on the clicks that follow.
        EnterMode("Circle", "Click the centre of the circle.", CircleMenu)
    End Sub

    ''' <summary>
    ''' Starts a freehand object as LineButtonMode starts a line; the checked item tells the canvas
    ''' whether points are laid by length, by time or as a zig-zag.
    ''' </summary>
    Private Sub FreeHandMenu_Click(sender As Object, e As EventArgs) Handles FreeHandByLengthMenu.Click, FreeHandByTimeMenu.Click, ZigZagByStitchesPerMinuteFixedWidthMenu.Click, ZigZagByStitchesPerMinuteVariableWidthMenu.Click
        Try
            With MyNewCurrentDocument.MyCanvasControl
                ' Picking another freehand variant while already in Freehand keeps the object
                ' being drawn; only the first-point flag below is reset.
                If .CurrentMode <> "Freehand" Then
                    ' An object still being built in Creating or CreatingColumn is finished and
                    ' added first, so it is not lost when the new freehand object replaces it.
                    If .CurrentMode = "Creating" Or .CurrentMode = "CreatingColumn" Then DoneDrawingAddGraphicToList()
                    UnselectAll()
                    .CreateNewGraphObject()
                    .MyCurrentGraphObject.TypeOfStichLine = "AsDrawnSingle"
                End If
                ' Set on every click, so the next point starts a new stroke rather than joining
                ' the last one.
                .JustLayedDownFirstFreehandPoint = True
            End With
        Catch ex As Exception
        End Try
        ' Any exception in the setup above is caught, so the mode is entered either way. The
        ' by-length and by-time items get the drag prompt, and both zig-zag items get the resource
        ' text.
        EnterMode("Freehand", If(sender Is FreeHandByLengthMenu Or sender Is FreeHandByTimeMenu, "Press and drag to draw; right click to end.", My.Resources.FreehandZigZag1), sender)
    End Sub

    Private Sub MakeTangentMenu_Click(sender As Object, e As EventArgs) Handles MakeTangentMenu.Click
        EnterMode("MakeTangent", "Click the end point whose control points should be made tangent.", MakeTangentMenu)
    End Sub

    Private Sub RemoveTangentMenu_Click(sender As Object, e As EventArgs) Handles RemoveTangentMenu.Click
        EnterMode("RemoveTangent", "Click the tangent end point to free.", RemoveTangentMenu)
    End Sub

    Private Sub OffsetCurveMenu_Click(sender As Object, e As EventArgs) Handles OffsetCurveMenu.Click
        ' The setting holds ten times the figure shown in the dialog: a stored 25 shows as 2.5,
        ' and an answer of 3 stores 30.
        Dim Distance As String = InputBox("Offset distance (mm)", "Offset Curve", AppSettings.Defaults.CurveOffset / 10)
        ' An empty reply, as from Cancel, keeps the setting; text that is not a number gives Val
        ' 0.
        If Distance <> "" Then AppSettings.Defaults.CurveOffset = Val(Distance) * 10
        EnterMode("OffsetCurve", "Click the curve to offset.", OffsetCurveMenu)
    End Sub

    Private Sub PickAPointOnCurveMenu_Click(sender As Object, e As EventArgs) Handles PickAPointOnCurveMenu.Click, PickAPointOnCurveTabletMenu.Click
        EnterMode("PickAPointOnCurve", "Click the curve where the end point goes.", PickAPointOnCurveMenu, PickAPointOnCurveTabletMenu)
    End Sub

    Private Sub PickAPercentagePointOnCurveMenuItem_Click(sender As Object, e As EventArgs) Handles PickAPercentagePointOnCurveMenuItem.Click
        ' The text box is read on each click; text that is not a number sets 0 %.
        AppSettings.Defaults.AddEndPointsPercentage = Val(SplitCurvePercentageText.Text)
        EnterMode("PickAPercentagePointOnCurve", "Click the line or curve to add a point at " & AppSettings.Defaults.AddEndPointsPercentage & " %.", PickAPercentagePointOnCurveMenuItem)
    End Sub

    Private Sub MazeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MazeToolStripMenuItem.Click
        EnterMode("Maze", "Click the start of the maze.", MazeToolStripMenuItem)
    End Sub

    ''' <summary>
    ''' The selected graphics of the current document of TypeOfStichLine Type.
    ''' </summary>
    Private Function SelectedOfType(ByVal Type As String) As List(Of GraphicOject)
        ' Objects keep their canvas-list order, so item 0 is the earliest selected object of that
        ' type.
        Return MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Where(Function(g) g.Selected And g.TypeOfStichLine = Type).ToList
    End Function

    ''' <summary>
    ''' Opens the selected letter's objects in a new document; Save Edits To Selected Letter writes
    ''' them back.
    ''' </summary>
    Private Sub EditSelectedLetterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditSelectedLetterToolStripMenuItem.Click
        Dim Letters = SelectedOfType("EmbroideryFont")
        If Letters.Count = 0 Then Exit Sub
        LetterDocumentBeingModified = MyNewCurrentDocument
        ' The index is taken before CreateNewDocument changes MyNewCurrentDocument; only the first
        ' selected letter is edited.
        LetterIDBeingModified = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.IndexOf(Letters(0))
        CreateNewDocument()
        MyNewCurrentDocument.EditingLetter = True
        For Each Child In Letters(0).ChildGraphic
            ' Copies are added, so the letter itself stays unchanged until Save Edits writes them
            ' back.
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(CopyClass(Child))
            ' IDs run 1, 2, 3… in the order the children are added.
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Last.ID = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Count
        Next
        ForceUpdate()
    End Sub

    Private Sub SaveEditsToSelectedLetterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveEditsToSelectedLetterToolStripMenuItem.Click
        ' Both checks are needed: the current document must be a letter-editing one, and an
        ' original document must still be held.
        If Not MyNewCurrentDocument.EditingLetter Or LetterDocumentBeingModified Is Nothing Then Exit Sub
        ' This relies on the stored index still pointing at the letter in the original document's
        ' list.
        Dim Letter As GraphicOject = LetterDocumentBeingModified.MyCanvasControl.MyGraphicObjects(LetterIDBeingModified)
        ' All old children are replaced by copies of every object in the editing document, in list
        ' order.
        Letter.ChildGraphic = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Select(Function(g) CopyClass(g)).ToList
        For Each Child In Letter.ChildGraphic
            Child.InitializeNonSerialiableComponents()
            Child.Selected = False : Child.PathNeedsUpdate = True : Child.StichesNeedUpdate = True
        Next
        ' Close first, then switch back. Clearing the field makes a second Save exit at the guard
        ' above.
        MyNewCurrentDocument.Close()
        MyNewCurrentDocument = LetterDocumentBeingModified
        LetterDocumentBeingModified = Nothing
        ' The undo step is recorded in the original document, where the letter changed.
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    ''' <summary>
    ''' Puts copies of the selected letters' objects on the clipboard, for Paste.
    ''' </summary>
    Private Sub CopyLettersObjectsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyLettersObjectsToolStripMenuItem.Click
        ' The clipboard is replaced, and the children of all selected letters are joined in
        ' selection order.
        MyCutCopyPasteGraphic.Clear()
        For Each Letter In SelectedOfType("EmbroideryFont")
            MyCutCopyPasteGraphic.AddRange(Letter.ChildGraphic.Select(Function(g) CopyClass(g)))
        Next
        PasteOffset = 0
    End Sub

    ''' <summary>
    ''' Removes from every letter the objects that repeat an earlier object of the same letter.
    ''' </summary>
    Private Sub CleanLettersOfMultipleChildObjectsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CleanLettersOfMultipleChildObjectsToolStripMenuItem.Click
        For Each Letter In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Where(Function(g) g.TypeOfStichLine = "EmbroideryFont")
            ' A child at position i is kept only if none of the first i children has the same type
            ' and the same point sequence. For [A, B, A2] with A2 equal to A, A2 is dropped and A
            ' stays. Point order matters, so a reversed path counts as different.
            Letter.ChildGraphic = Letter.ChildGraphic.Where(Function(c, i) Not Letter.ChildGraphic.Take(i).Any(Function(o) o.TypeOfStichLine = c.TypeOfStichLine And o.PathPoints.SequenceEqual(c.PathPoints))).ToList
        Next
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    Private Sub AddLockToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddLockToolStripMenuItem.Click
        ' Letters without children are skipped, because Last would throw on them.
        For Each Letter In SelectedOfType("EmbroideryFont").Where(Function(g) g.ChildGraphic.Count > 0)
            ' Only the final child of each letter gets the lock.
            Letter.ChildGraphic.Last.LockAtEnd = True
            Letter.ChildGraphic.Last.StichesNeedUpdate = True
        Next
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    Private Sub SetLettersToAutoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetLettersToAutoToolStripMenuItem.Click
        For Each Lettering In SelectedOfType("Lettering")
            ' The mode is set before UpdateSpacing, which then recalculates spacing for Auto.
            Lettering.TextSpacingAuto = "Auto"
            MyNewCurrentDocument.UpdateSpacing(Lettering)
            Lettering.PathNeedsUpdate = True : Lettering.StichesNeedUpdate = True
        Next
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    Private Sub MakeItALetterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MakeItALetterToolStripMenuItem.Click
        Dim Letter As String = InputBox("Keyboard letter of the selected objects", "Make It a Letter")
        ' Only the first character is used: "ab" makes letter "a". An empty reply does nothing.
        If Letter <> "" Then AddFontLetterNow(Letter.Substring(0, 1), True, True)
    End Sub

    ''' <summary>
    ''' Scales the selected letters' objects and offsets about the origin by a percentage.
    ''' </summary>
    Private Sub ScaleLettersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScaleLettersToolStripMenuItem.Click
        ' An answer of "150" gives 1.5. A blank, non-numeric or negative answer gives 0 or less
        ' and exits below.
        Dim Factor As Single = Val(InputBox("Scale the selected letters by (%)", "Scale Letters", "100")) / 100
        If Factor <= 0 Then Exit Sub
        For Each Letter In SelectedOfType("EmbroideryFont")
            Letter.TextStartOffset *= Factor : Letter.TextEndOffset *= Factor
            ' Children and their own children are scaled; deeper levels are not.
            For Each g In Letter.ChildGraphic.Concat(Letter.ChildGraphic.SelectMany(Function(c) c.ChildGraphic))
                ' Scaling is about (0,0): at 150 %, (10, 20) becomes (15, 30).
                g.PathPoints = g.PathPoints.Select(Function(p) New PointF(p.X * Factor, p.Y * Factor)).ToList
                g.PathNeedsUpdate = True : g.StichesNeedUpdate = True
            Next
        Next
        MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
    End Sub

    Private Sub InspectLettersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InspectLettersToolStripMenuItem.Click
        ' Each letter in the document gets one line with its ID, child count and start/end
        ' offsets.
        MsgBox(String.Join(vbCrLf, MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Where(Function(g) g.TypeOfStichLine = "EmbroideryFont").Select(Function(g) "'" & g.LetterID & "': " & g.ChildGraphic.Count & " objects, offsets " & g.TextStartOffset & " / " & g.TextEndOffset)), MsgBoxStyle.Information, "Inspect Letters")
    End Sub
End Class
End Namespace
