Namespace QuadaFen
Module FillSectionModule

    Private Function Touches(ByVal a As PointColumn, ByVal b As PointColumn) As Boolean
        Return b.BaseColumnIndexX = a.BaseColumnIndexX + 1 And b.BaseColumnStartPointY <= a.BaseColumnEndPointY And a.BaseColumnStartPointY <= b.BaseColumnEndPointY
    End Function

    ''' <summary>
    ''' Splits a section wherever two consecutive columns do not touch; the rest becomes a new section
    ''' after it. Sections without columns are dropped.
    ''' </summary>
    Public Sub SplitDisjoinedSections(ByVal ListOfSections As List(Of Sections))
        ListOfSections.RemoveAll(Function(s) s.Columns.Count = 0)
        Dim i As Integer = 0
        While i < ListOfSections.Count
            Dim s As Sections = ListOfSections(i)
            For c As Integer = 1 To s.Columns.Count - 1
                If Not Touches(s.Columns(c - 1), s.Columns(c)) Then
                    Dim rest As New Sections With {.SectionNumber = s.SectionNumber}
                    rest.Columns = s.Columns.GetRange(c, s.Columns.Count - c)
                    s.Columns.RemoveRange(c, s.Columns.Count - c)
                    ListOfSections.Insert(i + 1, rest)
                    Exit For
                End If
            Next
            i += 1
        End While
    End Sub

    ''' <summary>
    ''' One selection step: puts at Index the section among Index..Count-1 whose first column is
    ''' leftmost, then highest.
    ''' </summary>
    Public Sub OrderSectionList(ByVal Index As Integer, ByVal ListOfSections As List(Of Sections))
        Dim best As Integer = Index
        For i As Integer = Index + 1 To ListOfSections.Count - 1
            Dim a As PointColumn = ListOfSections(i).Columns.First, b As PointColumn = ListOfSections(best).Columns.First
            If a.BaseColumnIndexX < b.BaseColumnIndexX Or (a.BaseColumnIndexX = b.BaseColumnIndexX And a.BaseColumnStartPointY < b.BaseColumnStartPointY) Then best = i
        Next
        Dim t As Sections = ListOfSections(Index)
        ListOfSections(Index) = ListOfSections(best)
        ListOfSections(best) = t
    End Sub

    ''' <summary>
    ''' Joins a section to the one that continues it in the next column when each is the other's only
    ''' neighbour there, so a change in the number of segments elsewhere in a column does not cut an
    ''' area in two.
    ''' </summary>
    Public Sub GroupSectionList(ByVal ListOfSections As List(Of Sections), ByVal Graphic As GraphicOject)
        Dim Joined As Boolean = True
        While Joined
            Joined = False
            For Each a As Sections In ListOfSections
                Dim Nexts = ListOfSections.Where(Function(s) Touches(a.Columns.Last, s.Columns.First)).ToList
                If Nexts.Count <> 1 Then Continue For
                Dim b As Sections = Nexts(0)
                If ListOfSections.Where(Function(s) Touches(s.Columns.Last, b.Columns.First)).Count <> 1 Then Continue For
                a.Columns.AddRange(b.Columns)
                ListOfSections.RemoveAt(ListOfSections.FindIndex(Function(s) s Is b))
                Joined = True
                Exit For
            Next
        End While
    End Sub

    ''' <summary>
    ''' Merges section HighID into LowID (the columns in column order) and removes it.
    ''' </summary>
    Public Sub GroupColSectionList(ByVal ListOfSections As List(Of Sections), ByVal LowID As Integer, ByVal HighID As Integer)
        If HighID >= ListOfSections.Count Or LowID >= HighID Then Exit Sub
        ListOfSections(LowID).Columns = ListOfSections(LowID).Columns.Concat(ListOfSections(HighID).Columns).OrderBy(Function(c) c.BaseColumnIndexX).ToList
        ListOfSections.RemoveAt(HighID)
    End Sub

    Private Function EndCell(ByVal c As PointColumn) As PointF
        Return New PointF(c.BaseColumnIndexX, If(IsOdd(c.BaseColumnIndexX), c.BaseColumnEndPointY, c.BaseColumnStartPointY))
    End Function

    ''' <summary>
    ''' Sews the first section forwards, then each time the unsewn section whose start (first column
    ''' forwards, last column backwards) lies nearest the end of the last one. Fills SectionOrdering:
    ''' position i holds the i-th section, the entry at a section's ID its direction.
    ''' </summary>
    Public Sub CreateListOrderAndDirection(ByVal ListOfSections As List(Of Sections), ByVal Graphic As GraphicOject)
        If ListOfSections.Count = 0 Then Exit Sub
        Dim Order As New List(Of Integer) From {0}
        Dim Backwards(ListOfSections.Count - 1) As Boolean
        Dim Here As PointF = EndCell(ListOfSections(0).Columns.Last)
        Dim sx As Single = Math.Max(Graphic.Spacing, 1)
        While Order.Count < ListOfSections.Count
            Dim best As Integer = -1, bestBack As Boolean, bestD As Double = Double.MaxValue
            For i As Integer = 0 To ListOfSections.Count - 1
                If Order.Contains(i) Then Continue For
                For Each back In {False, True}
                    Dim p As PointF = EndCell(If(back, ListOfSections(i).Columns.Last, ListOfSections(i).Columns.First))
                    Dim d As Double = ((p.X - Here.X) * sx) ^ 2 + (p.Y - Here.Y) ^ 2
                    If d < bestD Then bestD = d : best = i : bestBack = back
                Next
            Next
            Order.Add(best)
            Backwards(best) = bestBack
            Here = EndCell(If(bestBack, ListOfSections(best).Columns.First, ListOfSections(best).Columns.Last))
        End While
        For i As Integer = 0 To Order.Count - 1
            Graphic.SectionOrdering(i).SectionID = Order(i)
            Graphic.SectionOrdering(i).IsBackwards = Backwards(i)
        Next
    End Sub

End Module
End Namespace
