' The engineering letter tools, clicked through their menu items on a letter made here.
Public Class LetterToolsTests
    ' Letter "A" (selected, offsets 10 / 30) holding one line per x, y array, alone on a new canvas.
    Private Shared Function Letter(ParamArray Parts As Single()()) As GraphicOject
        Dim C = NewCanvas(1, 200, 200)
        ' The offsets 10 and 30 let the scaling test check that they scale along with the
        ' children.
        Dim L As New GraphicOject With {.TypeOfStichLine = "EmbroideryFont", .LetterID = "A", .Selected = True, .TextStartOffset = 10, .TextEndOffset = 30}
        For Each P In Parts
            L.ChildGraphic.Add(Line(C, False, P))
        Next
        ' Line also adds each child to the canvas, so the canvas is emptied and given only the
        ' letter, leaving it the one selected object the menu items act on.
        C.MyGraphicObjects.Clear()
        C.MyGraphicObjects.Add(L)
        Return L
    End Function

    <Fact>
    Public Sub MakeItALetterTurnsTheSelectionAtTheOriginIntoThatLetter()
        Dim C = NewCanvas(1, 200, 200)
        ' The selected line spans x 30..70 and y -80..-20; moving its left edge and its largest y
        ' to the origin gives 0,0 40,-60, as asserted below.
        Line(C, True, 30, -20, 70, -80)
        Dim Other = Line(C, False, 0, 0, 5, 5)
        ' The answer has two characters, yet the letter ID is expected to be just "B".
        Answer("Make It a Letter", "Bc")
        MyTopForm.MakeItALetterToolStripMenuItem.PerformClick()
        Dim L = C.MyGraphicObjects.Single(Function(G) G.TypeOfStichLine = "EmbroideryFont")
        Assert.Equal("B", L.LetterID)
        Assert.Equal("0,0 40,-60", Pts(L.ChildGraphic.Single.PathPoints))
        ' Two objects remain: the letter takes the selected line's place and the unselected line
        ' is left as it was.
        Assert.Equal(2, C.MyGraphicObjects.Count)
        Assert.Contains(Other, C.MyGraphicObjects)
    End Sub

    <Fact>
    Public Sub CleanDropsRepeatedChildrenAndInspectTellsEachLetter()
        ' The second child repeats the first exactly, while the fourth shares only its start
        ' (0,0), so only the exact repeat is dropped.
        Dim L = Letter({0, 0, 10, 0}, {0, 0, 10, 0}, {10, 0, 30, 0}, {0, 0, 10, 5})
        MyTopForm.CleanLettersOfMultipleChildObjectsToolStripMenuItem.PerformClick()
        Assert.Equal({"0,0 10,0", "10,0 30,0", "0,0 10,5"}, L.ChildGraphic.Select(Function(G) Pts(G.PathPoints)))
        Dim Said = ""
        WhenOpen(Of Form)(Sub(Box)
                              ' The report is read by joining every private string field of the
                              ' box, so the check finds the text whichever field holds it.
                              Said = String.Join("|", Box.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(F) F.FieldType Is GetType(String)).Select(Function(F) F.GetValue(Box)))
                              Box.Close()
                          End Sub, Function(X) X.Text = "Inspect Letters")
        MyTopForm.InspectLettersToolStripMenuItem.PerformClick()
        Assert.Contains("'A': 3 objects, offsets 10 / 30", Said)
    End Sub

    <Fact>
    Public Sub EndLockMarksTheLastChildAndCopyPastesTheLettersObjects()
        Dim L = Letter({0, 0, 10, 0}, {10, 0, 30, 0})
        MyTopForm.AddLockToolStripMenuItem.PerformClick()
        ' Only the last of the two children gets the end lock.
        Assert.Equal({False, True}, L.ChildGraphic.Select(Function(G) G.LockAtEnd))
        MyTopForm.CopyLettersObjectsToolStripMenuItem.PerformClick()
        MyTopForm.PasteAtSameLocationMenuItem.PerformClick()
        ' Everything on the canvas except the letter counts as pasted, so the letter stays and its
        ' two children come back as loose objects with the same points.
        Dim Pasted = MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Where(Function(G) G IsNot L).ToList
        Assert.Equal({"0,0 10,0", "10,0 30,0"}, Pasted.Select(Function(G) Pts(G.PathPoints)))
        ' The pasted objects must be new instances and not the letter's own children.
        Assert.DoesNotContain(Pasted, Function(G) L.ChildGraphic.Any(Function(K) K Is G))
    End Sub

    <Fact>
    Public Sub ScaleLettersScalesTheChildrenAndOffsets()
        Dim L = Letter({100, 200, 300, 400})
        Answer("Scale Letters", "50")
        MyTopForm.ScaleLettersToolStripMenuItem.PerformClick()
        ' An answer of 50 halves every coordinate: 100,200 300,400 become 50,100 150,200, and the
        ' offsets 10 / 30 become 5 / 15.
        Assert.Equal("50,100 150,200", Pts(L.ChildGraphic.Single.PathPoints))
        Assert.Equal((5, 15), (L.TextStartOffset, L.TextEndOffset))
    End Sub

    <Fact>
    Public Sub SetLettersToAutoSpacesTheSelectedLetteringEvenly()
        Dim C = NewCanvas(1, 200, 200)
        Dim G As New GraphicOject With {.TypeOfStichLine = "Lettering", .Selected = True, .TextSpacingAuto = "Manual", .TextSpacingValue = 5}
        G.TextSpacing.AddRange({3, 9})
        C.MyGraphicObjects.Add(G)
        MyTopForm.SetLettersToAutoToolStripMenuItem.PerformClick()
        Assert.Equal("Auto", G.TextSpacingAuto)
        ' Auto spacing replaces each entry of the manual list 3, 9 with the spacing value 5.
        Assert.Equal({5, 5}, G.TextSpacing)
    End Sub
End Class
