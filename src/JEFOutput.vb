' Writes designs as JEF embroidery files, one file per hoop that has stitches and whose design
' fits within 1400 by 2000 units. ExportJEFFile picks the hoops and file names. JEFDesignFits
' checks the size. writeJef emits a header, then color and hoop tables, then relative stitch
' records through jefEncode. writeJef first writes provisional values for the table offset and the
' stitch count, then seeks back to patch them, so it needs a seekable stream that stays open until
' it returns. The module-level StitchCount is shared: writeJef resets it and jefEncode increments
' it.
Namespace QuadaFen
Module JEFOutput
	''' <summary>
	''' Record flags passed to jefEncode to pick a record layout. They only select a Select Case
	''' branch; JEF_END is the only one whose value is itself written into the file.
	''' </summary>
	Public Const JEF_NORMAL = &H0
	Public Const JEF_JUMP = &H1
	Public Const JEF_TRIM = &H2
	Public Const JEF_STOP = &H4
	Public Const JEF_END = &H10
	''' <summary>
	''' Hoop codes written into the header. jefGetHoopSize returns only the first three of these.
	''' </summary>
	Public Const HOOP_110X110 = &H0
	Public Const HOOP_50X50 = &H1
	Public Const HOOP_140X200 = &H2
	Public Const HOOP_230X200 = &H4
	''' <summary>
	''' Shared counter of jump, trim and normal records written since writeJef last reset it. Stop
	''' and end records are not counted.
	''' </summary>
	Public StitchCount As Integer = 0

	''' <summary>
	''' For each hoop index, exports one file if any object stitches in that hoop and the design
	''' fits. Stitch blocks are rebuilt per hoop with translate type 0. MyGraphicObjects must hold
	''' at least one object, since the hoop count is read from its first item.
	''' </summary>
	Function ExportJEFFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String) As Integer
		'we have objects with many Hoops in the hoop gallery. now we want to process each Hoop here. if the Hoop has stitches from on one of the object we should create a file for that Hoop
		Dim MyStichBlock As New List(Of PesPECOutputModule.StitchBlocks)
		' The number of hoops comes from the first object, so every object's MultiHoop needs at
		' least that many items or the Item lookup throws.
		For MyHoopCount = 0 To MyGraphicObjects(0).MultiHoop.Count - 1
			Dim MytempGraphicObject As GraphicOject
			Dim z As Boolean = False
			' Stops at the first object stitched in this hoop. z only records whether such an
			' object exists; which object it was does not matter.
			For Each MytempGraphicObject In MyGraphicObjects
				If MytempGraphicObject.MultiHoop.Item(MyHoopCount).IsStitched Then
					'this is the one we want
					z = True
					GoTo jump1
				End If
			Next
