Imports System.Drawing.Drawing2D
Namespace QuadaFen
''' <summary>
''' Shared drawing and palette helpers: the Brother thread palette, point transforms, hit-testing
''' and drawing of edit handles, and bounding boxes of graphics.
''' </summary>
Module Misc

    ''' <summary>
    ''' One palette entry; BuildColorTable leaves CatalogNumber empty and fills only Color and
    ''' Description.
    ''' </summary>
    Public Class ThreadColorTypes
        Public Color As Color
        Public Description As String
        Public CatalogNumber As String
    End Class

    ''' <summary>
    ''' Filled by BuildColorTable, where the list index is the colour number that getColorFromIndex
    ''' and the exporters look up.
    ''' </summary>
    Public BrotherThreadColors As New List(Of ThreadColorTypes)
    Public JefThreadColors(77) As ThreadColorTypes
    Public Mytimestamp As Integer
    Public DiffTimes As String
    Public TimesRedrawingGraphics As String

    ''' <summary>
    ''' The Brother (PEC) thread palette: slot 0 unknown, 1..64 the threads a ColorNumber selects.
    ''' </summary>
    Public Sub BuildColorTable()
        ' Entries are separated by ';' and each entry is "name,R,G,B"; the order of the entries
        ' sets each colour's index.
        Dim t As String = "Unknown,0,0,0;Prussian Blue,14,31,124;Blue,10,85,163;Teal Green,48,135,119;Corn Flower Blue,75,107,175;" &
            "Red,237,23,31;Reddish Brown,209,92,0;Magenta,145,54,151;Light Lilac,228,154,203;Lilac,145,95,172;Mint Green,158,214,125;" &
            "Deep Gold,232,169,0;Orange,254,186,53;Yellow,255,255,0;Lime Green,112,188,31;Brass,186,152,0;Silver,168,168,168;" &
            "Russet Brown,125,111,0;Cream Brown,255,255,179;Pewter,79,85,86;Black,0,0,0;Ultramarine,11,61,145;Royal Purple,119,1,118;" &
            "Dark Gray,41,49,51;Dark Brown,42,19,1;Deep Rose,246,74,138;Light Brown,178,118,36;Salmon Pink,252,187,197;" &
            "Vermilion,254,55,15;White,240,240,240;Violet,106,28,138;Seacrest,168,221,196;Sky Blue,37,132,187;Pumpkin,254,179,67;" &
            "Cream Yellow,255,243,107;Khaki,208,166,96;Clay Brown,209,84,0;Leaf Green,102,186,73;Peacock Blue,19,74,70;Gray,135,135,135;" &
            "Warm Gray,216,204,198;Dark Olive,67,86,7;Flesh Pink,253,217,222;Pink,249,147,188;Deep Green,0,56,34;Lavender,178,175,212;" &
            "Wisteria Violet,104,106,176;Beige,239,227,185;Carmine,247,56,102;Amber Red,181,75,100;Olive Green,19,43,26;" &
            "Dark Fuchsia,199,1,86;Tangerine,254,158,50;Light Blue,168,222,235;Emerald Green,0,103,62;Purple,78,41,144;" &
            "Moss Green,47,126,32;Flesh Pink,255,204,204;Harvest Gold,255,217,17;Electric Blue,9,91,166;Lemon Yellow,240,249,112;" &
            "Fresh Green,227,243,91;Orange,255,153,0;Cream Yellow,255,240,141;Applique,255,200,200"
        ' Clearing first lets BuildColorTable run again without appending a second copy, which
        ' would shift no index but leave stale duplicates after slot 64.
        BrotherThreadColors.Clear()
        For Each e As String In t.Split(";"c)
            Dim f() As String = e.Split(","c)
            ' CInt parses each channel, and Color.FromArgb with three values gives an opaque
            ' colour.
            BrotherThreadColors.Add(New ThreadColorTypes With {.Description = f(0), .CatalogNumber = "", .Color = Color.FromArgb(CInt(f(1)), CInt(f(2)), CInt(f(3)))})
        Next
    End Sub

    Public Function getColorFromIndex(ByVal index As Integer) As Color
        ' An out-of-range index falls back to slot 0, so BuildColorTable must have run; on an
        ' empty list even slot 0 does not exist.
        If index < 0 Or index >= BrotherThreadColors.Count Then index = 0
        Return BrotherThreadColors(index).Color
    End Function

    ''' <summary>
    ''' Rotates about center by angle degrees, the way Matrix.RotateAt does.
    ''' </summary>
    Public Function RotatePoints(ByVal points As List(Of PointF), ByVal center As PointF, ByVal angle As Single) As List(Of PointF)
        ' TransformPoints rewrites the array in place, and ToArray makes a new array, so the
        ' caller's list keeps its original points.
        Dim a() As PointF = points.ToArray
        ' Empty input returns a new empty list without creating a Matrix.
        If a.Length = 0 Then Return New List(Of PointF)
        Using m As New Matrix
            m.RotateAt(angle, center)
            m.TransformPoints(a)
        End Using
        Return a.ToList
    End Function

    Public Function TranslatePoints(ByVal points As PointF(), ByVal dx As Single, ByVal dy As Single) As List(Of PointF)
        ' Returns a new list and leaves the input array unchanged.
        Return points.Select(Function(p) New PointF(p.X + dx, p.Y + dy)).ToList
    End Function

    ''' <summary>
    ''' Finds the handle under the cursor among the selected graphics and their children; the handle
    ''' paths are in screen coordinates.
    ''' </summary>
    Public Function IsOverWhichCurveAndHandle(ByVal canvas As CanvasControl, ByRef ParentCurve As Integer, ByRef ChildCurve As Integer, ByRef Handle As Integer, ByRef IsChild As Boolean) As Boolean
        ' Graphics are searched in list order, and a parent's own handles are tested before its
        ' children's; the first hit wins and sets all four ByRef outputs, which are left untouched
        ' when the function returns False.
        For p As Integer = 0 To canvas.MyGraphicObjects.Count - 1
            Dim g As GraphicOject = canvas.MyGraphicObjects(p)
            If Not g.Selected Then Continue For
            Dim h As Integer = HandleUnderCursor(canvas, g)
            If h >= 0 Then
                ParentCurve = p : ChildCurve = 0 : Handle = h : IsChild = False
                Return True
            End If
            If g.ChildGraphic Is Nothing Then Continue For
            For c As Integer = 0 To g.ChildGraphic.Count - 1
                h = HandleUnderCursor(canvas, g.ChildGraphic(c))
                If h >= 0 Then
                    ParentCurve = p : ChildCurve = c : Handle = h : IsChild = True
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    Private Function HandleUnderCursor(ByVal canvas As CanvasControl, ByVal g As GraphicOject) As Integer
        ' -1 means no handle is hit, including when CreateHandles has not yet run for this
        ' graphic.
        If g.HandlePath Is Nothing Then Return -1
        ' Only indices present in both HandlePath and PathPoints are tested, so a handle list
        ' built before points were added or removed cannot index past the points.
        For i As Integer = 0 To Math.Min(g.HandlePath.Count, g.PathPoints.Count) - 1
            If g.HandlePath(i).IsVisible(canvas.CurrentMousePoint) Then
                ' This is a side effect of hit-testing: the graphic remembers which handle is
                ' under the cursor.
                g.OverThisHandle = i
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' One handle per path point in design units, 8 screen pixels wide at any zoom: squares on end
    ''' points, circles on control points.
    ''' </summary>
    Public Sub CreateHandles(ByVal canvas As CanvasControl, ByVal g As GraphicOject)
        ' Dividing by the zoom keeps the handle the same size on screen: at zoom 2 the side is 4
        ' design units, which is 8 pixels after scaling.
        Dim s As Single = 8 / canvas.CurrentZoomValue
        g.HandlePath = New List(Of GraphicsPath)
        For i As Integer = 0 To g.PathPoints.Count - 1
            Dim r As New RectangleF(g.PathPoints(i).X - s / 2, g.PathPoints(i).Y - s / 2, s, s)
            Dim path As New GraphicsPath
            ' A point with no entry in PointTypes gets a square.
            If i < g.PointTypes.Count AndAlso g.PointTypes(i) = "ControlPoint" Then path.AddEllipse(r) Else path.AddRectangle(r)
            g.HandlePath.Add(path)
        Next
    End Sub

    ''' <summary>
    ''' The bounding box of the path points and a handle at each of its corners and edge middles.
    ''' </summary>
    Public Sub CreateBoundingBoxHandlePath(ByVal canvas As CanvasControl, ByVal g As GraphicOject)
        g.BoundingBoxHandlePath = New List(Of GraphicsPath)
        ' PointBounds uses Min and Max, which throw on an empty sequence, so the method stops here
        ' with an empty handle list.
        If g.PathPoints.Count = 0 Then Exit Sub
        g.BoundingBoxRectangle = PointBounds(g.PathPoints)
        Dim s As Single = 8 / canvas.CurrentZoomValue
        Dim b As RectangleF = g.BoundingBoxRectangle
        ' A 3 x 3 grid of fractions without its centre gives 8 handles, ordered by column (left,
        ' middle, right), and within each column from top to bottom.
        For Each f In {0, 0.5F, 1}
            For Each k In {0, 0.5F, 1}
                If f = 0.5F And k = 0.5F Then Continue For
                Dim path As New GraphicsPath
                path.AddRectangle(New RectangleF(b.X + f * b.Width - s / 2, b.Y + k * b.Height - s / 2, s, s))
                g.BoundingBoxHandlePath.Add(path)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Draws the handles of g and fills the one under the cursor, which becomes g.OverThisHandle.
    ''' View > Handle IDs writes each handle's point index beside it; View > Control Point Tangents
    ''' draws a dashed line from each control point to the end point of its Bezier segment.
    ''' </summary>
    Public Sub HighlightWhichHandleOver(ByVal canvas As CanvasControl, ByVal g As GraphicOject, ByVal gfx As Graphics)
        If g.HandlePath Is Nothing Then Exit Sub
        ' Uses the same guard as HandleUnderCursor, so drawing and hit-testing cover the same
        ' handles.
        Dim n As Integer = Math.Min(g.HandlePath.Count, g.PathPoints.Count)
        Using TangentPen As New Pen(Color.Gray) With {.DashStyle = DashStyle.Dash}
            For i As Integer = 0 To n - 1
                ' Every handle under the cursor is filled, and OverThisHandle keeps the last one,
                ' whereas HandleUnderCursor keeps the first.
                If g.HandlePath(i).IsVisible(canvas.CurrentMousePoint) Then
                    g.OverThisHandle = i
                    gfx.FillPath(Brushes.Red, g.HandlePath(i))
                Else
                    gfx.DrawPath(Pens.Blue, g.HandlePath(i))
                End If
                Dim b As RectangleF = g.HandlePath(i).GetBounds
                If StartUp.MyTopForm.HandleIDsMenu.Checked Then gfx.DrawString(CStr(i), canvas.Font, Brushes.Black, b.Right, b.Bottom)
                If StartUp.MyTopForm.ControlPointTangentsMenu.Checked AndAlso i < g.PointTypes.Count AndAlso g.PointTypes(i) = "ControlPoint" Then
                    ' The partner is the previous point when that point is not a control point,
                    ' and otherwise the next one: for types End, Control, Control, End, point 1
                    ' pairs with 0 and point 2 pairs with 3.
                    Dim e As Integer = If(i > 0 AndAlso g.PointTypes(i - 1) <> "ControlPoint", i - 1, i + 1)
                    ' The partner index may run past the handles when the control point is last.
                    If e >= n Then Continue For
                    Dim c As RectangleF = g.HandlePath(e).GetBounds
                    gfx.DrawLine(TangentPen, b.X + b.Width / 2, b.Y + b.Height / 2, c.X + c.Width / 2, c.Y + c.Height / 2)
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Adds a point at Index (the end by default), keeping PathPoints, PointTypes and NodeSnaps index-parallel.
    ''' </summary>
    Public Sub AddPathPoint(ByVal g As GraphicOject, ByVal p As PointF, ByVal PointType As String, Optional ByVal Index As Integer = -1)
        ' The default of -1 appends.
        If Index < 0 Then Index = g.PathPoints.Count
        g.PathPoints.Insert(Index, p)
        g.PointTypes.Insert(Index, PointType)
        ' All three lists get an entry at the same index, so a point's type and snap settings stay
        ' aligned with it.
        g.NodeSnaps.Insert(Index, New NodeSnapsClass)
    End Sub

    Public Function Distance(ByVal a As PointF, ByVal b As PointF) As Single
        Return CSng(Math.Sqrt((a.X - b.X) ^ 2 + (a.Y - b.Y) ^ 2))
    End Function

    Public Function PointBounds(ByVal pts As IEnumerable(Of PointF)) As RectangleF
        ' Throws on an empty sequence, so callers check for points first.
        Return RectangleF.FromLTRB(pts.Min(Function(p) p.X), pts.Min(Function(p) p.Y), pts.Max(Function(p) p.X), pts.Max(Function(p) p.Y))
    End Function

    Public Function IsOdd(ByVal n As Integer) As Boolean
        ' VB Mod keeps the sign of n, so -3 Mod 2 is -1, which still counts as odd.
        Return n Mod 2 <> 0
    End Function

    Public Function GetTickCount() As Integer
        ' Milliseconds since system start; the Integer wraps to negative after about 24.9 days.
        Return Environment.TickCount
    End Function

    ''' <summary>
    ''' Fills box with the centre (0), (minX, minY) (1), (maxX, minY) (2), (maxX, maxY) (3) and
    ''' (minX, maxY) (4) of the flattened outline, rotated by angle about the centre of the unrotated
    ''' outline.
    ''' </summary>
    Public Sub GetBoundingBox(ByVal g As GraphicOject, ByVal box() As PointF, Optional ByVal angle As Single = 0)
        Dim pts() As PointF = g.MainPathFlattened.PathPoints
        ' With no points, box is left as it was.
        If pts.Length = 0 Then Exit Sub
        Dim r As RectangleF = g.MainPathFlattened.GetBounds
        ' The centre is taken before rotation, so box(0) is always the centre of the unrotated
        ' outline.
        Dim c As New PointF(r.X + r.Width / 2, r.Y + r.Height / 2)
        If angle <> 0 Then
            Using m As New Matrix
                m.RotateAt(angle, c)
                m.TransformPoints(pts)
            End Using
            ' These are the axis-aligned bounds of the rotated points, so they can grow: a 10 x 10
            ' square at 45 degrees is about 14.14 wide.
            r = PointBounds(pts)
        End If
        ' box must have at least five elements.
        box(0) = c
        box(1) = New PointF(r.Left, r.Top)
        box(2) = New PointF(r.Right, r.Top)
        box(3) = New PointF(r.Right, r.Bottom)
        box(4) = New PointF(r.Left, r.Bottom)
    End Sub

End Module
End Namespace
