''' <summary>
''' Writes small two-colour designs through each exporter into a per-run temporary folder, then
''' reads the bytes back and compares headers, colour tables and stitch records with fixed
''' expectations. The shared constructor runs once before any test, creating the folder and building
''' the palette and thread tables that the exporters and FindMatchingColor rely on. Stitched and
''' Design build stitch lists directly, with no canvas, so the exporters see exact coordinates. A
''' few round trips go back through ReadPec, ReadPESFile and ReadSVGFile. The remaining tests cover
''' CopyClass, the maze solver, fill-section grouping and extension casing.
''' </summary>
Public Class ExportTests
    ''' <summary>
    ''' The GUID makes the folder unique per run. All tests share it, so each test uses its own file
    ''' name.
    ''' </summary>
    Private Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "qf-export-" & Guid.NewGuid.ToString("N"))

    Shared Sub New()
        Directory.CreateDirectory(Dir)
        Misc.BuildColorTable()
        JEFOutput.BuildJefColorTable()
    End Sub

    ' A graphic whose stitches are the given x, y pairs, all in one palette colour.
    Private Shared Function Stitched(Color As Integer, ParamArray P() As Integer) As GraphicOject
        ' SetToDefaults runs before the stitches are added, so only the colour and the points
        ' differ from a default graphic.
        Dim G As New GraphicOject
        G.SetToDefaults()
        G.ColorNumber = Color
        For i = 0 To P.Length - 1 Step 2
            G.StichLinePoints.Add(New PointF(P(i), P(i + 1)))
            ' One info entry is added per point, so StitchLineInfo stays the same length as
            ' StichLinePoints.
            G.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, 0, Color))
        Next
        Return G
    End Function

    ' Two colours: red (5) from (0,0) right 10 and down 10, then blue (2) on to the right and through the More x, y pairs.
    Private Shared Function Design(ParamArray More() As Integer) As List(Of GraphicOject)
        ' The blue graphic starts at (10,10), where the red one ends. For example, Design(320, 10)
        ' gives blue points (10,10), (20,10), (320,10): a 300-unit move in x.
        Return New List(Of GraphicOject) From {Stitched(5, 0, 0, 10, 0, 10, 10), Stitched(2, {10, 10, 20, 10}.Concat(More).ToArray)}
    End Function

    Private Shared Function Slice(B() As Byte, Start As Integer, Count As Integer) As Byte()
        ' Skip and Take return fewer bytes near the end of the array instead of throwing, so a
        ' short file fails the Equal assertion.
        Return B.Skip(Start).Take(Count).ToArray
    End Function

    <Fact>
    Public Sub DstHasHeaderExtentsStitchesColourChangeAndEnd()
        Dim F = Path.Combine(Dir, "d.dst")
        DSTModule.ExportDSTFile(Design, F, False)
        Dim B = File.ReadAllBytes(F)
        ' The first 512 bytes are read as ASCII header text; stitch records are sliced from offset
        ' 512.
        Dim Head = Text.Encoding.ASCII.GetString(B, 0, 512)
        ' The label is the file name without its extension, here d.
        Assert.StartsWith("LA:d   ", Head)
        Assert.Contains("ST:      9" & vbCr & "CO:  2" & vbCr, Head)
        Assert.Contains("+X:   20" & vbCr & "-X:    0" & vbCr & "+Y:    0" & vbCr & "-Y:   10" & vbCr, Head)
        ' two start jumps, (0,0), +10 x (9+1), -10 y (Y up), colour change, (0,0), +10 x, end
        Assert.Equal(New Byte() {0, 0, &H83, 0, 0, &H83, 0, 0, 3, 5, 0, 3, &H50, 0, 3, 0, 0, &HC3, 0, 0, 3, 5, 0, 3, 0, 0, &HF3, &H1A}, Slice(B, 512, 28))
        Assert.False(File.Exists(Path.Combine(Dir, "d.edr")))
    End Sub

    <Fact>
    Public Sub ExpHasStitchesStopAndJumpsAndInfHasBigEndianColours()
        Dim Objects = Design(320, 10)
        Dim F = Path.Combine(Dir, "e.exp")
        ' True here, and an .inf file beside the .exp is read afterwards.
        EXPOutputModule.ExportEXPFile(Objects, F, True)
        ' Y is written upwards; a stop between colours; the 300 move is three jumps and a stitch
        Assert.Equal(New Byte() {0, 0, 10, 0, 0, &HF6, &H80, 1, 0, 0, 0, 0, 10, 0, &H80, 2, 100, 0, &H80, 2, 100, 0, &H80, 2, 100, 0, 0, 0}, File.ReadAllBytes(F))
        Dim Inf = File.ReadAllBytes(Path.Combine(Dir, "e.inf"))
        Assert.Equal(New Byte() {0, 0, 0, 1, 0, 0, 0, 8}, Slice(Inf, 0, 8))
        ' The four bytes at offset 8 are reversed before BitConverter, so they are read big-endian
        ' on a little-endian machine; the value must equal the file length less 8.
        Assert.Equal(Inf.Length - 8, BitConverter.ToInt32(Slice(Inf, 8, 4).Reverse.ToArray, 0))
        Assert.Equal(New Byte() {0, 0, 0, 2}, Slice(Inf, 12, 4))
        Dim Red = Misc.getColorFromIndex(5)
        Assert.Equal(New Byte() {0, 1, Red.R, Red.G, Red.B, 0, 1}, Slice(Inf, 18, 7))
    End Sub

    <Fact>
    Public Sub JefHasHeaderThreadTableAndStitchRecords()
        Dim F = Path.Combine(Dir, "j.jef")
        JEFOutput.ExportJEFFile(Design, F)
        Dim B = File.ReadAllBytes(F)
        ' The first four bytes give the offset at which the stitch data starts; both the thread
        ' check and the record check are placed relative to it.
        Dim Start = BitConverter.ToInt32(B, 0)
        Assert.Equal(2, BitConverter.ToInt32(B, 24))
        Assert.Equal(10, BitConverter.ToInt32(B, 36))
        Assert.Equal(5, BitConverter.ToInt32(B, 40))
        ' The expected thread entry is the match position of palette colour 5 in JefThreadColors,
        ' plus one.
        Dim Red = JEFOutput.FindMatchingColor(Misc.getColorFromIndex(5), Misc.JefThreadColors) + 1
        Assert.Equal(Red, BitConverter.ToInt32(B, Start - 16))
        ' Everything from Start to the end of the file is compared, so any extra trailing byte
        ' fails.
        Assert.Equal(New Byte() {&H80, 2, 0, 0, 0, 0, 10, 0, 0, &HF6, &H80, 1, 0, 0, &H80, 2, 0, 0, 0, 0, 10, 0, &H80, &H10, 0, 0}, B.Skip(Start).ToArray)
    End Sub

    <Fact>
    Public Sub PecRoundTripKeepsStitchesColoursAndLongMoves()
        ' X runs from 0 to 320 and Y from -90 to 10, so the design is 320 by 100.
        Dim Objects = Design(320, -90)
        Dim F = Path.Combine(Dir, "p.pec")
        PesPECOutputModule.ExportPECFile(Objects, F)
        Dim B = File.ReadAllBytes(F)
        ' "#PEC0001" is 8 bytes, "LA:" 3, "p" 1, then 15 spaces and a carriage return: 28 in all.
        Assert.Equal("#PEC0001LA:p" & Space(15) & vbCr, Text.Encoding.ASCII.GetString(B, 0, 28))
        ' Offsets are written as 8 plus a position, the same base that ReadPec is given below.
        Assert.Equal(New Byte() {1, 5, 2}, Slice(B, 8 + 48, 3))
        ' thumbnail offset (3 bytes), 31 FF F0, size 320 x 100, start at the top left (90 00 90 00)
        Assert.Equal(New Byte() {39, 0, 0, &H31, &HFF, &HF0, 64, 1, 100, 0}, Slice(B, 8 + 514, 10))
        Assert.Equal(New Byte() {&H90, 0, &H90, 0}, Slice(B, 8 + 528, 4))
        ' (0,0) is 90 below the top left: a 12-bit move; the 300 x move is a jump
        Assert.Equal(New Byte() {0, &H80, 90, 10, 0, 0, 10, &HFE, &HB0, 2, 0, 0, 10, 0, &H91, &H2C, &H9F, &H9C, &HFF}, Slice(B, 8 + 532, 19))
        Dim Blocks = PesPECOutputModule.ReadPec(B, 8)
        Assert.Equal({5, 2}, Blocks.Select(Function(k) k.colorindex))
        ' Points read back are measured down from the top: y = 10 becomes 100 and y = -90 becomes
        ' 0, which is y + 90.
        Assert.Equal({New Point(10, 100), New Point(20, 100), New Point(320, 0)}, Blocks(1).Mypoints)
        ' The total length is pinned exactly, so any extra or missing byte anywhere fails.
        Assert.Equal(8 + 512 + 20 + 19 + 3 * 228, B.Length)
    End Sub

    <Fact>
    Public Sub PesImportsAsObjectsDrawnWithTheirStitches()
        Dim F = Path.Combine(Dir, "s.pes")
        PesPECOutputModule.ExportPESFile(Design, F)
        Assert.Equal(22, BitConverter.ToInt32(File.ReadAllBytes(F), 8))
        ' The list is taken before the import; the checks rely on AddImportedObjects adding to
        ' this same list.
        Dim G = NewCanvas().MyGraphicObjects
        StartUp.MyTopForm.AddImportedObjects(ImportModule.ReadPESFile(F))
        Assert.Equal({5, 2}, G.Select(Function(k) k.ColorNumber))
        ' The red graphic comes back with its three stitches at their original coordinates, with
        ' no flip in Y.
        Assert.Equal({New PointF(0, 0), New PointF(10, 0), New PointF(10, 10)}, G(0).StichLinePoints)
        Assert.Equal(Misc.getColorFromIndex(2), G(1).Color)
    End Sub

    <Fact>
    Public Sub Vp3HasThreadsWithColoursAndBigEndianStitchRuns()
        Dim Objects = Design(320, 10)
        Dim F = Path.Combine(Dir, "v.vp3")
        PesPECOutputModule.ExportVP3File(Objects, F)
        Dim B = File.ReadAllBytes(F)
        Assert.Equal("%vsm%" & vbNullChar, Text.Encoding.ASCII.GetString(B, 0, 6))
        Dim Threads As New List(Of Integer)
        ' Each place where the four bytes 0, 5, 0, 0 occur is taken as the start of a thread
        ' block.
        For i = 0 To B.Length - 4
            If B(i) = 0 And B(i + 1) = 5 And B(i + 2) = 0 And B(i + 3) = 0 Then Threads.Add(i)
        Next
        Assert.Equal(2, Threads.Count)
        ' the second thread starts at (10,10), 150 left of and 5 below the centre (160,5), in micrometres, Y up
        Assert.Equal(New Byte() {&HFF, &HFF, &HC5, &H68, &HFF, &HFF, &HFE, &HC, 1, 0}, Slice(B, Threads(1) + 7, 10))
        Dim Blue = Misc.getColorFromIndex(2)
        Assert.Equal(New Byte() {Blue.R, Blue.G, Blue.B}, Slice(B, Threads(1) + 17, 3))
        ' Run is one before the first &HF6 byte after the second thread, and the expected stitch
        ' bytes are sliced from Run + 3.
        Dim Run = Array.IndexOf(B, CByte(&HF6), Threads(1)) - 1
        Assert.Equal(New Byte() {10, 0, &H80, 1, 1, &H2C, 0, 0, &H80, 2, 0}, Slice(B, Run + 3, 11))
    End Sub

    <Fact>
    Public Sub SvgPathsBecomeObjectsInDesignUnitsWithRelativeMovesAndColours()
        Dim F = Path.Combine(Dir, "t.svg")
        ' The viewBox spans 100 units over 100 mm, so one unit is 1 mm, and the expected points
        ' show 10 design units per unit.
        File.WriteAllText(F, "<svg xmlns='http://www.w3.org/2000/svg' width='100mm' height='100mm' viewBox='0 0 100 100'>" &
            "<path d='M 10 10 l 20 0 l 0 20 z' stroke='#ff0000' fill='none'/>" &
            "<g style='fill:#0000ff'><path d='M0 0 C 10 0 20 10 20 20 Q 0 20 0 0 Z'/></g></svg>")
        Dim G = ImportModule.ReadSVGFile(F)
        Assert.Equal(2, G.Count)
        ' M 10 10 gives (100,100); the relative l 20 0 adds 200 for (300,100); l 0 20 gives
        ' (300,300); z repeats the start.
        Assert.Equal({New PointF(100, 100), New PointF(300, 100), New PointF(300, 300), New PointF(100, 100)}, G(0).PathPoints)
        Assert.True(G(0).Closed)
        Assert.Equal(JEFOutput.FindMatchingColor(Color.Red, Misc.BrotherThreadColors.ToArray), G(0).ColorNumber)
        ' The cubic adds two controls and an end; the quadratic Q is also stored with two control
        ' points, so seven types result.
        Assert.Equal({"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}, G(1).PointTypes)
        ' The cubic's end (20,20) times 10 gives (200,200).
        Assert.Equal(New PointF(200, 200), G(1).PathPoints(3))
        ' The second path has no fill of its own and takes its blue from the style on the
        ' enclosing g element; the first path's red comes from its stroke.
        Assert.Equal(JEFOutput.FindMatchingColor(Color.Blue, Misc.BrotherThreadColors.ToArray), G(1).ColorNumber)
    End Sub

    <Fact>
    Public Sub CopyClassSharesNoReference()
        Dim G = Stitched(3, 1, 2)
        G.PathPoints.Add(New PointF(5, 5))
        ' The copy's point list is changed and its stitch list cleared; the original must keep
        ' both, so nothing in them is shared.
        Dim C = CopyClasses.CopyClass(G)
        C.PathPoints(0) = New PointF(9, 9)
        C.StichLinePoints.Clear()
        Assert.Equal(New PointF(5, 5), G.PathPoints(0))
        Assert.Single(G.StichLinePoints)
        ' Nothing in gives Nothing out.
        Assert.Null(CopyClasses.CopyClass(Of List(Of PointF))(Nothing))
    End Sub

    <Fact>
    Public Sub MazeSolverGoesRoundWallsAndFindsNoRouteThroughThem()
        ' M(row, column): the wall in column 1 is open only in the last row
        Dim M(,) As Integer = {{0, 1, 0}, {0, 1, 0}, {0, 0, 0}}
        Dim P As New List(Of Point)
        ' Points come back as (column, row): the route runs down column 0, crosses diagonally
        ' through the gap at row 2 column 1, and climbs column 2 to (2,0).
        Call New MazeSolverModule.MazeSolver(M) With {.AllowDiagonals = True}.GetSolvedPath(0, 0, 2, 0, P)
        Assert.Equal({New Point(0, 0), New Point(0, 1), New Point(1, 2), New Point(2, 1), New Point(2, 0)}, P)
        ' Closing the gap leaves no route, and the solver must add no points.
        M(2, 1) = 1
        P.Clear()
        Call New MazeSolverModule.MazeSolver(M) With {.AllowDiagonals = True}.GetSolvedPath(0, 0, 2, 0, P)
        Assert.Empty(P)
    End Sub
    ''' <summary>
    ''' Values are read as (column, first row, last row) triples, one PointColumn each.
    ''' </summary>
    Private Shared Function Section(ParamArray C() As Integer) As Sections
        Dim S As New Sections
        For i = 0 To C.Length - 1 Step 3
            S.Columns.Add(New PointColumn With {.BaseColumnIndexX = C(i), .BaseColumnStartPointY = C(i + 1), .BaseColumnEndPointY = C(i + 2)})
        Next
        Return S
    End Function

    <Fact>
    Public Sub FillSectionsSplitWhereColumnsPartOrderAndRejoinContinuations()
        ' (column, first row, last row) triples; column 2 of the first section does not touch column 1
        Dim L As New List(Of Sections) From {Section(0, 0, 5, 1, 0, 5, 2, 20, 25), Section(1, 10, 15), Section(2, 0, 5, 3, 0, 5)}
        ' The column-2 rows 20–25 do not touch column 1 rows 0–5, so they are split off into their
        ' own section.
        SplitDisjoinedSections(L)
        ' OrderSectionList is called for every index except the last, giving sections that begin
        ' with columns 0, 1, 2, 2.
        For i = 0 To L.Count - 2
            OrderSectionList(i, L)
        Next
        Assert.Equal({0, 1, 2, 2}, L.Select(Function(S) S.Columns(0).BaseColumnIndexX))
        GroupSectionList(L, New GraphicOject)
        ' Rows 0–5 of columns 0–1 carry on in columns 2–3, so those two sections merge, while the
        ' lone column-1 and column-2 pieces stay apart.
        Assert.Equal({"0 1 2 3", "1", "2"}, L.Select(Function(S) String.Join(" ", S.Columns.Select(Function(C) C.BaseColumnIndexX))))
    End Sub

    <Fact>
    Public Sub UpperCaseExtensionIsNotWrittenTwice()
        EXPOutputModule.ExportEXPFile(Design, Path.Combine(Dir, "U.EXP"), False)
        JEFOutput.ExportJEFFile(Design, Path.Combine(Dir, "U.JEF"))
        PesPECOutputModule.ExportVP3File(Design, Path.Combine(Dir, "U.VP3"))
        ' Each exporter must write its extension in lower case and not append it again, so exactly
        ' these three files match U.*.
        Assert.Equal({"U.exp", "U.jef", "U.vp3"}, Directory.GetFiles(Dir, "U.*").Select(Function(F) Path.GetFileName(F)).OrderBy(Function(F) F))
    End Sub
End Class
