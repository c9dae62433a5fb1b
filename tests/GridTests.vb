Imports System.ComponentModel
Imports System.Reflection

Public Class GridTests
    ' A document whose grid is filled, as the program fills it, for the first of the graphics (selected).
    Private Function NewDocument(ParamArray Types As String()) As MyDocument
        NewCanvas()
        For Each T In Types
            MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects.Add(New GraphicOject With {.TypeOfStichLine = T})
        Next
        MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects(0).Selected = True
        MyNewCurrentDocument.MyCanvasControl.UpdatePropertyGrid()
        Return MyNewCurrentDocument
    End Function

    Private Function Rows(Doc As MyDocument) As List(Of GridItem)
        Dim Root As GridItem = Doc.PropertyGrid1.SelectedGridItem
        Do While Root.Parent IsNot Nothing : Root = Root.Parent : Loop
        Return Root.GridItems.Cast(Of GridItem).SelectMany(Function(C) C.GridItems.Cast(Of GridItem)).ToList()
    End Function

    Private Function Row(Doc As MyDocument, Label As String) As GridItem
        Return Rows(Doc).First(Function(R) R.Label = Label)
    End Function

    <Fact>
    Public Sub ChangingTheTypeInTheGridChangesOnlyTheSelectedGraphic()
        Dim Doc = NewDocument("Single", "Single")
        ' What Mono's grid runs when a value is typed or picked: it raises PropertyValueChanged.
        Dim TypeRow = Row(Doc, "Type")
        TypeRow.GetType().GetMethod("SetValue", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(TypeRow, {"Satin", Nothing})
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
        Dim Choices = Function(Label As String) Row(Doc, Label).PropertyDescriptor.Converter.GetStandardValues(CType(Row(Doc, Label), ITypeDescriptorContext)).Cast(Of String).ToArray()
        Assert.Equal(MyTypeOfStichLines, Choices("Type"))
        Assert.Equal(MyTypeOFeatherEdgeTypes, Choices("EdgeOffsetType"))
        Assert.Equal(64, Choices("Brother Color").Length)
    End Sub
End Class
