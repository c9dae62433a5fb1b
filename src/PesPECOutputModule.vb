Namespace QuadaFen
Module PesPECOutputModule

    ''' <summary>
    ''' One colour run: absolute stitch points plus the palette index they are sewn in; the writers
    ''' put one colour change between consecutive blocks.
    ''' </summary>
    Public Class StitchBlocks
        Public Mypoints As New List(Of Point)
        Public colorindex As Integer
    End Class

    Public Sub binaryWriteByte(ByVal file As IO.Stream, ByVal value As Byte)
        file.WriteByte(value)
    End Sub

    Public Sub binaryWriteInt(ByVal file As IO.Stream, ByVal value As Integer)
        ' BitConverter gives the bytes in host order, so on a little-endian host this writes
        ' little-endian.
        file.Write(BitConverter.GetBytes(value), 0, 4)
    End Sub

    Public Sub binaryWriteUIntBE(ByVal file As IO.Stream, ByVal value As UInteger)
        Dim b() As Byte = BitConverter.GetBytes(value)
        ' Reversing BitConverter's host-order bytes gives big-endian output on a little-endian
        ' host.
        Array.Reverse(b)
        file.Write(b, 0, 4)
    End Sub

    Public Sub binaryWriteUShortBE(ByVal file As IO.Stream, ByVal value As UShort)
        ' The high byte is written first.
        file.WriteByte(CByte(value >> 8))
        file.WriteByte(CByte(value And &HFF))
    End Sub

    Public Function StitchBlockGetBounds(ByVal blocks As List(Of StitchBlocks)) As Rectangle
        Dim pts = blocks.SelectMany(Function(b) b.Mypoints).ToList
        ' With no points at all, the bounds are an empty rectangle at the origin.
        If pts.Count = 0 Then Return New Rectangle
        Dim x0 = pts.Min(Function(p) p.X), y0 = pts.Min(Function(p) p.Y)
        ' Width and height are max minus min, so a single point has size 0: X values from 10 to 40
        ' give X 10 and Width 30.
        Return New Rectangle(x0, y0, pts.Max(Function(p) p.X) - x0, pts.Max(Function(p) p.Y) - y0)
    End Function

    ''' <summary>
    ''' One block per colour run of the graphics stitched in HoopNumber, in the order DSTModule sews them:
    ''' jump anchors (not for Cutwork), then the stitch points; a block ends where the colour number or
    ''' applique step changes. Points are absolute, in 0.1 mm times Scale. TranslateType 0 moves nothing.
    ''' </summary>
    Public Function CreateStitchBlocks(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal HoopNumber As Integer, ByVal Scale As Integer, ByVal TranslateType As Integer) As List(Of StitchBlocks)
        Dim Blocks As New List(Of StitchBlocks)
        Dim Block As StitchBlocks = Nothing
        ' -1 matches no palette index, but the Block Is Nothing test is what opens the first
        ' block.
        Dim LastColor As Integer = -1, LastStep As Integer = -1
        For Each g As GraphicOject In MyGraphicObjects
            ' Graphics not stitched in this hoop and construction lines contribute nothing.
            If g.MultiHoop(HoopNumber).IsStitched = False Or g.ConstructionLine Then Continue For
            Dim Anchors As List(Of PointF) = CopyClass(g.JumpAnchorPoints)
            If Anchors Is Nothing OrElse g.TypeOfStichLine = "Cutwork" Then Anchors = New List(Of PointF)
            ' Long jump lines get intermediate stitches at the graphic's stitch length before they
            ' are sewn.
            If g.AddStitchesToJumpLines And Anchors.Count > 0 Then MyNewCurrentDocument.MyCanvasControl.AddStichesToLongLines(Anchors, g.StichLength)
            Dim Points As List(Of PointF) = Anchors.Concat(g.StichLinePoints).ToList
            For k As Integer = 0 To Points.Count - 1
                ' Anchor points take the info of the first stitch point, and stitch points are
                ' shifted past the anchors: with 3 anchors, k 0 to 3 use entry 0 and k 4 uses
                ' entry 1.
                Dim j As Integer = Math.Max(0, k - Anchors.Count)
                ' Without per-point info, the graphic's own colour number and step 0 are used.
                Dim Color As Integer = g.ColorNumber, StepNumber As Integer = 0
                If g.StitchLineInfo IsNot Nothing AndAlso g.StitchLineInfo.Count > j Then
                    Color = g.StitchLineInfo(j).ColorNumber
                    StepNumber = g.StitchLineInfo(j).AppliqueStep
                End If
                ' The block carries over from one graphic to the next when colour and step are
                ' unchanged, so blocks follow colour runs rather than graphics. A block is created
                ' only when a point is about to be added, so no block is ever empty.
                If Block Is Nothing OrElse Color <> LastColor OrElse StepNumber <> LastStep Then
                    Block = New StitchBlocks With {.colorindex = Color}
                    Blocks.Add(Block)
                    LastColor = Color
                    LastStep = StepNumber
                End If
                ' CInt rounds to the nearest integer, with halves going to the even one.
                Block.Mypoints.Add(New Point(CInt(Points(k).X * Scale), CInt(Points(k).Y * Scale)))
            Next
        Next
        Return Blocks
    End Function

    ''' <summary>
    ''' Only the low 16 bits are written, low byte first, so negative values come out in two's
    ''' complement.
    ''' </summary>
    Public Sub binaryWriteShort(ByVal file As IO.Stream, ByVal value As Integer)
        file.WriteByte(CByte(value And &HFF))
        file.WriteByte(CByte((value >> 8) And &HFF))
    End Sub

    ''' <summary>
    ''' Writes one file per hoop that has a stitched graphic, as the other exporters do: the given
    ''' name for hoop 0, " H&lt;n&gt;" before the extension for hoop n.
    ''' </summary>
    Public Sub ExportEachHoop(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String, ByVal Extension As String, ByVal Writer As Action(Of List(Of StitchBlocks), IO.Stream, String))
        ' The hoop count is read from the first graphic, and every graphic is expected to have as
        ' many hoops.
        For Hoop As Integer = 0 To MyGraphicObjects(0).MultiHoop.Count - 1
            ' The lambda below reads this per-iteration copy rather than the loop variable.
            Dim i As Integer = Hoop
            If Not MyGraphicObjects.Any(Function(g) g.MultiHoop(i).IsStitched) Then Continue For
            ' The name is cut at the first match of the extension, ignoring case: "Rose.PES" with
            ' ".pes" for hoop 2 gives "Rose H2.pes".
            Dim s As String = Split(filename, Extension, , CompareMethod.Text)(0) & If(i = 0, "", " H" & i) & Extension
            Using file As IO.FileStream = IO.File.Create(s)
                ' Scale 1 keeps the points in the units CreateStitchBlocks receives.
                Writer(CreateStitchBlocks(MyGraphicObjects, i, 1, 0), file, filename)
            End Using
        Next
    End Sub

    Public Sub ExportPECFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String)
        ExportEachHoop(MyGraphicObjects, filename, ".pec", Sub(pattern, file, name)
                                                               ' After this 8-byte prefix the PEC section starts at
                                                               ' offset 8.
                                                               file.Write(Text.Encoding.ASCII.GetBytes("#PEC0001"), 0, 8)
                                                               WritePec(pattern, file, name)
                                                           End Sub)
    End Sub

    ''' <summary>
    ''' A version 1 PES with no PES objects: its header points at the PEC section that follows.
    ''' </summary>
    Public Sub ExportPESFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String)
        ExportEachHoop(MyGraphicObjects, filename, ".pes", AddressOf WritePes)
    End Sub

    Public Sub WritePes(ByVal pattern As List(Of StitchBlocks), ByVal file As IO.Stream, ByVal fileName As String)
        Dim b As Rectangle = StitchBlockGetBounds(pattern)
        file.Write(Text.Encoding.ASCII.GetBytes("#PES0001"), 0, 8)
        ' 22 is the length of this header: 8 magic bytes plus 4, 2, 2, 2 and 4, so the PEC section
        ' starts right after it.
        binaryWriteInt(file, 22)
        binaryWriteShort(file, If(b.Width > 1000 Or b.Height > 1000, 1, 0))
        binaryWriteShort(file, 0)
        binaryWriteShort(file, 0)
        binaryWriteInt(file, 0)
        WritePec(pattern, file, fileName)
    End Sub

    ''' <summary>
    ''' The PEC section: label and colour table (512 bytes), sizes, the stitches as moves from the top
    ''' left of the bounds, Y down, and one 48 x 38 thumbnail of the whole design and one per colour.
    ''' A coordinate fits one byte from -64 to 63, else two bytes of 12 bits; moves of 121 or more
    ''' are jumps. A colour change is FE B0 and a byte alternating 2 and 1; FF ends the list.
    ''' </summary>
    Public Sub WritePec(ByVal pattern As List(Of StitchBlocks), ByVal file As IO.Stream, ByVal fileName As String)
        ' The file name is padded with spaces and cut to exactly 16 characters.
        Dim Label As String = Left(IO.Path.GetFileNameWithoutExtension(fileName) & Space(16), 16)
        Dim Head As New List(Of Byte)(Text.Encoding.ASCII.GetBytes("LA:" & Label & vbCr & Space(12)))
        ' "LA:", the 16-character label, the CR and the 12 spaces make 32 bytes, and 16 fixed
        ' bytes follow, so the block count minus one sits at offset 48 and the colour indices
        ' start at 49, which ReadPec relies on.
        Head.AddRange({&HFF, &H0, 6, 38, &H20, &H20, &H20, &H20, &H64, &H20, &H0, &H20, &H0, &H20, &H20, &H20, CByte((pattern.Count - 1) And &HFF)})
        Head.AddRange(pattern.Select(Function(b) CByte(b.colorindex)))
        ' The header is padded with spaces to the fixed 512 bytes.
        Head.AddRange(Enumerable.Repeat(CByte(&H20), 512 - Head.Count))
        file.Write(Head.ToArray, 0, 512)
        Dim Stitches As New List(Of Byte)
        Dim Bounds As Rectangle = StitchBlockGetBounds(pattern)
        ' The first move is measured from the top left of the bounds.
        Dim x As Integer = Bounds.X, y As Integer = Bounds.Y
        For i As Integer = 0 To pattern.Count - 1
            ' A colour change goes before every block except the first: block 1 gets 2, block 2
            ' gets 1, and so on.
            If i > 0 Then Stitches.AddRange({&HFE, &HB0, CByte(If(IsOdd(i), 2, 1))})
            For Each p As Point In pattern(i).Mypoints
                ' A move is split into equal parts of at most 2047, the largest 12-bit value: a
                ' move of 5000 takes 3 steps and lands at 1666, 3333 and 5000.
                Dim steps As Integer = Math.Max(1, CInt(Math.Ceiling(Math.Max(Math.Abs(p.X - x), Math.Abs(p.Y - y)) / 2047)))
                Dim x0 As Integer = x, y0 As Integer = y
                For k As Integer = 1 To steps
                    Dim nx As Integer = x0 + (p.X - x0) * k \ steps, ny As Integer = y0 + (p.Y - y0) * k \ steps
                    ' When either axis moves 121 or more, both coordinates are encoded long with
                    ' the jump bit set.
                    Dim Jump As Boolean = Math.Abs(nx - x) >= 121 Or Math.Abs(ny - y) >= 121
                    PecEncode(Stitches, nx - x, Jump)
                    PecEncode(Stitches, ny - y, Jump)
                    x = nx : y = ny
                Next
            Next
        Next
        Stitches.Add(&HFF)
        binaryWriteShort(file, 0)
        ' The section length is 20 header bytes plus the stitches, written as 24 bits: the low 16
        ' bits here and the top 8 bits in the next byte.
        binaryWriteShort(file, 20 + Stitches.Count)
        file.Write({CByte((20 + Stitches.Count) >> 16), &H31, &HFF, &HF0}, 0, 4)
        binaryWriteShort(file, Bounds.Width)
        binaryWriteShort(file, Bounds.Height)
        binaryWriteShort(file, &H1E0)
        binaryWriteShort(file, &H1B0)
        file.Write({&H90, &H0, &H90, &H0}, 0, 4)
        file.Write(Stitches.ToArray, 0, Stitches.Count)
        ' Index -1 draws the whole design and each later index draws one block, each into 38 rows
        ' of 6 bytes.
        For i As Integer = -1 To pattern.Count - 1
            Dim Image(227) As Byte
            For Each p As Point In If(i < 0, pattern.SelectMany(Function(b) b.Mypoints), pattern(i).Mypoints)
                ' Points are scaled into columns 2 to 45 and rows 2 to 35; Max(…, 1) avoids
                ' dividing by a zero width or height.
                Dim px As Integer = 2 + CInt((p.X - Bounds.X) * 43 / Math.Max(Bounds.Width, 1))
                Dim py As Integer = 2 + CInt((p.Y - Bounds.Y) * 33 / Math.Max(Bounds.Height, 1))
                ' The lowest bit of each byte is the leftmost pixel.
                Image(py * 6 + px \ 8) = Image(py * 6 + px \ 8) Or CByte(1 << (px Mod 8))
            Next
            file.Write(Image, 0, 228)
        Next
    End Sub

    Private Sub PecEncode(ByVal Stitches As List(Of Byte), ByVal d As Integer, ByVal Jump As Boolean)
        ' The short form keeps 7 bits in two's complement: -3 is written as 125.
        If Not Jump And d >= -64 And d <= 63 Then
            Stitches.Add(CByte(d And &H7F))
        Else
            ' The long form sets the top bit and puts the high 4 of 12 bits in the low nibble:
            ' -200 becomes 8F 38.
            Stitches.Add(CByte(&H80 Or If(Jump, &H10, 0) Or ((d >> 8) And &HF)))
            Stitches.Add(CByte(d And &HFF))
        End If
    End Sub

    ''' <summary>
    ''' Reads the stitches of the PEC section starting at PecStart: one block per colour, the points
    ''' in the units and axes WritePec takes them, from the top left of the design's bounds.
    ''' </summary>
    Public Function ReadPec(ByVal Data() As Byte, ByVal PecStart As Integer) As List(Of StitchBlocks)
        Dim Blocks As New List(Of StitchBlocks)
        ' These offsets match WritePec's header: the count minus one is at 48 and the colours
        ' start at 49.
        Dim Colours As Integer = (Data(PecStart + 48) + 1) And &HFF
        ' 532 is the 512-byte header plus the 20 bytes WritePec writes before the stitches.
        Dim Pos As Integer = PecStart + 532, x As Integer = 0, y As Integer = 0
        Dim Block As New StitchBlocks With {.colorindex = Data(PecStart + 49)}
        Blocks.Add(Block)
        While Pos < Data.Length AndAlso Data(Pos) <> &HFF
            ' A colour change is 3 bytes: FE, B0 and the alternating byte.
            If Data(Pos) = &HFE And Data(Pos + 1) = &HB0 Then
                Pos += 3
                ' Blocks beyond the colour count get index 0.
                Block = New StitchBlocks With {.colorindex = If(Blocks.Count < Colours, Data(PecStart + 49 + Blocks.Count), 0)}
                Blocks.Add(Block)
                Continue While
            End If
            x += PecDecode(Data, Pos)
            y += PecDecode(Data, Pos)
            Block.Mypoints.Add(New Point(x, y))
        End While
        ' A block without points, such as one cut off by the end byte, is dropped.
        Blocks.RemoveAll(Function(b) b.Mypoints.Count = 0)
        Return Blocks
    End Function

    Private Function PecDecode(ByVal Data() As Byte, ByRef Pos As Integer) As Integer
        Dim b As Integer = Data(Pos)
        If (b And &H80) = 0 Then
            Pos += 1
            ' The short form is a 7-bit signed value: 125 decodes to -3.
            Return If(b > 63, b - 128, b)
        End If
        Dim v As Integer = ((b And &HF) << 8) Or Data(Pos + 1)
        Pos += 2
        ' 12-bit two's complement: 8F 38 gives 3896, and 3896 - 4096 = -200.
        Return If(v >= &H800, v - &H1000, v)
    End Function

    Private Function BE(ByVal value As Integer, ByVal size As Integer) As Byte()
        ' The low size bytes of value, most significant first: BE(300, 2) is 01 2C and BE(-1, 2)
        ' is FF FF.
        Return Enumerable.Range(0, size).Select(Function(k) CByte((value >> (8 * (size - 1 - k))) And &HFF)).ToArray
    End Function

    Private Function VP3Section(ByVal Tag As Byte, ByVal Body As IEnumerable(Of Byte)) As Byte()
        ' A section is a tag between two zero bytes, then the body length as 4 big-endian bytes,
        ' then the body.
        Return New Byte() {0, Tag, 0}.Concat(BE(Body.Count, 4)).Concat(Body).ToArray
    End Function

    Private Function VP3String(ByVal s As String, ByVal Wide As Boolean) As Byte()
        ' The length prefix counts bytes, so a wide (UTF-16 big-endian) string takes twice its
        ' character count.
        Dim b() As Byte = If(Wide, Text.Encoding.BigEndianUnicode, Text.Encoding.ASCII).GetBytes(s)
        Return BE(b.Length, 2).Concat(b).ToArray
    End Function

    ''' <summary>
    ''' VP3 (big-endian, positions in micrometres about the design centre, Y up): the file header,
    ''' the design section with its extents, and per colour block a thread section holding its
    ''' start, colour and names, and the stitch run of byte moves in 0.1 mm (80 01 and two 16-bit
    ''' moves, then 80 02, for a long one).
    ''' </summary>
    Public Sub ExportVP3File(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String)
        ExportEachHoop(MyGraphicObjects, filename, ".vp3", AddressOf WriteVp3)
    End Sub

    Public Sub WriteVp3(ByVal pattern As List(Of StitchBlocks), ByVal file As IO.Stream, ByVal fileName As String)
        Dim r As Rectangle = StitchBlockGetBounds(pattern)
        ' Integer halving puts the centre on a whole unit, rounding toward the top left for odd
        ' sizes.
        Dim cx As Integer = r.X + r.Width \ 2, cy As Integer = r.Y + r.Height \ 2
        Dim Threads As New List(Of Byte)
        For Each b As StitchBlocks In pattern
            ' First and Last are safe because CreateStitchBlocks never returns an empty block.
            Dim First As Point = b.Mypoints.First, Last As Point = b.Mypoints.Last
            Dim Run As New List(Of Byte)({&HA, &HF6, &H0})
            For k As Integer = 1 To b.Mypoints.Count - 1
                ' dy is previous minus current, which turns Y-down points into Y-up moves.
                Dim dx As Integer = b.Mypoints(k).X - b.Mypoints(k - 1).X, dy As Integer = b.Mypoints(k - 1).Y - b.Mypoints(k).Y
                If Math.Abs(dx) > 127 Or Math.Abs(dy) > 127 Then
                    ' A move too large for a signed byte goes as a marked pair of 16-bit values.
                    Run.AddRange(New Byte() {&H80, &H1}.Concat(BE(dx, 2)).Concat(BE(dy, 2)).Concat(New Byte() {&H80, &H2}))
                Else
                    Run.AddRange(New Byte() {CByte(dx And &HFF), CByte(dy And &HFF)})
                End If
            Next
            Dim c As Color = getColorFromIndex(b.colorindex)
            ' Multiplying by 100 turns 0.1 mm units into micrometres: a point 25 units right of
            ' the centre gives 2500.
            Dim Thread As New List(Of Byte)(BE((First.X - cx) * 100, 4).Concat(BE((cy - First.Y) * 100, 4)))
            Thread.AddRange(New Byte() {1, 0, c.R, c.G, c.B, 0, 0, 0, 5, &H28})
            Thread.AddRange(VP3String("", False).Concat(VP3String(BrotherThreadColors(b.colorindex).Description, False)).Concat(VP3String("", False)))
            ' This is the block's overall displacement from its first to its last point, also with
            ' Y up.
            Thread.AddRange(BE((Last.X - First.X) * 100, 4).Concat(BE((First.Y - Last.Y) * 100, 4)))
            Thread.AddRange(VP3Section(1, Run))
            Thread.Add(0)
            Threads.AddRange(VP3Section(5, Thread))
        Next
        Dim Design As New List(Of Byte)(BE(cx * 100, 4).Concat(BE(-cy * 100, 4)))
        Design.AddRange(New Byte() {0, 0, 0})
        ' The design extents are relative to the centre, with Y flipped, followed by the width and
        ' height.
        Design.AddRange({r.Left - cx, r.Right - cx, cy - r.Bottom, cy - r.Top, r.Width, r.Height}.SelectMany(Function(v) BE(v * 100, 4)))
        Design.AddRange(VP3String("", True).Concat(New Byte() {100, 100}).Concat(BE(4096, 4)).Concat(BE(0, 4)).Concat(BE(0, 4)).Concat(BE(4096, 4)))
        Design.AddRange(New Byte() {120, 120, 80, 80, 1, 0})
        Design.AddRange(VP3String("", True).Concat(BE(pattern.Count, 2)).Concat(Threads))
        Dim Body As New List(Of Byte)(VP3String("", True))
        Body.AddRange({r.Right - cx, cy - r.Top, r.Left - cx, cy - r.Bottom}.SelectMany(Function(v) BE(v * 100, 4)))
        Body.AddRange(BE(pattern.Sum(Function(b) b.Mypoints.Count), 4).Concat(BE(pattern.Count, 2)).Concat(New Byte() {12}).Concat(BE(1, 2)))
        Body.AddRange(VP3Section(3, Design))
        ' The file is the "%vsm%" signature and NUL, a wide producer string, and then the whole
        ' body nested inside a single top-level section.
        Dim All() As Byte = Text.Encoding.ASCII.GetBytes("%vsm%" & vbNullChar).Concat(VP3String("Produced by embroidery export", True)).Concat(VP3Section(2, Body)).ToArray
        file.Write(All, 0, All.Length)
    End Sub

End Module
End Namespace
