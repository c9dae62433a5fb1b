Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices


Namespace QuadaFen
''' <summary>
''' Each instance shows one thread colour, whose position in BrotherThreadColors is passed to the
''' constructor and kept in Index.
''' </summary>
Public Class ThreadColorControl
    Dim Index As Integer

    ''' <summary>
    ''' Makes this colour current, then the sunken border marks this box; the colour is applied to
    ''' the graphic being created and to each selected object.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        MyTopForm.CurrentColorNumber = Index
        MyTopForm.ResetControls()

        PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D

        If Not IsNothing(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject) Then
            MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.ColorNumber = Index
            MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.Color = getColorFromIndex(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.ColorNumber)
            MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject.PathNeedsUpdate = True
            MyNewCurrentDocument.MyCanvasControl.DrawGraphicBeingCreated(MyNewCurrentDocument.MyCanvasControl.MyCurrentGraphObject)
        End If

        Dim ColorChanged As Boolean = False
        For Each MyGraphicObject In MyNewCurrentDocument.MyCanvasControl.MyGraphicObjects
            If MyGraphicObject.Selected Then
                MyNewCurrentDocument.MyCanvasControl.ChangeAllColors(MyGraphicObject, Index)
                ColorChanged = True
            End If
        Next
        ' The undo buffer is updated once after the loop, and only if at least one selected object
        ' changed.
        If ColorChanged Then MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()


    End Sub

    Public Sub New(ByVal MyIndex As Integer)
        MyBase.New()
        InitializeComponent()

        Index = MyIndex
        ' The tooltip shows the description from BrotherThreadColors at this index.
        ToolTip1.SetToolTip(PictureBox1, BrotherThreadColors.Item(Index).Description)
    End Sub
End Class
End Namespace
