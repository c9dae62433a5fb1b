Namespace QuadaFen
Module MazeSolverModule

    ''' <summary>
    ''' Shortest route through the free (0) cells of Matrix(row, column), by breadth-first search.
    ''' </summary>
    Public Class MazeSolver
        Public AllowDiagonals As Boolean
        Private Matrix As Integer(,)

        Public Sub New(ByVal Matrix As Integer(,))
            Me.Matrix = Matrix
        End Sub

        ''' <summary>
        ''' Fills Path with the cells (X = column, Y = row) from start to end; the start and end cells
        ''' count as free. Path stays empty when there is no route.
        ''' </summary>
        Public Sub GetSolvedPath(ByVal StartX As Integer, ByVal StartY As Integer, ByVal EndX As Integer, ByVal EndY As Integer, ByRef Path As List(Of Point))
            Dim rows As Integer = Matrix.GetLength(0), cols As Integer = Matrix.GetLength(1)
            Dim From(rows - 1, cols - 1) As Point
            Dim Seen(rows - 1, cols - 1) As Boolean
            Dim Queue As New Queue(Of Point)
            Dim Target As New Point(EndX, EndY)
            Queue.Enqueue(New Point(StartX, StartY))
            Seen(StartY, StartX) = True
            While Queue.Count > 0
                Dim c As Point = Queue.Dequeue
                If c = Target Then
                    Do
                        Path.Insert(0, c)
                        If c.X = StartX And c.Y = StartY Then Exit Sub
                        c = From(c.Y, c.X)
                    Loop
                End If
                For dy As Integer = -1 To 1
                    For dx As Integer = -1 To 1
                        If (dx = 0 And dy = 0) Or (dx <> 0 And dy <> 0 And Not AllowDiagonals) Then Continue For
                        Dim n As New Point(c.X + dx, c.Y + dy)
                        If n.X < 0 Or n.Y < 0 Or n.X >= cols Or n.Y >= rows Then Continue For
                        If Seen(n.Y, n.X) Or (Matrix(n.Y, n.X) <> 0 And n <> Target) Then Continue For
                        Seen(n.Y, n.X) = True
                        From(n.Y, n.X) = c
                        Queue.Enqueue(n)
                    Next
                Next
            End While
        End Sub
    End Class

End Module
End Namespace
