Imports System.Drawing.Drawing2D
Imports System.Runtime.Serialization.Formatters.Binary

Namespace QuadaFen
Partial Public Class CanvasControl
    Inherits UserControl

    Public MovieState As String = "Stop"
    Public UpdateGrid As Boolean = True
    Public FileNameFromDialog As String = ""
    Public LastItemClicked As Integer
    Public ObjectBeingModified As Integer
    Public MoveActivated As Boolean
    Public StichLinePen, MyPathPen, OutlinePen, JumpPen, EdittingJumpPen, IsOverGraphicPen As Pen
    Private ControlKeyDown, Key1Down, Key2Down, Key3Down, Key4Down As Boolean
    ' Undo snapshots, and the serialized graphics of the one now shown, to tell which graphics an edit changed.
    Private UndoList As New List(Of UndoBuffer)
    Private UndoPosition As Integer = -1
    Private SnapshotBytes As New List(Of Byte())
    Private BackBuffer As Bitmap

    Public Sub New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        MyGraphicObjects = New List(Of GraphicOject)
        MultiPointIndexes = New List(Of MultiPointsClass)
        ColumnPoints0 = New List(Of PointF)
        ColumnPoints1 = New List(Of PointF)
        DXY = New PointF(1) {}
        CurrentMode = "Selecting"
        CurrentZoomValue = 100 / If(AppSettings.CalibrationValue > 0, AppSettings.CalibrationValue, 254)
        PathSelectionPen = New Pen(Color.Black, 6)
        MyPathPen = New Pen(Color.Black, 1)
        StichLinePen = New Pen(Color.Black, 1)
        JumpPen = New Pen(Color.Gray, 1)
        EdittingJumpPen = New Pen(Color.Cyan, 1)
        IsOverGraphicPen = New Pen(Color.Red, 2)
    End Sub

#Region "Key state"
    Public Function IsControlKeyPressed() As Boolean
        Return ControlKeyDown
    End Function
    Public Sub SetControlKey(ByVal Pressed As Boolean)
        ControlKeyDown = Pressed
    End Sub
    Public Function Is1KeyPressed() As Boolean
        Return Key1Down
    End Function
    Public Sub Set1Key(ByVal Pressed As Boolean)
        Key1Down = Pressed
    End Sub
    Public Function Is2KeyPressed() As Boolean
        Return Key2Down
    End Function
    Public Sub Set2Key(ByVal Pressed As Boolean)
        Key2Down = Pressed
    End Sub
    Public Function Is3KeyPressed() As Boolean
        Return Key3Down
    End Function
    Public Sub Set3Key(ByVal Pressed As Boolean)
        Key3Down = Pressed
    End Sub
    Public Function Is4KeyPressed() As Boolean
        Return Key4Down
    End Function
    Public Sub Set4Key(ByVal Pressed As Boolean)
        Key4Down = Pressed
    End Sub
#End Region

