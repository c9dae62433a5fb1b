Imports System.Text.RegularExpressions
Namespace QuadaFen
Module ImportModule

    ''' <summary>
    ''' Non-serialised parts are initialised first, then SetToDefaults applies the palette number
    ''' and its colour.
    ''' </summary>
    Private Function NewImportedGraphic(ByVal ColorNumber As Integer) As GraphicOject
        Dim g As New GraphicOject
        g.InitializeNonSerialiableComponents()
        g.SetToDefaults(ColorNumber, getColorFromIndex(ColorNumber))
        Return g
    End Function

    ''' <summary>
    ''' One object per colour run of a PES (or PEC) file: its path points are the file's stitches,
    ''' sewn as drawn, in the file's palette colour.
    ''' </summary>
    Public Function ReadPESFile(ByVal FileName As String) As List(Of GraphicOject)
        Dim Data() As Byte = IO.File.ReadAllBytes(FileName)
        ' A file that begins with "#PEC" is a bare PEC file whose data starts at byte 8. Otherwise
        ' the Int32 stored at byte 8 of the PES file gives the offset of its PEC section.
        Dim PecStart As Integer = If(Text.Encoding.ASCII.GetString(Data, 0, 4) = "#PEC", 8, BitConverter.ToInt32(Data, 8))
        Dim Result As New List(Of GraphicOject)
        For Each b As StitchBlocks In ReadPec(Data, PecStart)
            ' Colour indexes from 1 to 64 are used directly as palette numbers. Any other index is
            ' turned into a colour and matched to the nearest BrotherThreadColors entry.
            Dim g As GraphicOject = NewImportedGraphic(If(b.colorindex >= 1 And b.colorindex <= 64, b.colorindex, FindMatchingColor(getColorFromIndex(b.colorindex), BrotherThreadColors.ToArray)))
            For Each p As Point In b.Mypoints
                ' Every stitch becomes an end point with no control points, so the object sews the
                ' file's stitches in their order.
                AddPathPoint(g, p, "EndPoint")
            Next
            g.TypeOfStichLine = "AsDrawnSingle"
            Result.Add(g)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' One object per subpath of each SVG path element, in 0.1 mm: user units are px at 96 per inch
    ''' unless the width is given in mm, cm or in with a viewBox. Lines, cubic and quadratic Béziers
    ''' (arcs as lines); Z closes the object. The colour is the stroke, else the fill, nearest in the
    ''' palette.
    ''' </summary>
    Public Function ReadSVGFile(ByVal FileName As String) As List(Of GraphicOject)
        Dim Doc As XDocument = XDocument.Load(FileName)
        Dim Root As XElement = Doc.Root
        ' By default one user unit is one pixel at 96 per inch, giving 254/96, about 2.646 tenths
        ' of a millimetre.
        Dim Scale As Single = 254.0F / 96
        Dim Width As Match = Regex.Match(CStr(Root.Attribute("width")), "^([\d.]+)(mm|cm|in)$")
        If Width.Success And Root.Attribute("viewBox") IsNot Nothing Then
            Dim Box() As String = Regex.Split(Root.Attribute("viewBox").Value.Trim, "[\s,]+")
            ' Box(2) is the viewBox width. For example, width "100mm" with viewBox "0 0 500 500"
            ' gives 100*10/500 = 2 tenths of a millimetre per unit. Trim keeps a leading space
            ' from producing an empty first field.
            Scale = CSng(Val(Width.Groups(1).Value) * New Dictionary(Of String, Double) From {{"mm", 10}, {"cm", 100}, {"in", 254}}(Width.Groups(2).Value) / Val(Box(2)))
        End If
        Dim Result As New List(Of GraphicOject)
        For Each PathElement As XElement In Root.Descendants.Where(Function(e) e.Name.LocalName = "path")
            Dim ColorNumber As Integer = FindMatchingColor(SvgColor(PathElement), BrotherThreadColors.ToArray)
            ' Each token is either a single command letter or a number with optional sign,
            ' decimals and exponent. For example, "M10-5.5.5" splits into M, 10, -5.5 and .5.
            Dim Tokens = Regex.Matches(CStr(PathElement.Attribute("d")), "[A-Za-z]|-?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?").Cast(Of Match).Select(Function(m) m.Value).ToList
            Dim g As GraphicOject = Nothing
            Dim Cur, StartPoint, LastControl As PointF
            Dim Cmd As Char, LastCmd As Char
            Dim i As Integer = 0
            ' Num returns the next token and advances i. Every coordinate read therefore consumes
            ' tokens strictly in order.
            Dim Num As Func(Of Single) = Function()
                                             i += 1
                                             Return CSng(Val(Tokens(i - 1)))
                                         End Function
            While i < Tokens.Count
                ' A number in the place of a letter repeats the previous command with fresh
                ' arguments, as SVG path data allows.
                If Char.IsLetter(Tokens(i)(0)) Then
                    Cmd = Tokens(i)(0)
                    i += 1
                End If
                ' Base is fixed before any argument is read. The points of a relative curve are
                ' therefore all offset from the same starting point.
                Dim Base As PointF = If(Char.IsLower(Cmd), Cur, PointF.Empty)
                Dim Pt As Func(Of PointF) = Function()
                                                Dim x As Single = Num() + Base.X
                                                Return New PointF(x, Num() + Base.Y)
                                            End Function
                ' Cur reflected through the previous control point gives the implied first control
                ' for S and T.
                Dim Reflect As New PointF(2 * Cur.X - LastControl.X, 2 * Cur.Y - LastControl.Y)
                Dim Upper As Char = Char.ToUpper(Cmd)
                ' A new object starts at every moveto. It also starts when a drawing command
                ' follows Z, and in that case it begins at the closed subpath's start.
                If Upper = "M"c Or (g Is Nothing And Upper <> "Z"c) Then
                    If Upper = "M"c Then Cur = Pt()
                    StartPoint = Cur
                    g = NewImportedGraphic(ColorNumber)
                    Result.Add(g)
                    AddPathPoint(g, Cur, "EndPoint")
                End If
                Select Case Upper
                    Case "M"c
                        ' The pairs after a moveto are implicit linetos, relative after m.
                        ' Changing Cmd makes the next loop pass read them that way.
                        Upper = "L"c
                        Cmd = If(Char.IsLower(Cmd), "l"c, "L"c)
                    Case "L"c, "A"c
                        ' An arc's five leading arguments (radii, rotation and the two flags) are
                        ' skipped, and only a straight line to its end point is added.
                        If Upper = "A"c Then i += 5
                        Cur = Pt()
                        AddPathPoint(g, Cur, "EndPoint")
                    Case "H"c
                        Cur = New PointF(Num() + Base.X, Cur.Y)
                        AddPathPoint(g, Cur, "EndPoint")
                    Case "V"c
                        Cur = New PointF(Cur.X, Num() + Base.Y)
                        AddPathPoint(g, Cur, "EndPoint")
                    Case "C"c, "S"c
                        ' S reflects the previous control only after C or S. Otherwise its first
                        ' control equals Cur.
                        Dim c1 As PointF = If(Upper = "C"c, Pt(), If(LastCmd = "C"c Or LastCmd = "S"c, Reflect, Cur))
                        LastControl = Pt()
                        AddBezier(g, c1, LastControl, Pt(), Cur)
                    Case "Q"c, "T"c
                        LastControl = If(Upper = "Q"c, Pt(), If(LastCmd = "Q"c Or LastCmd = "T"c, Reflect, Cur))
                        Dim p As PointF = Pt()
                        ' The quadratic is raised to a cubic with controls two thirds of the way
                        ' from each end toward the quadratic control. For example, Cur (0,0),
                        ' control (3,0) and end (3,3) give c1 (2,0) and c2 (3,1).
                        AddBezier(g, New PointF(Cur.X + 2 / 3.0F * (LastControl.X - Cur.X), Cur.Y + 2 / 3.0F * (LastControl.Y - Cur.Y)), New PointF(p.X + 2 / 3.0F * (LastControl.X - p.X), p.Y + 2 / 3.0F * (LastControl.Y - p.Y)), p, Cur)
                    Case "Z"c
                        If g IsNot Nothing Then
                            ' The start point is added again only if the path does not already end
                            ' there. Clearing g makes the next drawing command open a new object.
                            If g.PathPoints.Last <> StartPoint Then AddPathPoint(g, StartPoint, "EndPoint")
                            g.Closed = True
                        End If
                        Cur = StartPoint
                        g = Nothing
                End Select
                ' Only the upper-case letter is kept, so smooth curves still reflect across
                ' absolute and relative commands.
                LastCmd = Upper
            End While
        Next
        For Each g As GraphicOject In Result
            ' Scaling happens once, after parsing, and applies to control points too. The Y axis
            ' is not flipped.
            g.PathPoints = g.PathPoints.Select(Function(p) New PointF(p.X * Scale, p.Y * Scale)).ToList
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Cur is passed ByRef so the caller's current point moves to the curve's end.
    ''' </summary>
    Private Sub AddBezier(ByVal g As GraphicOject, ByVal c1 As PointF, ByVal c2 As PointF, ByVal p As PointF, ByRef Cur As PointF)
        AddPathPoint(g, c1, "ControlPoint")
        AddPathPoint(g, c2, "ControlPoint")
        AddPathPoint(g, p, "EndPoint")
        Cur = p
    End Sub

    Private Function SvgColor(ByVal e As XElement) As Color
        ' The element is checked first, then its ancestors, trying stroke before fill at each
        ' level. The first value that is present and not "none" decides the colour.
        For Each a As XElement In e.AncestorsAndSelf
            For Each Name As String In {"stroke", "fill"}
                ' The appended ";" lets the last declaration match even when the style has no
                ' trailing semicolon. A style declaration takes precedence over the presentation
                ' attribute of the same name.
                Dim m As Match = Regex.Match(CStr(a.Attribute("style")) & ";", Name & "\s*:\s*([^;]+);")
                Dim v As String = If(m.Success, m.Groups(1).Value.Trim, CStr(a.Attribute(Name)))
                If v = "" Or v = "none" Then Continue For
                Dim rgb As Match = Regex.Match(v, "rgb\((\d+),\s*(\d+),\s*(\d+)\)")
                If rgb.Success Then Return Color.FromArgb(CInt(rgb.Groups(1).Value), CInt(rgb.Groups(2).Value), CInt(rgb.Groups(3).Value))
                ' Short hex is doubled per digit, so "#f80" becomes "#ff8800". Other values,
                ' including colour names, go to ColorTranslator.FromHtml.
                If v.Length = 4 And v.StartsWith("#") Then v = "#" & v(1) & v(1) & v(2) & v(2) & v(3) & v(3)
                Return ColorTranslator.FromHtml(v)
            Next
        Next
        ' Black is returned when no element in the chain supplies a stroke or fill.
        Return Color.Black
    End Function

End Module
End Namespace
