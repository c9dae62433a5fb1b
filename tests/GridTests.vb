Imports System.ComponentModel
Imports System.Reflection

Public Class GridTests
    ' A document whose grid is filled, as the program fills it, for the first of the graphics (selected).
    Private Function NewDocument(ParamArray Types As String()) As MyDocument
        ' NewCanvas sets MyNewCurrentDocument, which every later line uses.
        NewCanvas()
        For Each T In Types
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(New GraphicOject With {.TypeOfStichLine = T})
        Next
        ' Only the first graphic is selected, so UpdatePropertyGrid shows its properties.
        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(0).Selected = True
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        Return MyNewCurrentDocument
    End Function

    Private Function Rows(Doc As MyDocument) As List(Of GridItem)
        Dim Root As GridItem = Doc.PropertyGrid1.SelectedGridItem
        ' Climbs from the selected item to the root, whose children are categories.
        Do While Root.Parent IsNot Nothing : Root = Root.Parent : Loop
        ' Returns the grandchildren of the root: the property rows inside every category,
        ' flattened into one list.
        Return Root.GridItems.Cast(Of GridItem).SelectMany(Function(C) C.GridItems.Cast(Of GridItem)).ToList()
    End Function

    Private Function Row(Doc As MyDocument, Label As String) As GridItem
        ' First throws when no row has the label, which fails the test.
        Return Rows(Doc).First(Function(R) R.Label = Label)
    End Function

    <Fact>
    Public Sub ChangingTheTypeInTheGridChangesOnlyTheSelectedGraphic()
        Dim Doc = NewDocument("Single", "Single")
        ' What Mono's grid runs when a value is typed or picked: it raises PropertyValueChanged.
        Edit(Doc, "Type", "Satin")
        Assert.Equal("Satin", Doc.MyCanvasControl.MyGraphicObjects(0).TypeOfStichLine)
        Assert.Equal("Single", Doc.MyCanvasControl.MyGraphicObjects(1).TypeOfStichLine)
    End Sub

    <Fact>
    Public Sub TheGridShowsOnlyTheRowsOfTheSelectedType()
        Dim Labels = Rows(NewDocument("Satin")).Select(Function(R) R.Label).ToList()
        Assert.Contains("SatinWidthInside", Labels)
        Assert.Contains("Type", Labels)
        Assert.DoesNotContain("Angle", Labels)
        Assert.DoesNotContain("Opacity", Labels)
    End Sub

    <Fact>
    Public Sub EachDropDownKeepsItsOwnList()
        Dim Doc = NewDocument("Satin")
        ' The standard values come from each row's own converter, with the row passed as context.
        Dim Choices = Function(Label As String) Row(Doc, Label).PropertyDescriptor.Converter.GetStandardValues(CType(Row(Doc, Label), ITypeDescriptorContext)).Cast(Of String).ToArray()
        Assert.Equal(MyTypeOfStichLines, Choices("Type"))
        Assert.Equal(MyTypeOFeatherEdgeTypes, Choices("EdgeOffsetType"))
        ' The colour list must hold 64 entries.
        Assert.Equal(64, Choices("Brother Color").Length)
    End Sub

    Private Sub Edit(Doc As MyDocument, Label As String, Value As Object)
        Dim R = Row(Doc, Label)
        ' SetValue is found on the row's runtime type with both public and non-public binding,
        ' then invoked with the value and Nothing.
        R.GetType().GetMethod("SetValue", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(R, {Value, Nothing})
    End Sub

    ' The files shipped beside the program, picked in the grid as the "..." pickers hand them on.
    <Fact>
    Public Sub ShippedLetteringAndPatternsStitch()
        ' Shipped is the folder of the test assembly, turned from CodeBase into a local path.
        Dim Shipped = Path.GetDirectoryName(New Uri(GetType(GridTests).Assembly.CodeBase).LocalPath)
        Dim C = NewCanvas()
        Dim Letters = Line(C, False, 0, 0, 400, 0), Zigzag = Line(C, True, 0, 100, 400, 100)
        Dim Doc = MyNewCurrentDocument
        C.UpdatePropertyGrid()
        Edit(Doc, "Type", "StitchPattern")
        ' FileNameFromDialog is set before the edit, as the picker would set it.
        C.FileNameFromDialog = Path.Combine(Shipped, "StitchPatterns", "Zigzag.stipat")
        Edit(Doc, "PatternFilename", C.FileNameFromDialog)
        ' The selection moves to Letters, so the next UpdatePropertyGrid and edits act on it.
        Zigzag.Selected = False : Letters.Selected = True
        C.UpdatePropertyGrid()
        Edit(Doc, "Type", "Lettering")
        C.FileNameFromDialog = Path.Combine(Shipped, "Lettering", "Simple.ewlet")
        Edit(Doc, "LetteringFilename", C.FileNameFromDialog)
        Edit(Doc, "LetteringText", "ABC")
        ' One UpdateUndoBuffer regenerates the stitches of both graphics.
        C.UpdateUndoBuffer()
        Assert.Equal("A B C", String.Join(" ", Letters.ChildGraphic.Select(Function(L) L.LetterID)))
        ' Precision 0 compares after rounding to whole units.
        Assert.Equal(170, Letters.StichLinePoints.Max(Function(P) P.X), 0)
        Assert.Equal(-100, Letters.StichLinePoints.Min(Function(P) P.Y), 0)
        ' The zigzag stitches alternate between two heights, y 70 and y 100.
        Assert.Equal({70.0F, 100.0F}, Zigzag.StichLinePoints.Select(Function(P) P.Y).Distinct().OrderBy(Function(Y) Y))
        Dim Pattern(0, 0) As Boolean
        ' Open fills Pattern passed in from here; the result is 30 wide.
        Assert.True(MyTopForm.Open(Path.Combine(Shipped, "FillPatterns", "DefaultFillPattern.filpat"), Pattern))
        Assert.Equal(30, Pattern.GetLength(1))
        ' Each column X has exactly one set cell, at row X: a diagonal.
        Assert.All(Enumerable.Range(0, 30), Sub(X) Assert.Equal(X, Enumerable.Range(0, 30).Single(Function(Y) Pattern(X, Y))))
    End Sub
End Class
