' Writes embroidery stitch data as .exp files and, when asked, companion .inf colour files, one
' pair for each hoop that has stitched content. ExportEXPFile picks each such hoop, builds its
' stitch blocks and file names, then passes an open stream to WriteExp and WriteInf. WriteExp
' turns absolute points into relative moves with Y flipped, splits long moves into jumps, and
' emits every record through EXPEncode. WriteInf writes a header whose size field is patched after
' the colour records, so the stream must start at the beginning of the file.
Namespace QuadaFen
Module EXPOutputModule

    ''' <summary>
    ''' Record kinds accepted by EXPEncode. Select Case matches them as exact values, not as bits,
    ''' so a combined value such as EXP_JUMP Or EXP_TRIM writes nothing.
    ''' </summary>
    Public Const EXP_NORMAL As Integer = 0
    Public Const EXP_JUMP As Integer = 1
    Public Const EXP_TRIM As Integer = 2
    Public Const EXP_STOP As Integer = 4
    Public Const EXP_END As Integer = 16

    ''' <summary>
    ''' The header is four big-endian UInt32 values: 1, 8, a placeholder later replaced by the file
    ''' length minus 8, and the colour count.
    ''' </summary>
    Public Sub WriteInf(ByVal pattern As System.Collections.Generic.List(Of PesPECOutputModule.StitchBlocks), ByVal file As System.IO.FileStream, ByVal fileName As String)
        Dim temp As String
        Dim fileSize As Integer

        PesPECOutputModule.binaryWriteUIntBE(file, &H1)
        PesPECOutputModule.binaryWriteUIntBE(file, &H8)
        PesPECOutputModule.binaryWriteUIntBE(file, &H0)
        PesPECOutputModule.binaryWriteUIntBE(file, CUInt(pattern.Count))

        For i As Integer = 0 To pattern.Count - 1
            Dim color2 As New String(vbNullChar, 50)
            Dim color As Color
            color = New Drawing.Color
            color = getColorFromIndex(pattern(i).colorindex)
            color2 = String.Format("RGB({0:D},{1:D},{2:D})", CInt(Math.Truncate(color.R)), CInt(Math.Truncate(color.G)), CInt(Math.Truncate(color.B)))

            ' Each record holds its own length, the 1-based colour number, the raw R, G and B
            ' bytes, the number again, then the NUL-terminated strings "RGB" and "RGB(r,g,b)". The
            ' length 14 plus the text length counts every byte, including the length field itself:
            ' for red, "RGB(255,0,0)" is 12 characters, so 2+2+3+2+4+13 = 26.
            PesPECOutputModule.binaryWriteUShortBE(file, CUShort((14 + color2.Length)))
            PesPECOutputModule.binaryWriteUShortBE(file, CUShort(i + 1))
            PesPECOutputModule.binaryWriteByte(file, color.R)
            PesPECOutputModule.binaryWriteByte(file, color.G)
            PesPECOutputModule.binaryWriteByte(file, color.B)
            PesPECOutputModule.binaryWriteUShortBE(file, CUShort(i + 1))
            temp = "RGB"
            file.Write(System.Text.Encoding.ASCII.GetBytes(temp), 0, temp.Count)
            PesPECOutputModule.binaryWriteByte(file, &H0)
            temp = color2
            file.Write(System.Text.Encoding.ASCII.GetBytes(temp), 0, temp.Count)
            PesPECOutputModule.binaryWriteByte(file, &H0)
        Next

        ' Seeks back to the placeholder at offset 8 once all records are written. The stream is
        ' then left just after that field, not at the end.
        fileSize = file.Length - 8
        file.Position = 8
        PesPECOutputModule.binaryWriteUIntBE(file, CUInt(fileSize))
    End Sub

    ''' <summary>
    ''' Negative deltas are stored as two's complement bytes, for example dx = -5 becomes 256 - 5 =
    ''' 251 (&amp;HFB). Normal stitches take two bytes. Stop, end and jump/trim take four, starting
    ''' with &amp;H80 and a code byte of 1, 16 or 2.
    ''' </summary>
    Public Sub EXPEncode(ByVal file As System.IO.FileStream, ByVal dx As SByte, ByVal dy As SByte, ByVal flags As Integer)
        Dim stitch(3) As Byte

        Select Case flags
            Case EXP_STOP
                stitch(0) = &H80
                stitch(1) = &H1
                If (dx < 0) Then
                    stitch(2) = 256 + dx
                Else
                    stitch(2) = dx
                End If
                If (dy < 0) Then
                    stitch(3) = 256 + dy
                Else
                    stitch(3) = dy
                End If
                PesPECOutputModule.binaryWriteByte(file, stitch(0))
                PesPECOutputModule.binaryWriteByte(file, stitch(1))
                PesPECOutputModule.binaryWriteByte(file, stitch(2))
                PesPECOutputModule.binaryWriteByte(file, stitch(3))
            Case EXP_END
                stitch(0) = &H80
                stitch(1) = EXP_END
                stitch(2) = 0
                stitch(3) = 0
                PesPECOutputModule.binaryWriteByte(file, stitch(0))
                PesPECOutputModule.binaryWriteByte(file, stitch(1))
                PesPECOutputModule.binaryWriteByte(file, stitch(2))
                PesPECOutputModule.binaryWriteByte(file, stitch(3))
            ' Jump and trim produce an identical record.
            Case EXP_JUMP, EXP_TRIM
                stitch(0) = &H80
                stitch(1) = &H2
                If (dx < 0) Then
                    stitch(2) = 256 + dx
                Else
                    stitch(2) = dx
                End If
                If (dy < 0) Then
                    stitch(3) = 256 + dy
                Else
                    stitch(3) = dy
                End If
                PesPECOutputModule.binaryWriteByte(file, stitch(0))
                PesPECOutputModule.binaryWriteByte(file, stitch(1))
                PesPECOutputModule.binaryWriteByte(file, stitch(2))
                PesPECOutputModule.binaryWriteByte(file, stitch(3))
            Case EXP_NORMAL
                If (dx < 0) Then
                    stitch(0) = 256 + dx
                Else
                    stitch(0) = dx
                End If
                If (dy < 0) Then
                    stitch(1) = 256 + dy
                Else
                    stitch(1) = dy
                End If
                PesPECOutputModule.binaryWriteByte(file, stitch(0))
                PesPECOutputModule.binaryWriteByte(file, stitch(1))
        End Select

    End Sub

    Public Sub WriteExp(ByVal pattern As System.Collections.Generic.List(Of PesPECOutputModule.StitchBlocks), ByVal file As System.IO.FileStream, ByVal fileName As String)
        'EXPORTS A BORDERED PATTERN
        'x and y in RELATIVE STITCHES

        Dim sx, sy, curX, curY, fx, fy, totx, toty, steps As Integer
        Dim stitch(3) As Byte

        ' curX and curY start at zero, so the first stitch is a move from the origin. They carry
        ' over between blocks, so positions stay continuous.
        For i As Integer = 0 To pattern.Count - 1
            For Each item As Point In pattern(i).Mypoints
                sx = item.X - curX
                ' Y is negated, so the output's Y axis runs opposite to that of the input points.
                sy = (0 - item.Y) - curY

                ' Moves of 127 or more on either axis are split into equal jumps so that every
                ' delta fits the SByte parameter of EXPEncode. A value outside -128..127 would
                ' overflow on conversion.
                If Math.Abs(sx) >= 127 OrElse Math.Abs(sy) >= 127 Then
                    If Math.Abs(sx) > Math.Abs(sy) Then
                        steps = Math.Ceiling(Math.Abs(sx) / 127)
                    Else
                        steps = Math.Ceiling(Math.Abs(sy) / 127)
                    End If
                    totx = 0
                    toty = 0
                    ' The Double quotient is rounded to Integer, so the jumps may not add up to
                    ' the whole move; the final normal stitch carries the remainder. Example: sx =
                    ' 300, sy = 50 gives steps = 3, fx = 100, fy = 17, totals of 300 and 51, and a
                    ' last stitch of (0, -1).
                    fx = sx / steps
                    fy = sy / steps

                    For ii As Integer = 0 To steps - 1
                        totx += fx
                        toty += fy
                        EXPEncode(file, fx, fy, EXP_JUMP)
                    Next
                    EXPEncode(file, sx - totx, sy - toty, EXP_NORMAL)


                Else
                    EXPEncode(file, sx, sy, EXP_NORMAL)
                End If

                curX = item.X
                curY = 0 - item.Y
            Next
            ' A zero-length stop record separates blocks, and none follows the last block.
            If i <> pattern.Count - 1 Then
                EXPEncode(file, 0, 0, EXP_STOP)
            End If
        Next

        Chr(26).ToString()
    End Sub

    Public Sub ExportEXPFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String, ByVal OutputUSBEXP As Boolean)
        Dim bValid As Boolean
        Dim StitchBlocks As New System.Collections.Generic.List(Of PesPECOutputModule.StitchBlocks)
        Dim file As System.IO.FileStream

        ' The hoop count comes from the first object, so the list must not be empty and every
        ' object needs at least that many MultiHoop entries.
        For i As Integer = 0 To MyGraphicObjects(0).MultiHoop.Count - 1
            bValid = False
            For Each go As GraphicOject In MyGraphicObjects
                If go.MultiHoop.Item(i).IsStitched = True Then
                    bValid = True
                    Exit For
                End If
            Next
            If bValid = True Then
                StitchBlocks = CreateStitchBlocks(MyGraphicObjects, i, 1, 0)
                ' The name is cut at the first ".exp", matched case-insensitively. Hoop 0 keeps
                ' the base name and other hoops get a suffix, so "design.EXP" with i = 2 gives
                ' "design H2.exp".
                Dim s() As String = Split(filename, ".exp", -1, CompareMethod.Text)

                If i = 0 Then
                    s(0) += ".exp"
                Else
                    s(0) += " H" + CStr(i) + ".exp"
                End If


                Try
                    ' Deleting first matters because File.OpenWrite does not truncate an existing
                    ' file, so a longer old file would leave stale trailing bytes. A failed delete
                    ' is ignored.
                    System.IO.File.Delete(CStr(s(0)))
                Catch ex As Exception
                End Try
                file = System.IO.File.OpenWrite(CStr(s(0)))
                WriteExp(StitchBlocks, file, filename)
                file.Close()
                If (OutputUSBEXP) Then
                    ' The .inf name is built the same way from the original filename, so it
                    ' matches the .exp file it accompanies.
                    s = Split(filename, ".exp", -1, CompareMethod.Text)

                    If i = 0 Then
                        s(0) += ".inf"
                    Else
                        s(0) += " H" + CStr(i) + ".inf"
                    End If
                    Try
                        System.IO.File.Delete(CStr(s(0)))
                    Catch ex As Exception
                    End Try
                    file = System.IO.File.OpenWrite(CStr(s(0)))
                    WriteInf(StitchBlocks, file, filename)
                    file.Close()
                End If
            End If
        Next

    End Sub


End Module
End Namespace
