' Holds form-wide state: a shared list of graphic objects for cut, copy and paste, a point list, a
' paste offset, a current color number and top/left pairs for several dialogs, each starting at
' 100. The constructor builds the designer controls, and Dispose frees the component container
' before the base form's cleanup.
Namespace QuadaFen
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.

    Public MyCutCopyPasteGraphic As New List(Of GraphicOject)
    Public MyCurrentStichObject As New List(Of PointF)
    Public PasteOffset As Integer = 0
    Public SortingDialogTop As Integer = 100
    Public SortingDialogLeft As Integer = 100

    'Stitch/Position 
    Public JumpStitchDialogTop As Integer = 100
    Public JumpStitchDialogLeft As Integer = 100

    'Active/Outline Objekt Circle 
    Public CircularPatternDialogTop As Integer = 100
    Public CircularPatternDialogLeft As Integer = 100

    'Edit Polypoints 
    Public EditPatternPointsDialogTop As Integer = 100
    Public EditPatternPointsDialogLeft As Integer = 100

    'Move By Delta  
    Public MoveByDimensionDialogTop As Integer = 100
    Public MoveByDimensionDialogLeft As Integer = 100

    'Backup Pattern As XML
    Public PatternDialogTop As Integer = 100
    Public PatternDialogLeft As Integer = 100

    Public CurrentColorNumber As Integer = 1
    Private LastItem As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only when disposing is true and the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base cleanup still runs if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