#Region "Drawing"
    ''' <summary>
    ''' Redraws the whole canvas into the back buffer (background, hoop and grid, every graphic, the
    ''' graphic being created) and repaints. DrawControlPoints is passed on to DrawPathAlreadyCreated:
    ''' False leaves the handles out, as the context menus shown while creating ask.
    ''' </summary>
    Public Sub DrawJustObjects(ByVal DrawControlPoints As Boolean)
        RenderCanvas(DrawControlPoints, If(IsCreating(), MyCurrentGraphObject, Nothing))
        Invalidate()
    End Sub

    Public Sub DrawGraphicBeingCreated(ByVal G As GraphicOject)
        RenderCanvas(True, G)
        Invalidate()
    End Sub

    Public Sub UpdateGraphicsNow()
        UpdateGrid = True
        DrawJustObjects(True)
    End Sub

    Private Function IsCreating() As Boolean
        Select Case CurrentMode
            Case "Creating", "CreatingColumn", "Freehand", "AddingSectionStartPath", "AddingJumpAnchorPoints"
                Return MyCurrentGraphObject IsNot Nothing AndAlso Not MyGraphicObjects.Any(Function(G) G Is MyCurrentGraphObject)
        End Select
        Return False
    End Function

    Private Sub RenderCanvas(ByVal DrawControlPoints As Boolean, ByVal Creating As GraphicOject)
        If ClientSize.Width < 1 Or ClientSize.Height < 1 Then Exit Sub
        If BackBuffer Is Nothing OrElse BackBuffer.Size <> ClientSize Then BackBuffer = New Bitmap(ClientSize.Width, ClientSize.Height)
        ' UpdateGrid asks for the view to be rebuilt: the cached paths are in screen coordinates.
        If UpdateGrid Then
            For Each G In MyGraphicObjects
                G.PathNeedsUpdate = True
                For Each C In G.ChildGraphic
                    C.PathNeedsUpdate = True
                Next
            Next
            UpdateGrid = False
        End If
        Dim Gr As Graphics = Graphics.FromImage(BackBuffer)
        Gr.Clear(BackColor)
        Gr.FillRectangle(New SolidBrush(AppSettings.CanvasColor), ClientRectangle)
        DrawHoopAndGrid(Gr)
        For i = 0 To MyGraphicObjects.Count - 1
            ' Passed as a local: a list item given ByRef is written back into the list, which ends any For Each over it.
            Dim G = MyGraphicObjects(i)
            DrawPathAlreadyCreated(G, If(i > 0, MyGraphicObjects(i - 1), Nothing), Gr, DrawControlPoints, Nothing)
        Next
        If Creating IsNot Nothing Then DrawCreating(Gr, Creating)
        DrawGuides(Gr, DrawControlPoints)
        Gr.Dispose()
        Dim Doc = TryCast(FindForm(), MyDocument)
        If Doc Is Nothing Then Exit Sub
        If Doc Is StartUp.MyNewCurrentDocument Then StartUp.MyTopForm.NumberOfStiches.Text = CStr(MyGraphicObjects.Sum(Function(G) StitchCount(G)))
        If Doc.GraphicObjectThumbnailGrid.Rows.Count = MyGraphicObjects.Count Then
            For i = 0 To MyGraphicObjects.Count - 1
                Doc.GraphicObjectThumbnailGrid.Rows(i).Cells(0).Value = MyGraphicObjects(i).Selected
                Doc.GraphicObjectThumbnailGrid.Rows(i).Cells(1).Value = MyGraphicObjects(i).Hide
            Next
        End If
    End Sub

    ' Construction lines are not stitched; containers stitch through their children.
    Private Function StitchCount(ByVal G As GraphicOject) As Integer
        If G.ConstructionLine Then Return 0
        Select Case G.TypeOfStichLine
            Case "Cutwork", "EmbroideryFont", "ObjectsChildren"
                Return G.ChildGraphic.Sum(Function(C) StitchCount(C))
        End Select
        Return G.StichLinePoints.Count
    End Function

    ' The hoop is centred on the design origin; grid sizes are millimetres (inches when Units = 1).
    Private Sub DrawHoopAndGrid(ByVal Gr As Graphics)
        Dim U As Single = GridUnit() * CurrentZoomValue
        Dim W As Single = AppSettings.Grid.Width * U / 2, H As Single = AppSettings.Grid.Height * U / 2
        If StartUp.MyTopForm.GridLinesMenu.Checked Then
            For Each D In {AppSettings.Grid.MinorDivision, AppSettings.Grid.MajorDivision}
                Dim P As New Pen(If(D = AppSettings.Grid.MajorDivision, Color.DarkGray, Color.Gainsboro))
                If D * U >= 3 Then
                    For k = 0 To CInt(Math.Floor(W / (D * U)))
                        Gr.DrawLine(P, CanvasStartX + k * D * U, CanvasStartY - H, CanvasStartX + k * D * U, CanvasStartY + H)
                        Gr.DrawLine(P, CanvasStartX - k * D * U, CanvasStartY - H, CanvasStartX - k * D * U, CanvasStartY + H)
                    Next
                    For k = 0 To CInt(Math.Floor(H / (D * U)))
                        Gr.DrawLine(P, CanvasStartX - W, CanvasStartY + k * D * U, CanvasStartX + W, CanvasStartY + k * D * U)
                        Gr.DrawLine(P, CanvasStartX - W, CanvasStartY - k * D * U, CanvasStartX + W, CanvasStartY - k * D * U)
                    Next
                End If
            Next
        End If
        Gr.DrawRectangle(New Pen(Color.Black, 2), CanvasStartX - W, CanvasStartY - H, 2 * W, 2 * H)
    End Sub

    ' The graphic being drawn: its outline, its children's, its points, and a line on to the mouse.
    Private Sub DrawCreating(ByVal Gr As Graphics, ByVal G As GraphicOject)
        Dim M As New Matrix
        M.Translate(CanvasStartX, CanvasStartY)
        M.Scale(CurrentZoomValue, CurrentZoomValue)
        Dim P As New Pen(G.Color, 1)
        For Each Part In {G}.Concat(G.ChildGraphic)
            CreatePaths(Part)
            Part.MainPath.Transform(M)
            Gr.DrawPath(P, Part.MainPath)
            Dim Pts = Part.PathPoints.ToArray
            If Pts.Length > 0 Then M.TransformPoints(Pts)
            For Each Q In Pts
                Gr.DrawRectangle(P, Q.X - 2, Q.Y - 2, 4, 4)
            Next
            If Part Is G And Pts.Length > 0 And CurrentMode = "Creating" Then Gr.DrawLine(P, Pts.Last, CurrentMousePoint)
        Next
    End Sub

    Private Sub CanvasControl_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        If BackBuffer Is Nothing OrElse BackBuffer.Size <> ClientSize Then RenderCanvas(True, If(IsCreating(), MyCurrentGraphObject, Nothing))
        If BackBuffer IsNot Nothing Then e.Graphics.DrawImageUnscaled(BackBuffer, 0, 0)
    End Sub

    Private Sub JoinFormResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AddHandler FindForm().ResizeEnd, AddressOf MyDocument_ResizeEnd
    End Sub

    ''' <summary>
    ''' Builds MainPath and MainPathFlattened in design units from PathPoints and PointTypes:
    ''' EndPoint-ControlPoint-ControlPoint-EndPoint is a Bézier, any other pair a line. A closed
    ''' figure runs back to the first point (as a Bézier when it ends on two control points).
    ''' </summary>
    Public Sub CreatePaths(ByVal G As GraphicOject)
        G.MainPath = New GraphicsPath
        Dim P As New List(Of PointF)(G.PathPoints)
        Dim T As New List(Of String)(G.PointTypes)
        If G.Closed And P.Count > 1 Then
            P.Add(P(0))
            T.Add("EndPoint")
        End If
        Dim i = 0
        While i < P.Count - 1
            If i + 3 < P.Count AndAlso T(i + 1) = "ControlPoint" AndAlso T(i + 2) = "ControlPoint" Then
                G.MainPath.AddBezier(P(i), P(i + 1), P(i + 2), P(i + 3))
                i += 3
            Else
                G.MainPath.AddLine(P(i), P(i + 1))
                i += 1
            End If
        End While
        If G.Closed Then G.MainPath.CloseFigure()
        G.MainPathFlattened = CType(G.MainPath.Clone, GraphicsPath)
    End Sub

    Public Function SetImageOpacity(ByVal Img As Image, ByVal Opacity As Single) As Image
        Dim Result As New Bitmap(Img.Width, Img.Height)
        Dim Attributes As New Imaging.ImageAttributes
        Attributes.SetColorMatrix(New Imaging.ColorMatrix With {.Matrix33 = Opacity})
        Using Gr = Graphics.FromImage(Result)
            Gr.DrawImage(Img, New Rectangle(0, 0, Img.Width, Img.Height), 0, 0, Img.Width, Img.Height, GraphicsUnit.Pixel, Attributes)
        End Using
        Return Result
    End Function

    ''' <summary>
    ''' Automatic satin: ChildGraphic(0) becomes the outline moved SatinWidthInside inwards,
    ''' ChildGraphic(1) the outline moved SatinWidthOutside outwards (left and right of the direction
    ''' of travel for an open line).
    ''' </summary>
    Public Sub OffsetGraphic(ByVal G As GraphicOject)
        OffsetPoints(G.ChildGraphic(0), G.SatinWidthInside, G.Closed)
        OffsetPoints(G.ChildGraphic(1), -G.SatinWidthOutside, G.Closed)
    End Sub

    Private Sub OffsetPoints(ByVal C As GraphicOject, ByVal D As Single, ByVal Closed As Boolean)
        Dim P = C.PathPoints.ToArray
        Dim N = P.Length
        Dim Area As Single = 0
        For i = 0 To N - 1
            Area += P(i).X * P((i + 1) Mod N).Y - P((i + 1) Mod N).X * P(i).Y
        Next
        If Closed And Area < 0 Then D = -D
        For i = 0 To N - 1
            ' Each point moves along the mitred normals of the segments to its distinct neighbours.
            Dim N1 = UnitNormal(Neighbour(P, i, -1, Closed), P(i)), N2 = UnitNormal(P(i), Neighbour(P, i, 1, Closed))
            Dim K As Single = 1
            If (N1.X <> 0 Or N1.Y <> 0) And (N2.X <> 0 Or N2.Y <> 0) Then K = Math.Max(0.1F, 1 + N1.X * N2.X + N1.Y * N2.Y)
            C.PathPoints(i) = New PointF(P(i).X + D * (N1.X + N2.X) / K, P(i).Y + D * (N1.Y + N2.Y) / K)
        Next
    End Sub

    Private Function Neighbour(ByVal P() As PointF, ByVal i As Integer, ByVal Direction As Integer, ByVal Closed As Boolean) As PointF
        Dim j = i
        For Steps = 1 To P.Length - 1
            j += Direction
            If Closed Then j = (j + P.Length) Mod P.Length
            If j < 0 Or j >= P.Length Then Exit For
            If P(j) <> P(i) Then Return P(j)
        Next
        Return P(i)
    End Function

    Private Function UnitNormal(ByVal A As PointF, ByVal B As PointF) As PointF
        Dim L = Distance(A, B)
        If L = 0 Then Return New PointF(0, 0)
        Return New PointF(CSng(-(B.Y - A.Y) / L), CSng((B.X - A.X) / L))
    End Function

    ' Reflects the first selected graphic in the line buttons.
    Public Sub UpdateObjectButtons()
        Dim G = MyGraphicObjects.FirstOrDefault(Function(X) X.Selected)
        If G IsNot Nothing Then StartUp.MyTopForm.CloseUncloseMenu.Checked = G.Closed
    End Sub
#End Region

#Region "Undo"
    ''' <summary>
    ''' Renumbers the IDs, flags the graphics that differ from the last undo step for a path and
    ''' stitch rebuild, redraws, stores a deep copy of the graphics as the newest undo step (dropping
    ''' any redo steps), marks the document changed and refills the thumbnail list.
    ''' </summary>
    Public Sub UpdateUndoBuffer()
        For i = 0 To MyGraphicObjects.Count - 1
            MyGraphicObjects(i).ID = i + 1
            If i >= SnapshotBytes.Count OrElse Not ToBytes(MyGraphicObjects(i)).SequenceEqual(SnapshotBytes(i)) Then FlagForUpdate(MyGraphicObjects(i), False)
        Next
        DrawJustObjects(True)
        ' The step is taken once the stitches are rebuilt, so the next edit compares against them.
        SnapshotBytes = MyGraphicObjects.Select(Function(G) ToBytes(G)).ToList
        UndoList.RemoveRange(UndoPosition + 1, UndoList.Count - UndoPosition - 1)
        UndoList.Add(New UndoBuffer With {.GraphicInstance = SnapshotBytes.Select(Function(B) FromBytes(B)).ToList})
        UndoPosition = UndoList.Count - 1
        Dim Doc = TryCast(FindForm(), MyDocument)
        If Doc IsNot Nothing Then Doc.DocumentStatus = "Changed"
        UpdatePropertyGrid()
        FillThumbnailGrid()
    End Sub

    Public Sub UndoOperation()
        If UndoPosition > 0 Then
            UndoPosition -= 1
            RestoreUndoStep()
        End If
    End Sub

    Public Sub RedoOperation()
        If UndoPosition < UndoList.Count - 1 Then
            UndoPosition += 1
            RestoreUndoStep()
        End If
    End Sub

    Private Sub RestoreUndoStep()
        MyGraphicObjects = UndoList(UndoPosition).GraphicInstance.Select(Function(G) FromBytes(ToBytes(G))).ToList
        For Each G In MyGraphicObjects
            FlagForUpdate(G, True)
        Next
        DrawJustObjects(True)
        SnapshotBytes = MyGraphicObjects.Select(Function(G) ToBytes(G)).ToList
        UpdatePropertyGrid()
        FillThumbnailGrid()
    End Sub

    Private Sub FlagForUpdate(ByVal G As GraphicOject, ByVal Initialize As Boolean)
        If Initialize Then G.InitializeNonSerialiableComponents()
        G.PathNeedsUpdate = True
        G.StichesNeedUpdate = True
        For Each C In G.ChildGraphic
            FlagForUpdate(C, Initialize)
        Next
    End Sub

    Private Shared Function ToBytes(ByVal G As GraphicOject) As Byte()
        Using M As New IO.MemoryStream
            Call New BinaryFormatter().Serialize(M, G)
            Return M.ToArray
        End Using
    End Function

    Private Shared Function FromBytes(ByVal B As Byte()) As GraphicOject
        Using M As New IO.MemoryStream(B)
            Return CType(New BinaryFormatter().Deserialize(M), GraphicOject)
        End Using
    End Function
#End Region

#Region "Objects"
    ''' <summary>
    ''' Starts a new MyCurrentGraphObject (not yet in MyGraphicObjects) in the current thread colour,
    ''' with the settings of the default graphic when one was loaded.
    ''' </summary>
    Public Sub CreateNewGraphObject()
        MyCurrentGraphObject = New GraphicOject
        MyCurrentGraphObject.InitializeNonSerialiableComponents()
        Dim N = StartUp.MyTopForm.CurrentColorNumber
        If DefaultFileGraphicObject.Count > 0 Then
            MyCurrentGraphObject.SetToDefaults(DefaultFileGraphicObject(0), N, getColorFromIndex(N))
        Else
            MyCurrentGraphObject.SetToDefaults(N, getColorFromIndex(N))
            MyCurrentGraphObject.Opacity = 1
        End If
        MyCurrentGraphObject.PathNeedsUpdate = True
        MyCurrentGraphObject.StichesNeedUpdate = True
    End Sub

    Public Sub AddPointsToCurrentGraphic(ByVal P As PointF)
        AddPathPoint(MyCurrentGraphObject, P, "EndPoint")
    End Sub

    ''' <summary>
    ''' The graphics in stitching order, except that within each run of consecutive graphics set to
    ''' GroupColors those of one colour are stitched together, colours in order of first use.
    ''' </summary>
    Public Function OrderGraphicByColor() As List(Of GraphicOject)
        Dim Result As New List(Of GraphicOject)
        Dim Run As New List(Of GraphicOject)
        For Each G In MyGraphicObjects.Concat({Nothing})
            If G IsNot Nothing AndAlso G.GroupColors Then
                Run.Add(G)
            Else
                Result.AddRange(Run.GroupBy(Function(X) X.ColorNumber).SelectMany(Function(X) X))
                Run.Clear()
                If G IsNot Nothing Then Result.Add(G)
            End If
        Next
        Return Result
    End Function

    ' Bounds in design units; FirstTimeThrough starts R afresh, otherwise R grows to take G in.
    Public Sub GetMaxRectangle(ByRef R As RectangleF, ByVal G As GraphicOject, ByVal FirstTimeThrough As Boolean)
        Dim P = If(G.PathPoints.Count > 0, G.PathPoints, G.StichLinePoints)
        Dim B = PointBounds(P)
        R = If(FirstTimeThrough, B, RectangleF.Union(R, B))
    End Sub

    Public Sub GetMaxRectangle(ByRef R As RectangleF)
        Dim First = True
        For Each G In MyGraphicObjects.Where(Function(X) X.Selected)
            GetMaxRectangle(R, G, First)
            First = False
        Next
    End Sub

    Public Sub GetCopyPasteGraphicMaxRectangle(ByRef R As RectangleF)
        Dim First = True
        For Each G In StartUp.MyTopForm.MyCutCopyPasteGraphic
            GetMaxRectangle(R, G, First)
            First = False
        Next
    End Sub

    ' Objects are rebuilt from their linked file (when linked) and their stitches recomputed.
    Public Sub UpdateObjectsNow()
        For Each G In MyGraphicObjects.Where(Function(X) X.TypeOfStichLine = "Object")
            FlagForUpdate(G, False)
        Next
        DrawJustObjects(True)
    End Sub

    ' An Object is not edited point by point.
    Public Function CheckIfAnObject(ByVal G As GraphicOject) As Boolean
        Return G.TypeOfStichLine = "Object"
    End Function

    Public Function CheckIfAnObject(ByVal GraphicIndex As Integer) As Boolean
        Return CheckIfAnObject(MyGraphicObjects(GraphicIndex))
    End Function

    ''' <summary>Reverses the stitching direction of one graphic (and of manual satin sides).</summary>
    Public Sub ReversePointOrder(ByVal GraphicIndex As Integer)
        Dim G = MyGraphicObjects(GraphicIndex)
        Dim Parts As IEnumerable(Of GraphicOject) = If(G.SatinManual, {G}.Concat(G.ChildGraphic), {G})
        For Each Part In Parts
            Part.PathPoints.Reverse()
            Part.PointTypes.Reverse()
            Part.NodeSnaps.Reverse()
        Next
        FlagForUpdate(G, False)
        UpdateUndoBuffer()
    End Sub

    Public Sub ReverseInsideOutsideOrder(ByVal GraphicIndex As Integer)
        Dim G = MyGraphicObjects(GraphicIndex)
        Dim Inside = G.ChildGraphic(0)
        G.ChildGraphic(0) = G.ChildGraphic(1)
        G.ChildGraphic(1) = Inside
        FlagForUpdate(G, False)
        UpdateUndoBuffer()
    End Sub

    Public Sub ChangeAllColors(ByVal G As GraphicOject, ByVal ColorIndex As Integer)
        G.ColorNumber = ColorIndex
        G.Color = getColorFromIndex(ColorIndex)
        G.PathNeedsUpdate = True
        G.StichesNeedUpdate = True
        For Each C In G.ChildGraphic
            ChangeAllColors(C, ColorIndex)
        Next
    End Sub

    ''' <summary>Appends the second curve's points to the first and removes the second.</summary>
    Public Sub JoinTheseTwoCurves(ByVal FirstIndex As Integer, ByVal SecondIndex As Integer)
        MultiStepIndex = 0
        If FirstIndex = SecondIndex Then Exit Sub
        Dim First = MyGraphicObjects(FirstIndex), Second = MyGraphicObjects(SecondIndex)
        First.PathPoints.AddRange(Second.PathPoints)
        First.PointTypes.AddRange(Second.PointTypes)
        First.NodeSnaps.AddRange(Second.NodeSnaps)
        MyGraphicObjects.RemoveAt(SecondIndex)
        FlagForUpdate(First, False)
        UpdateUndoBuffer()
    End Sub
#End Region

#Region "Thumbnail grid"
    ' One row per graphic: Selected, Hidden, ID, thumbnail, then one check box per hoop.
    Private Sub FillThumbnailGrid()
        Dim Doc = TryCast(FindForm(), MyDocument)
        If Doc Is Nothing Then Exit Sub
        Dim Grid = Doc.GraphicObjectThumbnailGrid
        Dim Hoops = If(MyGraphicObjects.Count > 0, MyGraphicObjects(0).MultiHoop.Count, 0)
        While Grid.Columns.Count < 4 + Hoops
            Grid.Columns.Add(New DataGridViewCheckBoxColumn With {.HeaderText = "Hoop " & Grid.Columns.Count - 3, .Width = 40})
        End While
        While Grid.Columns.Count > 4 + Hoops
            Grid.Columns.RemoveAt(Grid.Columns.Count - 1)
        End While
        Grid.Rows.Clear()
        For i = 0 To MyGraphicObjects.Count - 1
            Dim G = MyGraphicObjects(i)
            Dim Thumb As New Bitmap(1, 1)
            DrawPathAlreadyCreated(G, If(i > 0, MyGraphicObjects(i - 1), Nothing), Nothing, False, Thumb)
            Dim Row = Grid.Rows(Grid.Rows.Add(G.Selected, G.Hide, G.ID, New Bitmap(Thumb, 64, 64)))
            Thumb.Dispose()
            For h = 0 To Math.Min(Hoops, G.MultiHoop.Count) - 1
                Row.Cells(4 + h).Value = G.MultiHoop(h).IsStitched
            Next
        Next
    End Sub

    Public Sub ScrollToGraphicCell()
        Dim Doc = TryCast(FindForm(), MyDocument)
        Dim i = MyGraphicObjects.FindIndex(Function(G) G.Selected)
        If Doc IsNot Nothing AndAlso i >= 0 AndAlso i < Doc.GraphicObjectThumbnailGrid.Rows.Count Then Doc.GraphicObjectThumbnailGrid.FirstDisplayedScrollingRowIndex = i
    End Sub
#End Region

End Class
End Namespace