jump1:
			'this hoop needs to be written to file if the design fits, so we have to create the JEF data
			If z = True And JEFDesignFits(MyGraphicObjects, MyHoopCount, 0) Then
				' JEFDesignFits has already built these same blocks once; they are built again
				' here for writing.
				MyStichBlock = PesPECOutputModule.CreateStitchBlocks(MyGraphicObjects, MyHoopCount, 1, 0)
				' Only the text before the first ".jef" is kept, in any case.
				' For example, "rose.jef" for hoop 2 becomes "rose H2.jef". A name without ".jef"
				' keeps its full text and gets the extension appended.
				Dim MyFile() As String = Split(filename, ".jef", , CompareMethod.Text)
				' Hoop 0 keeps the plain name, so a single-hoop design gets no suffix.
				If MyHoopCount = 0 Then
					MyFile(0) += ".jef"
				Else
					MyFile(0) += " H" & MyHoopCount & ".jef"
				End If

				'this filename needs to be passed and modified so each Hoop has a different name
				Try
					' File.OpenWrite does not truncate an existing file, so without this delete a
					' shorter new file would keep stale trailing bytes. Delete errors are ignored,
					' and OpenWrite then opens whatever is there.
					IO.File.Delete(MyFile(0))
				Catch ex As Exception

				End Try
				Dim output As IO.FileStream
				output = IO.File.OpenWrite(MyFile(0))
				writeJef(MyStichBlock, output, filename)
				output.Close()
			End If
		Next
		' Returns 1 whether zero, one or several files were written.
		Return 1
	End Function
	''' <summary>
	''' Builds the hoop's stitch blocks with the given translate type and compares their bounding
	''' box to the JEF limit. A failing design shows a message and returns False.
	''' </summary>
	Public Function JEFDesignFits(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal HoopNumber As Integer, ByVal TranslateType As Integer) As Boolean
		Dim MyStichBlock As New List(Of PesPECOutputModule.StitchBlocks)
		MyStichBlock = PesPECOutputModule.CreateStitchBlocks(MyGraphicObjects, HoopNumber, 1, TranslateType)
		Dim b As Rectangle
		b = New Rectangle
		b = PesPECOutputModule.StitchBlockGetBounds(MyStichBlock)
		' Units are tenths of a millimetre, matching the message: 1400 wide by 2000 tall is 140 by
		' 200 mm.
		Dim xMaxHoopSize As Integer = 200 * 10
		Dim yMaxHoopSize As Integer = 140 * 10

		' Width is compared with 1400 and height with 2000. Limits are inclusive, so a 1400 by
		' 2000 design passes, while 1500 wide by 1000 tall fails.
		If b.Width > yMaxHoopSize Or b.Height > xMaxHoopSize Then
			'design will not fit in hoop. it's too big
			MsgBox("JEF files only support hoops up to 140mm wide by 200mm tall.  Consider outputing a DST file or split your design in to multiple hoops.")
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Returns the smallest of three hoops whose limits are strictly larger than both sides. For
	''' example, 600 by 400 gives HOOP_110X110, and 1200 by 900 gives HOOP_140X200. Anything at or
	''' beyond 1400 by 2000 matches no branch and keeps the initial HOOP_50X50.
	''' </summary>
	Function jefGetHoopSize(ByVal width As Integer, ByVal height As Integer) As Integer
		Dim hoop As Integer = HOOP_50X50
		If width < 500 AndAlso height < 500 Then
			hoop = HOOP_50X50
		ElseIf width < 1100 AndAlso height < 1100 Then
			hoop = HOOP_110X110
		ElseIf width < 1400 AndAlso height < 2000 Then
			hoop = HOOP_140X200
		End If
		Return hoop
	End Function
	''' <summary>
	''' Writes a complete JEF stream from colored stitch blocks: header, extents, one color and one
	''' hoop entry per block, then the stitch records and an end marker. The caller closes the
	''' stream. Each block becomes one thread color, with a stop and a trim between blocks.
	''' </summary>
	Sub writeJef(ByVal pattern As List(Of PesPECOutputModule.StitchBlocks), ByVal file As IO.FileStream, ByVal fileName As String)
		Dim i As Integer
		Dim j As Integer
		Dim a As Integer
		Dim x As Integer
		Dim oldx As Integer
		Dim oldy As Integer
		Dim dx As Integer
		Dim dy As Integer
		Dim steps As Integer
		Dim xstep As Integer
		Dim ystep As Integer
		Dim xtotal As Integer
		Dim ytotal As Integer
		Dim offset As Integer

		Dim threadCount As Integer = pattern.Count

		a = Math.Max(threadCount, 6)
		binaryWriteInt(file, 116 + (a * 4))
		'version
		binaryWriteInt(file, 10)
		' A 14-character local timestamp in yyyyMMddHHmmss order, built by zero-padding each part
		' to two digits.
		Dim s As String = CStr(Now.Year) & Right("00" & CStr(Now.Month), 2) & Right("00" & CStr(Now.Day), 2) & Right("00" & CStr(Now.Hour), 2) & Right("00" & CStr(Now.Minute), 2) & Right("00" & CStr(Now.Second), 2)
		file.Write(System.Text.Encoding.ASCII.GetBytes(s), 0, s.Count)
		' Two zero bytes follow the 14 timestamp characters.
		binaryWriteByte(file, &H0)
		binaryWriteByte(file, &H0)
		' The thread count written here is the number of blocks, one color per block.
		binaryWriteInt(file, pattern.Count)
		'need to count stitches f/ each block
		Dim i2 As Integer = 0
		' This point count is only provisional. Jumps, trims and splits change the real count,
		' which is patched in at the end.
		For Each MyBlock As PesPECOutputModule.StitchBlocks In pattern
			For Each p As Point In MyBlock.Mypoints
				i2 += 1
			Next
		Next
		'write number of stitches
		Dim stitchCountOffset As Integer = file.Position
		binaryWriteInt(file, i2 + 1)

		Dim MyRectangle As Rectangle
		MyRectangle = PesPECOutputModule.StitchBlockGetBounds(pattern)
		' Bounds from the same blocks that are being encoded, in the same tenth-millimetre units
		' that JEFDesignFits checks.
		Dim width As Integer = Math.Truncate(MyRectangle.Width)
		Dim height As Integer = Math.Truncate(MyRectangle.Height)
		'get hoop size
		binaryWriteInt(file, jefGetHoopSize(width, height))

		'write file box
		binaryWriteInt(file, width / 2)
		binaryWriteInt(file, height / 2)
		binaryWriteInt(file, width / 2)
		binaryWriteInt(file, height / 2)
		'write design box
		If width / 2 < 550 And height / 2 < 550 Then
			binaryWriteInt(file, 550 - (width / 2))
			binaryWriteInt(file, 550 - (height / 2))
			binaryWriteInt(file, 550 - (width / 2))
			binaryWriteInt(file, 550 - (height / 2))

		Else
			binaryWriteInt(file, -1)
			binaryWriteInt(file, -1)
			binaryWriteInt(file, -1)
			binaryWriteInt(file, -1)
		End If
		With pattern
			' Same margins against half of the 500 limit. In the 600 by 400 example, 300 is not
			' below 250, so four -1 values are written.
			If width / 2 < 250 And height / 2 < 250 Then
				binaryWriteInt(file, 250 - (width / 2))
				binaryWriteInt(file, 250 - (height / 2))
				binaryWriteInt(file, 250 - (width / 2))
				binaryWriteInt(file, 250 - (height / 2))
			Else
				binaryWriteInt(file, -1)
				binaryWriteInt(file, -1)
				binaryWriteInt(file, -1)
				binaryWriteInt(file, -1)
			End If
			' Margins against half of 1400 by 2000. For 600 by 400 this writes 400, 800, 400, 800.
			' The next group repeats the same values.
			If width / 2 < 700 And height / 2 < 1000 Then
				binaryWriteInt(file, 700 - (width / 2))
				binaryWriteInt(file, 1000 - (height / 2))
				binaryWriteInt(file, 700 - (width / 2))
				binaryWriteInt(file, 1000 - (height / 2))
			Else
				binaryWriteInt(file, -1)
				binaryWriteInt(file, -1)
				binaryWriteInt(file, -1)
				binaryWriteInt(file, -1)
			End If
			If width / 2 < 700 And height / 2 < 1000 Then
				binaryWriteInt(file, 700 - (width / 2))
				binaryWriteInt(file, 1000 - (height / 2))
				binaryWriteInt(file, 700 - (width / 2))
				binaryWriteInt(file, 1000 - (height / 2))
			Else
				binaryWriteInt(file, -1)
				binaryWriteInt(file, -1)
				binaryWriteInt(file, -1)
				binaryWriteInt(file, -1)
			End If

		End With
		'write color indexes

		For i = 0 To pattern.Count - 1
			' Maps each block's color index to a Color, finds the nearest palette entry, and adds
			' one to make it 1-based. An empty palette makes FindMatchingColor return -1, so 0 is
			' written.
			binaryWriteInt(file, FindMatchingColor(Misc.getColorFromIndex(pattern(i).colorindex), Misc.JefThreadColors) + 1)
		Next
		'write Hoop indexes
		For i = 0 To pattern.Count - 1
			' One hoop entry per block, each the constant 13.
			binaryWriteInt(file, 13)
		Next

		' The current position is where the stitch data begins. It is written back into the first
		' header integer, then the stream seeks to the end to append records.
		offset = file.Position
		file.Position = 0
		binaryWriteInt(file, offset)
		file.Position = file.Length
		'build start point
		StitchCount = 0
		' A zero-length jump opens the stitch data and counts as one record.
		jefEncode(file, 0, 0, JEF_JUMP)
		For i = 0 To pattern.Count - 1
			For j = 0 To pattern(i).Mypoints.Count - 1
				Dim myPoint As Point
				myPoint = pattern(i).Mypoints(j)
				' Moves are relative to the previous point, with Y negated. oldx and oldy start at
				' 0, so the first point is measured from the origin.
				dx = myPoint.X - oldx
				dy = -myPoint.Y - oldy
				' jefEncode takes SByte deltas, so a move larger than 126 in either axis is split
				' into jumps small enough to convert.
				If Math.Abs(dx) > 126 OrElse Math.Abs(dy) > 126 Then
					'need to pre-jump
					If Math.Abs(dx) > Math.Abs(dy) Then
						' The longer axis sets the step count. For example, dx 300 and dy -50 give
						' Ceiling(300 / 126) = 3 steps.
						steps = Math.Ceiling(Math.Abs(dx) / 126)
					Else
						steps = Math.Ceiling(Math.Abs(dy) / 126)
					End If
					xtotal = 0
					ytotal = 0
					' Division yields a Double that is rounded into the Integer. In the example,
					' xstep is 100 and ystep is -50 / 3, rounded to -17. That leaves ytotal at -51
					' after three jumps.
					xstep = dx / steps
					ystep = dy / steps
					For x = 0 To steps - 1
						xtotal += xstep
						ytotal += ystep
						Call jefEncode(file, xstep, ystep, JEF_JUMP)
					Next
					' The rounding remainder is stitched normally so the needle lands exactly on
					' the point. In the example that is (0, 1).
					Call jefEncode(file, dx - xtotal, dy - ytotal, JEF_NORMAL)
				Else
					jefEncode(file, dx, dy, JEF_NORMAL)
				End If
				' Track the target point itself rather than the sum of written deltas. This works
				' because the jumps plus the remainder add up exactly to dx and dy.
				oldx = myPoint.X
				oldy = -myPoint.Y
			Next

			' Each block except the last ends with a stop, for the color change, then a trim. The
			' stop is not counted in StitchCount; the trim is.
			If i <> pattern.Count - 1 Then
				'safe to trim here so we can add jumps between color blocks
				jefEncode(file, 0, 0, JEF_STOP)
				jefEncode(file, 0, 0, JEF_TRIM)
			End If

		Next
		jefEncode(file, 0, 0, JEF_END)
		' Patches the provisional count. For one block with two short moves, StitchCount is 3 (the
		' opening jump plus two normals), and 3 + 1 + 1 = 5 is written.
		file.Position = stitchCountOffset
		'write number of stitches

		binaryWriteInt(file, StitchCount + threadCount + 1)
		file.Position = file.Length
	End Sub

	''' <summary>
	''' Appends one record for the flag. A normal stitch is two bytes, dx then dy. A jump, trim,
	''' stop or end is four bytes: &amp;H80, a type byte, then the deltas. Flags matching no case
	''' write nothing.
	''' </summary>
	Sub jefEncode(ByVal file As IO.FileStream, ByVal dx As SByte, ByVal dy As SByte, ByVal flags As Integer)
		Dim jumpBytes() As Byte = {0, 0, 0, 0}
		Select Case flags
			' Jump and trim share one branch and produce identical bytes: &H80, &H2, dx, dy.
			Case JEF_JUMP, JEF_TRIM
				StitchCount += 1

				jumpBytes(0) = &H80
				jumpBytes(1) = &H2
				' Adding 256 stores a negative delta as its two's-complement byte. For example, -5
				' becomes 251.
				If dx < 0 Then
					jumpBytes(2) = 256 + dx
				Else
					jumpBytes(2) = dx
				End If
				If dy < 0 Then
					jumpBytes(3) = 256 + dy
				Else
					jumpBytes(3) = dy
				End If
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(0))
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(1))
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(2))
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(3))
			' The only two-byte record. Deltas are limited to SByte by the parameter types.
			Case JEF_NORMAL
				StitchCount += 1
				If dx < 0 Then
					jumpBytes(0) = 256 + dx
				Else
					jumpBytes(0) = dx
				End If
				If dy < 0 Then
					jumpBytes(1) = 256 + dy
				Else
					jumpBytes(1) = dy
				End If
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(0))
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(1))
			' The stop record's type byte is &H1, not the JEF_STOP value. It does not increment
			' StitchCount.
			Case JEF_STOP
				jumpBytes(0) = &H80
				jumpBytes(1) = &H1
				If dx < 0 Then
					jumpBytes(2) = 256 + dx
				Else
					jumpBytes(2) = dx
				End If
				If dy < 0 Then
					jumpBytes(3) = 256 + dy
				Else
					jumpBytes(3) = dy
				End If
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(0))
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(1))
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(2))
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(3))
			' The end record ignores dx and dy and always writes zero deltas.
			Case JEF_END
				jumpBytes(0) = &H80
				jumpBytes(1) = JEF_END
				jumpBytes(2) = 0
				jumpBytes(3) = 0
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(0))
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(1))
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(2))
				PesPECOutputModule.binaryWriteByte(file, jumpBytes(3))
		End Select

	End Sub


	''' <summary>
	''' Returns the index of the palette entry closest to the color by straight-line RGB distance,
	''' or -1 for an empty array. For example, (250, 250, 250) is about 8.66 from White and about
	''' 10.68 from Ivory White, so White's index is returned.
	''' </summary>
	Function FindMatchingColor(ByVal color As Color, ByVal colorArray() As Misc.ThreadColorTypes) As Integer
		' The starting value exceeds the largest possible RGB distance (about 441.7), so the first
		' entry is always accepted.
		Dim bestColor As Double = 9999999.0#
		Dim bestIndex As Integer = -1
		Dim r, g, b, rd, gd, bd, i As Integer
		Dim d As Double
		Dim c As Color

		r = color.R
		g = color.G
		b = color.B

		For i = 0 To colorArray.Count - 1
			c = New Color
			c = colorArray(i).Color
			rd = r - c.R
			gd = g - c.G
			bd = b - c.B

			d = (rd ^ 2) + (gd ^ 2) + (bd ^ 2)
			d = Math.Sqrt(d)

			' Using <= means a tie goes to the later entry in the array.
			If d <= bestColor Then
				bestColor = d
				bestIndex = i
			End If
		Next

		Return bestIndex

	End Function




	''' <summary>
	''' Fills a fixed 78-entry palette in order. Each entry's position is its index, and writeJef
	''' writes that index plus one, so Black becomes 1 and Bamboo becomes 78. Reordering or
	''' inserting entries changes the color codes in every exported file.
	''' </summary>
	Public Sub BuildJefColorTable()
		'there is a color table in every jef file.  I don't know where it comes from or how the designs were made
		'for now let's just create a new color table of pre-defined colors and insert colors from there
		Dim i As Integer = 0
		' Creates an object for each of slots 0 to 77 before any fields are set. The assignments
		' below fill all 78 slots.
		For i = 0 To 77
			JefThreadColors(i) = New Misc.ThreadColorTypes
		Next

		' Each entry first increments i, so starting at -1 puts Black at index 0.
		i = -1

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(0, 0, 0)
		JefThreadColors(i).Description = "Black"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(255, 255, 255)
		JefThreadColors(i).Description = "White"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(255, 255, 23)
		JefThreadColors(i).Description = "Yellow"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(250, 160, 96)
		JefThreadColors(i).Description = "Orange"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(92, 118, 73)
		JefThreadColors(i).Description = "Olive Green"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(64, 192, 48)
		JefThreadColors(i).Description = "Green"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(101, 194, 200)
		JefThreadColors(i).Description = "Sky"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(172, 128, 190)
		JefThreadColors(i).Description = "Purple"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(245, 188, 203)
		JefThreadColors(i).Description = "Pink"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(255, 0, 0)
		JefThreadColors(i).Description = "Red"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(192, 128, 0)
		JefThreadColors(i).Description = "Brown"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(0, 0, 240)
		JefThreadColors(i).Description = "Blue"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(228, 195, 93)
		JefThreadColors(i).Description = "Gold"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(165, 42, 42)
		JefThreadColors(i).Description = "Dark Brown"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(213, 176, 212)
		JefThreadColors(i).Description = "Pale Violet"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(252, 242, 148)
		JefThreadColors(i).Description = "Pale Yellow"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(240, 208, 192)
		JefThreadColors(i).Description = "Pale Pink"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(255, 192, 0)
		JefThreadColors(i).Description = "Peach"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(201, 164, 128)
		JefThreadColors(i).Description = "Beige"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(155, 61, 75)
		JefThreadColors(i).Description = "Wine Red"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(160, 184, 204)
		JefThreadColors(i).Description = "Pale Sky"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(127, 194, 28)
		JefThreadColors(i).Description = "Yellow Green"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(185, 185, 185)
		JefThreadColors(i).Description = "Silver Grey"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(160, 160, 160)
		JefThreadColors(i).Description = "Grey"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(152, 214, 189)
		JefThreadColors(i).Description = "Pale Aqua"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(184, 240, 240)
		JefThreadColors(i).Description = "Baby Blue"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(54, 139, 160)
		JefThreadColors(i).Description = "Powder Blue"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(79, 131, 171)
		JefThreadColors(i).Description = "Bright Blue"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(56, 106, 145)
		JefThreadColors(i).Description = "Slate Blue"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(0, 32, 107)
		JefThreadColors(i).Description = "Nave Blue"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(229, 197, 202)
		JefThreadColors(i).Description = "Salmon Pink"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(249, 103, 107)
		JefThreadColors(i).Description = "Coral"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(227, 49, 31)
		JefThreadColors(i).Description = "Burnt Orange"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(226, 161, 136)
		JefThreadColors(i).Description = "Cinnamon"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(181, 148, 116)
		JefThreadColors(i).Description = "Umber"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(228, 207, 153)
		JefThreadColors(i).Description = "Blonde"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(225, 203, 0)
		JefThreadColors(i).Description = "Sunflower"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(225, 173, 212)
		JefThreadColors(i).Description = "Orchid Pink"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(195, 0, 126)
		JefThreadColors(i).Description = "Peony Purple"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(128, 0, 75)
		JefThreadColors(i).Description = "Burgundy"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(160, 96, 176)
		JefThreadColors(i).Description = "Royal Purple"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(192, 64, 32)
		JefThreadColors(i).Description = "Cardinal Red"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(202, 224, 192)
		JefThreadColors(i).Description = "Opal Green"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(137, 152, 86)
		JefThreadColors(i).Description = "Moss Green"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(0, 170, 0)
		JefThreadColors(i).Description = "Meadow Green"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(33, 138, 33)
		JefThreadColors(i).Description = "Dark Green"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(93, 174, 148)
		JefThreadColors(i).Description = "Aquamarine"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(76, 191, 143)
		JefThreadColors(i).Description = "Emerald Green"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(0, 119, 114)
		JefThreadColors(i).Description = "Peacock Green"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(112, 112, 112)
		JefThreadColors(i).Description = "Dark Grey"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(242, 255, 255)
		JefThreadColors(i).Description = "Ivory White"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(177, 88, 24)
		JefThreadColors(i).Description = "Hazel"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(203, 138, 7)
		JefThreadColors(i).Description = "Toast"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(247, 146, 123)
		JefThreadColors(i).Description = "Salmon"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(152, 105, 45)
		JefThreadColors(i).Description = "Cocoa Brow"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(162, 113, 72)
		JefThreadColors(i).Description = "Sienna"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(123, 85, 74)
		JefThreadColors(i).Description = "Sepia"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(79, 57, 70)
		JefThreadColors(i).Description = "Dark Sepia"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(82, 58, 151)
		JefThreadColors(i).Description = "Violet Blue"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(0, 0, 160)
		JefThreadColors(i).Description = "Blue Ink"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(0, 150, 222)
		JefThreadColors(i).Description = "Solar Blue"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(178, 221, 83)
		JefThreadColors(i).Description = "Green Dust"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(250, 143, 187)
		JefThreadColors(i).Description = "Crimson"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(222, 100, 158)
		JefThreadColors(i).Description = "Floral Pink"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(181, 80, 102)
		JefThreadColors(i).Description = "Wine"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(94, 87, 71)
		JefThreadColors(i).Description = "Olive Drab"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(76, 136, 31)
		JefThreadColors(i).Description = "Meadow"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(228, 220, 121)
		JefThreadColors(i).Description = "Mustard"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(203, 138, 26)
		JefThreadColors(i).Description = "Yellow Ochre"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(198, 170, 66)
		JefThreadColors(i).Description = "Old Gold"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(236, 176, 44)
		JefThreadColors(i).Description = "Honeydew"
		JefThreadColors(i).CatalogNumber = ""

		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(248, 128, 64)
		JefThreadColors(i).Description = "Tangerine"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(255, 229, 5)
		JefThreadColors(i).Description = "Canary Yellow"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(250, 122, 122)
		JefThreadColors(i).Description = "Vermillion"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(107, 224, 0)
		JefThreadColors(i).Description = "Bright Green"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(56, 108, 174)
		JefThreadColors(i).Description = "Ocean Blue"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(227, 196, 180)
		JefThreadColors(i).Description = "Beige Grey"
		JefThreadColors(i).CatalogNumber = ""


		i += 1
		JefThreadColors(i).Color = System.Drawing.Color.FromArgb(227, 172, 129)
		JefThreadColors(i).Description = "Bamboo"
		JefThreadColors(i).CatalogNumber = ""


	End Sub

End Module
End Namespace
