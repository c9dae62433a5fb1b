Imports System.Reflection

Public Class ResourcesTests
    <Fact>
    Public Sub FormsAndStringsLoadTheirResources()
        Started()
        For Each t In {GetType(MyDocument), GetType(CircularPatternForm), GetType(ColorsForm),
                       GetType(EditPatternPointsDialog), GetType(LetteringSpacingForm), GetType(MoveByDimensionForm),
                       GetType(PatternForm), GetType(QuickLetteringForm), GetType(SectionSorting), GetType(StitchPatternSelectionForm),
                       GetType(StitchSimulatorForm), GetType(TextForm), GetType(VisualFileSelectionForm), GetType(VisualLetteringSelectionForm)}
            ' Creating each form loads its designer resources; each is disposed at once without
            ' being shown.
            CType(Activator.CreateInstance(t), Form).Dispose()
        Next
        Using f As New LicenseKeyForm
            f.Show()
            Assert.StartsWith("Enter", f.InstructionsLabel.Text)
        End Using
        ' Resource properties are Friend shared members, so they are found with the NonPublic and
        ' Static flags; each string property is read once.
        Dim texts = GetType(My.Resources.Resources).GetProperties(BindingFlags.Static Or BindingFlags.NonPublic).
            Where(Function(p) p.PropertyType Is GetType(String)).Select(Function(p) CStr(p.GetValue(Nothing)))
        ' The test expects exactly 86 string resources to load as non-null.
        Assert.Equal(86, texts.Count(Function(s) s IsNot Nothing))
    End Sub
End Class
