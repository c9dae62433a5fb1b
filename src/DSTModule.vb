' Writes embroidery designs as DST stitch files, one per hoop that has stitched objects, plus a
' matching .edr file that holds the colour of each thread block as four bytes. ExportDSTFile runs
' DoStitchToFile twice per hoop. The first is a counting pass that only totals stitches, colour
' blocks and extents; the second writes the records after the 512-byte text header is built from
' those totals. DoStitchToFile turns absolute stitch points into relative moves, splitting any
' move of 121 units or more into jumps. Before each point it asks ChangeColorIfNeeded whether a
' colour-change record is due, and EncodeRecord packs each move and its kind into three bytes.
Namespace QuadaFen
Module DSTModule

    ''' <summary>
    ''' Record kinds passed to EncodeRecord, which adds the matching flag bits to the third byte of
    ''' a record.
    ''' </summary>
    Public Const DST_NORMAL As Integer = 0
    Public Const DST_UNKNOWN As Integer = 1
    Public Const DST_JUMP As Integer = 2
    Public Const DST_COLORCHANGE As Integer = 3
    Public Const DST_END As Integer = 4


    ''' <summary>
    ''' Both are reset to zero at the start of each DoStitchToFile pass; no other code here reads or
    ''' changes them.
    ''' </summary>
    Public CurrentDSTXPos As Integer = 0
    Public CurrentDSTYPos As Integer = 0

    ''' <summary>
    ''' Widens the running extents to include a point, with Y negated to match the record
    ''' coordinates. Callers start all four at 0, so the origin is always inside: negx and negy stay
    ''' at or below 0, and posx and posy at or above 0. The Single coordinates round to Integer when
    ''' assigned.
    ''' </summary>
    Public Sub FindMinMax(ByVal MyPoint As PointF, ByRef negy As Integer, ByRef posy As Integer, ByRef negx As Integer, ByRef posx As Integer)
        If MyPoint.X < negx Then
            negx = MyPoint.X
        End If
        If MyPoint.X > posx Then
            posx = MyPoint.X
        End If
        If -MyPoint.Y < negy Then
            negy = -MyPoint.Y
        End If
        If -MyPoint.Y > posy Then
            posy = -MyPoint.Y
        End If
    End Sub

    ''' <summary>
    ''' The hoop count comes from the first object's MultiHoop, so every object needs an entry for
    ''' each of those indices. A hoop where no object is stitched produces no files.
    ''' </summary>
    Public Function ExportDSTFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String, ByVal OutputEDR As Boolean) As Integer

        For MyHoopNumber As Integer = 0 To MyGraphicObjects(0).MultiHoop.Count - 1
            Dim HasStitches As Boolean = False
            Dim MyGraphic As GraphicOject

            For Each MyGraphic In MyGraphicObjects
                If MyGraphic.MultiHoop(MyHoopNumber).IsStitched Then
                    HasStitches = True
                    Exit For
                End If
            Next
            If HasStitches Then
                Dim negx As Integer = 0
                Dim posx As Integer = 0
                Dim negy As Integer = 0
                Dim posy As Integer = 0
                ' st and co are filled by the counting pass. co starts at 1 because the first
                ' colour block needs no change record.
                Dim st As Integer = 0
                Dim co As Integer = 1
                Dim edrstring As String = ""
                ' Element 0 is the text before the first dot of the bare file name, used for the
                ' LA: label.
                Dim namestr As String() = Split(My.Computer.FileSystem.GetName(filename), ".")
                ' Hoop 0 keeps the given name and hoop n gets " Hn", e.g. "rose.dst" on hoop 2
                ' becomes "rose H2.dst". Split ignores case, so "rose.DST" gives "rose.dst"; a name
                ' without ".dst" gets the extension appended to the whole name.
                Dim out1 As String() = Split(filename, ".dst", , CompareMethod.Text)
                If MyHoopNumber = 0 Then
                    out1(0) &= ".dst"
                Else
                    out1(0) &= " H" & CStr(MyHoopNumber) & ".dst"
                End If
                Try
                    ' Deleting first matters because OpenWrite keeps an existing file's length, so
                    ' a shorter export would otherwise leave old bytes at the end. A failed delete
                    ' is ignored, and OpenWrite then raises any real problem.
                    System.IO.File.Delete(out1(0))
                Catch ex As Exception

                End Try
                Dim newout As System.IO.FileStream = System.IO.File.OpenWrite(out1(0))
                Dim MyNewStream As IO.FileStream

                Dim out2 As String() = Split(filename, ".dst", , CompareMethod.Text)
                If MyHoopNumber = 0 Then
                    out2(0) &= ".edr"
                Else
                    out2(0) &= " H" & CStr(MyHoopNumber) & ".edr"
                End If
                Try
                    System.IO.File.Delete(out2(0))
                Catch ex As Exception
                End Try
                MyNewStream = System.IO.File.OpenWrite(out2(0))

                ' The counting pass writes nothing and only fills st, co and the extents, so the header
                ' can be written ahead of the records.
                DoStitchToFile(MyGraphicObjects, newout, negx, posx, negy, posy, st, co, True, MyHoopNumber, MyNewStream)

                ' Each header field has a fixed width and ends in a carriage return. The label is
                ' padded or cut to 16 characters, and counts are right-aligned, keeping only their
                ' last digits if they are too long.
                edrstring = "LA:" + Microsoft.VisualBasic.Left(namestr(0) + "                  ", 16) + (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = "ST:" + Microsoft.VisualBasic.Right("        " + CStr(st), 7) + (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = "CO:" + Microsoft.VisualBasic.Right("     " + CStr(co), 3) + (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = "+X:" + Microsoft.VisualBasic.Right("     " + CStr(posx), 5) + (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                ' negx and negy are at most 0, so the minus extents are written as positive
                ' magnitudes.
                edrstring = "-X:" + Microsoft.VisualBasic.Right("     " + CStr(0 - negx), 5) + (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = "+Y:" + Microsoft.VisualBasic.Right("     " + CStr(posy), 5) + (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = "-Y:" + Microsoft.VisualBasic.Right("     " + CStr(0 - negy), 5) + (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = "AX:    +0" + (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = "AY:    +0" + (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = "MX:    +0" + (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = "MY:    +0" + (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = "PD:******" & (Microsoft.VisualBasic.Chr(13))
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = Chr(26).ToString
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                edrstring = Chr(0).ToString
                newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                ' The fields above take 124 bytes and the two marker bytes bring it to 126. The
                ' 386 spaces for 125 to 510 pad the header to exactly 512 bytes before the first
                ' record.
                For i As Integer = 125 To 510
                    edrstring = " "
                    newout.Write(System.Text.Encoding.ASCII.GetBytes(edrstring), 0, edrstring.Count)
                Next

                ' The writing pass reuses the same extent variables; it visits the same points, so
                ' the extents don't change.
                DoStitchToFile(MyGraphicObjects, newout, negx, posx, negy, posy, st, co, False, MyHoopNumber, MyNewStream)
                newout.Close()
                MyNewStream.Close()
                ' The .edr file is always written and is only removed afterwards when it is not
                ' wanted.
                If OutputEDR = False Then
                    Try
                        System.IO.File.Delete(out2(0))
                    Catch ex As Exception

                    End Try
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' In counting mode it only adds to st, co and the extents; otherwise it writes 3-byte records
    ''' to MyWriter and 4-byte colour entries to MyWriter2. Positions restart at 0,0 on each pass.
    ''' Every move is the difference between rounded absolute points, so rounding errors never build
    ''' up across stitches.
    ''' </summary>
    Public Sub DoStitchToFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByRef MyWriter As IO.FileStream, ByRef negx As Integer, ByRef posx As Integer, ByRef negy As Integer, ByRef posy As Integer, ByRef st As Integer, ByRef co As Integer, ByVal OnlyCount As Boolean, ByVal HoopNumber As Integer, ByRef MyWriter2 As IO.FileStream)


        Dim MySavestring As String
        Dim dx1 As Integer
        Dim dy1 As Integer
        Dim jj As Integer
        Dim ddx As Integer
        Dim ddy As Integer
        Dim A As Boolean
        Dim b1(2) As Byte
        Dim k As Integer
        Dim MyGraphic As GraphicOject
        Dim Steps1 As Integer
        Dim StepsX As Integer
        Dim StepsY As Integer
        Dim lastx As Integer
        Dim lasty As Integer
        Dim MyStichLinelist As New List(Of PointF)

        lastx = 0
        lasty = 0
        CurrentDSTXPos = 0
        CurrentDSTYPos = 0
        'DST start
        If OnlyCount Then
            ' Two zero-length jumps open the record stream in the writing pass, so the count adds
            ' the same two here.
            st += 2
        Else
            A = EncodeRecord(b1, 0, 0, DST_JUMP)
            MyWriter.Write(b1, 0, 3)
            A = EncodeRecord(b1, 0, 0, DST_JUMP)
            MyWriter.Write(b1, 0, 3)
        End If
        Dim LastColor As Integer = 0
        Dim LastAppliqueStep As Integer = 0
        ' The first object must have at least one StitchLineInfo entry; its colour number is the
        ' starting colour. The first .edr entry is the first object's RGB followed by a zero byte.
        LastColor = MyGraphicObjects.First.StitchLineInfo(0).ColorNumber
        If OnlyCount = False Then
            binaryWriteByte(MyWriter2, MyGraphicObjects.First.Color.R)
            binaryWriteByte(MyWriter2, MyGraphicObjects.First.Color.G)
            binaryWriteByte(MyWriter2, MyGraphicObjects.First.Color.B)
            binaryWriteByte(MyWriter2, 0)
        End If
        For GraphicIndex As Integer = 0 To MyGraphicObjects.Count - 1
            MyGraphic = MyGraphicObjects(GraphicIndex)
            ' Objects not stitched in this hoop add nothing, not even a colour change.
            If MyGraphic.MultiHoop(HoopNumber).IsStitched = False Then
                Continue For
            End If
            MyStichLinelist = CopyClass(MyGraphic.JumpAnchorPoints)
            ' When the object asks for it, the anchor list is passed with the stitch length to the
            ' canvas control's AddStichesToLongLines before any travel is emitted.
            If MyGraphic.AddStitchesToJumpLines Then
                If MyStichLinelist.Count > 0 Then
                    MyNewCurrentDocument.MyCanvasControl.AddStichesToLongLines(MyStichLinelist, MyGraphic.StichLength)
                End If

            End If
            ' Construction lines emit no records and trigger no colour change.
            If MyGraphic.ConstructionLine = True Then

            Else

                ' Called with index 0 so that any colour change is recorded before travelling to
                ' the object, not after.
                ChangeColorIfNeeded(0, MyWriter, MyGraphic, LastColor, LastAppliqueStep, co, OnlyCount, MyWriter2)


                ' Travel through the anchor points is written as stitches, and the hop onto the
                ' first stitch point is made entirely of jumps. Cutwork objects and objects
                ' without anchors skip this, so the loop below reaches their first point with an
                ' ordinary stitch.
                If MyStichLinelist.Count > 0 And MyGraphic.TypeOfStichLine <> "Cutwork" Then
                    For jj = 0 To MyStichLinelist.Count - 1
                        dx1 = CInt(MyStichLinelist(jj).X) - lastx
                        dy1 = CInt(-MyStichLinelist(jj).Y) - lasty

                        ' A move of 121 or more on either axis is split into equal jumps along the
                        ' longer axis, plus a final stitch for the remainder. Example: dx1=300 and
                        ' dy1=50 give Steps1=3, ddx=100 and ddy=17, so three jumps total 300,51
                        ' and the last record is 0,-1. A move of exactly 121 gives one 121 jump
                        ' and a zero-length stitch.
                        If Math.Abs(dx1) >= 121 OrElse Math.Abs(dy1) >= 121 Then
                            If Math.Abs(dx1) > Math.Abs(dy1) Then
                                Steps1 = Math.Ceiling(Math.Abs(dx1) / 121)
                            Else
                                Steps1 = Math.Ceiling(Math.Abs(dy1) / 121)
                            End If
                            StepsX = 0
                            StepsY = 0
                            ' The / here is floating division and the Integer assignment rounds,
                            ' so each piece stays within 121 and the small rounding error lands in
                            ' the final record.
                            ddx = dx1 / Steps1
                            ddy = dy1 / Steps1
                            For k = 0 To Steps1 - 1

                                StepsX += ddx
                                StepsY += ddy
                                If OnlyCount Then
                                    st += 1
                                Else
                                    A = EncodeRecord(b1, ddx, ddy, DST_JUMP)
                                    MyWriter.Write(b1, 0, 3)
                                End If
                            Next
                            If OnlyCount Then
                                st += 1
                            Else
                                A = EncodeRecord(b1, dx1 - StepsX, dy1 - StepsY, DST_NORMAL)
                                MyWriter.Write(b1, 0, 3)
                            End If
                        Else
                            If OnlyCount Then
                                st += 1
                            Else
                                A = EncodeRecord(b1, dx1, dy1, DST_NORMAL)
                                MyWriter.Write(b1, 0, 3)
                            End If

                        End If

                        FindMinMax(MyStichLinelist(jj), negy, posy, negx, posx)
                        lastx = MyStichLinelist(jj).X
                        lasty = -CInt(MyStichLinelist(jj).Y)
                    Next
                    dx1 = CInt(MyGraphic.StichLinePoints(0).X) - lastx
                    dy1 = -CInt(MyGraphic.StichLinePoints(0).Y) - lasty
                    If Math.Abs(dx1) >= 121 OrElse Math.Abs(dy1) >= 121 Then
                        If Math.Abs(dx1) > Math.Abs(dy1) Then
                            Steps1 = Math.Ceiling(Math.Abs(dx1) / 121)
                        Else
                            Steps1 = Math.Ceiling(Math.Abs(dy1) / 121)
                        End If
                        StepsX = 0
                        StepsY = 0
                        ddx = dx1 / Steps1
                        ddy = dy1 / Steps1
                        For k = 0 To Steps1 - 1
                            StepsX += ddx
                            StepsY += ddy
                            If OnlyCount Then
                                st += 1
                            Else
                                A = EncodeRecord(b1, ddx, ddy, DST_JUMP)
                                MyWriter.Write(b1, 0, 3)
                            End If
                        Next
                        If OnlyCount Then
                            st += 1
                        Else
                            ' Unlike the anchor travel, this remainder is also a jump, so nothing
                            ' is sewn on the way to the first point.
                            A = EncodeRecord(b1, dx1 - StepsX, dy1 - StepsY, DST_JUMP)
                            MyWriter.Write(b1, 0, 3)
                        End If
                    Else
                        If OnlyCount Then
                            st += 1
                        Else
                            A = EncodeRecord(b1, dx1, dy1, DST_JUMP)
                            MyWriter.Write(b1, 0, 3)
                        End If
                    End If

                    lastx = MyGraphic.StichLinePoints(0).X
                    lasty = -CInt(MyGraphic.StichLinePoints(0).Y)
                End If
                For jj = 0 To MyGraphic.StichLinePoints.Count - 1
                    ' Checked at every point, so a change of colour or applique step inside one
                    ' object splits it into separate colour blocks.
                    ChangeColorIfNeeded(jj, MyWriter, MyGraphic, LastColor, LastAppliqueStep, co, OnlyCount, MyWriter2)
                    dx1 = CInt(MyGraphic.StichLinePoints(jj).X) - lastx
                    dy1 = -CInt(MyGraphic.StichLinePoints(jj).Y) - lasty

                    If Math.Abs(dx1) >= 121 OrElse Math.Abs(dy1) >= 121 Then
                        If Math.Abs(dx1) > Math.Abs(dy1) Then
                            Steps1 = Math.Ceiling(Math.Abs(dx1) / 121)
                        Else
                            Steps1 = Math.Ceiling(Math.Abs(dy1) / 121)
                        End If
                        StepsX = 0
                        StepsY = 0
                        ddx = dx1 / Steps1
                        ddy = dy1 / Steps1
                        For k = 0 To Steps1 - 1
                            StepsX += ddx
                            StepsY += ddy
                            If OnlyCount Then
                                st += 1
                            Else
                                A = EncodeRecord(b1, ddx, ddy, DST_JUMP)
                                MyWriter.Write(b1, 0, 3)
                            End If
                        Next
                        If OnlyCount Then
                            st += 1
                        Else
                            A = EncodeRecord(b1, dx1 - StepsX, dy1 - StepsY, DST_NORMAL)
                            MyWriter.Write(b1, 0, 3)
                        End If
                    Else
                        If OnlyCount Then
                            st += 1
                        Else
                            A = EncodeRecord(b1, dx1, dy1, DST_NORMAL)
                            MyWriter.Write(b1, 0, 3)
                        End If

                    End If

                    FindMinMax(MyGraphic.StichLinePoints(jj), negy, posy, negx, posx)
                    lastx = MyGraphic.StichLinePoints(jj).X
                    lasty = -CInt(MyGraphic.StichLinePoints(jj).Y)
                Next
            End If
        Next

        If OnlyCount Then
            ' The end record and the co - 1 colour-change records.
            st += co
        Else

            ' The end record is followed by the bytes 26, 0 and 0, which the counting pass leaves
            ' out of st.
            A = EncodeRecord(b1, 0, 0, DST_END)
            MyWriter.Write(b1, 0, 3)


            MySavestring = Chr(26).ToString
            MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(MySavestring), 0, MySavestring.Count)
            MySavestring = Chr(0).ToString
            MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(MySavestring), 0, MySavestring.Count)
            MySavestring = Chr(0).ToString
            MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(MySavestring), 0, MySavestring.Count)
        End If
    End Sub
    ''' <summary>
    ''' Starts a new colour block when the entry at Index differs from the last one in either colour
    ''' number or applique step, then remembers the new pair. StitchLineInfo must have an entry at
    ''' each index it is called with; an object with no entries never changes colour. OnlyCount is
    ''' declared Integer, so a Boolean True arrives as -1 and still tests true.
    ''' </summary>
    Public Sub ChangeColorIfNeeded(ByVal Index As Integer,
                               ByRef MyWriter As IO.FileStream,
                               ByVal Graphic As GraphicOject,
                               ByRef LastColor As Integer,
                               ByRef LastAppliqueStep As Integer,
                               ByRef co As Integer,
                               ByRef OnlyCount As Integer,
                               ByRef MyWriter2 As IO.FileStream)
        Dim b1(2) As Byte
        If Graphic.StitchLineInfo.Count > 0 Then
            If LastColor <> Graphic.StitchLineInfo(Index).ColorNumber Or LastAppliqueStep <> Graphic.StitchLineInfo(Index).AppliqueStep Then

                If OnlyCount Then
                    co += 1
                Else

                    EncodeRecord(b1, 0, 0, DST_COLORCHANGE)
                    MyWriter.Write(b1, 0, 3)
                    ' The .edr entry is the object's Color as R, G and B followed by a zero byte,
                    ' one entry per colour change after the first.
                    binaryWriteByte(MyWriter2, Graphic.Color.R)
                    binaryWriteByte(MyWriter2, Graphic.Color.G)
                    binaryWriteByte(MyWriter2, Graphic.Color.B)
                    binaryWriteByte(MyWriter2, 0)
                End If

                LastColor = Graphic.StitchLineInfo(Index).ColorNumber
                LastAppliqueStep = Graphic.StitchLineInfo(Index).AppliqueStep
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns a byte with only bit pos set; callers use pos 0 to 7.
    ''' </summary>
    Private Function setbit(ByVal pos As Integer) As Byte
        Return (1 << pos)
    End Function


    ''' <summary>
    ''' Packs a move of up to ±121 per axis into three bytes as balanced-ternary digits. The weights
    ''' 81, 27, 9, 3 and 1 sum to 121, and each test compares against half the weight rounded up, so
    ''' subtracting greedily leaves 0. It returns False without touching b when a value is out of
    ''' range. Example x=50: 50−81=−31, −31+27=−4, −4+3=−1, −1+1=0, setting b2 bit 2, b1 bit 3, b1
    ''' bit 1 and b0 bit 1.
    ''' </summary>
    Private Function EncodeRecord(ByRef b As Byte(), ByVal x As Integer, ByVal y As Integer, ByVal flags As Integer) As Boolean
        Dim b0, b1, b2 As Byte
        b2 = 0
        b1 = b2
        b0 = b1
        If (x > 121 Or x < -121) Then
            Return False
        ElseIf (y > 121 Or y < -121) Then
            Return False
        Else
            'if you get here x and y are in bounds
            If (x >= 41) Then
                b2 += setbit(2)
                x = x - 81
            End If
            If (x <= -41) Then
                b2 += setbit(3)
                x = x + 81
            End If

            If (x >= 14) Then
                b1 += setbit(2)
                x = x - 27
            End If
            If (x <= -14) Then
                b1 += setbit(3)
                x = x + 27
            End If

            If (x >= 5) Then
                b0 += setbit(2)
                x = x - 9
            End If
            If (x <= -5) Then
                b0 += setbit(3)
                x = x + 9
            End If

            'bits 0 and 1 of b1
            If (x >= 2) Then
                b1 += setbit(0)
                x = x - 3
            End If
            If (x <= -2) Then
                b1 += setbit(1)
                x = x + 3
            End If

            'bits 0 and 1 of b0
            If (x >= 1) Then
                b0 += setbit(0)
                x = x - 1
            End If
            If (x <= -1) Then
                b0 += setbit(1)
                x = x + 1
            End If


            'Process y
            'bits 5 and 4 of b2
            If (x <> 0) Then
                Return False
            Else
                ' Y uses the same weights, with its digit pairs in bits 4 to 7. For example, y=-7
                ' becomes -9+3-1, setting b0 bit 4, b1 bit 7 and b0 bit 6.
                If (y >= 41) Then
                    b2 += +setbit(5)
                    y = y - 81
                End If
                If (y <= -41) Then
                    b2 += setbit(4)
                    y = y + 81
                End If

                'bits 5 and 4 of b1
                If (y >= 14) Then
                    b1 += setbit(5)
                    y = y - 27
                End If
                If (y <= -14) Then
                    b1 += setbit(4)
                    y = y + 27
                End If

                'bits 5 and 4 of b0
                If (y >= 5) Then
                    b0 += setbit(5)
                    y = y - 9
                End If
                If (y <= -5) Then
                    b0 += setbit(4)
                    y = y + 9
                End If

                'bits 7 and 6 of b1
                If (y >= 2) Then
                    b1 += setbit(7)

                    y = y - 3
                End If
                If (y <= -2) Then
                    b1 += setbit(6)
                    y = y + 3
                End If

                'bits 7 and 6 of b0
                If (y >= 1) Then
                    b0 += setbit(7)
                    y = y - 1
                End If
                If (y <= -1) Then
                    b0 += setbit(6)
                    y = y + 1
                End If

                If y <> 0 Then
                    Return False
                End If

                ' Movement uses only bits 2 to 5 of b2, so adding the flags acts like setting
                ' bits. Normal adds 3 (bits 0 and 1), jump adds 131 (bits 0, 1 and 7), and colour
                ' change adds 195 (bits 0, 1, 6 and 7). End discards the movement and writes 0, 0,
                ' 243. A flag with no case, such as DST_UNKNOWN, leaves only the movement bits.
                Select Case flags
                    Case DST_NORMAL
                        b2 += Convert.ToByte(3)
                    Case DST_END
                        b2 = Convert.ToByte(243)
                        b1 = Convert.ToByte(0)
                        b0 = Convert.ToByte(0)
                    Case DST_JUMP
                        b2 += Convert.ToByte(131)
                    Case DST_COLORCHANGE
                        b2 += Convert.ToByte(195)
                End Select

                ' Each record is stored as b0, b1, b2 in that order in the file.
                b(0) = b0
                b(1) = b1
                b(2) = b2
            End If
            Return True
        End If
    End Function


End Module
End Namespace
