' Serializable data classes for drawing state: an undo snapshot holding a list of graphic objects,
' columns of points with pattern and index lists, sections that sort and compare by ID, and parent
' and child links between multi-step curves. Only Sections has behavior; the other classes hold
' fields only.
Namespace QuadaFen
   
    <Serializable()>
    Public Class UndoBuffer
        Public GraphicInstance As New List(Of GraphicOject)
    End Class


    <Serializable()>
    Public Class PointColumn
        Public Points As New List(Of PointF)
        Public Pattern As New List(Of Boolean)
        Public ColumnStartPointIndex As New List(Of Integer)
        Public ColumnEndPointIndex As New List(Of Integer)
        Public Segment As New List(Of Integer)
        Public NumberOfSegments As Integer = 0
        Public ColumnStartPoint As PointF
        Public ColumnEndPoint As PointF
        Public ColumnSpacing As Single
        Public BaseColumnIndexX As Integer
        Public BaseColumnStartPointY As Integer
        Public BaseColumnEndPointY As Integer
    End Class


    <Serializable()>
    Public Class Sections
        Implements IEquatable(Of Sections), IComparable(Of Sections)
        Public Columns As New List(Of PointColumn)
        Public Property ID As Single
            Get
                Return _ID
            End Get
            Set(ByVal value As Single)
                _ID = value
            End Set
        End Property
        Public _ID As Single
        Public SectionNumber As Integer
        Public StartConnections As Integer
        Public EndConnections As Integer
        Public IsFilled As Boolean

        ''' <summary>
        ''' A Nothing argument sorts before this section, so it returns 1; otherwise the order
        ''' follows the Single ID alone.
        ''' </summary>
        Public Overloads Function CompareTo(ByVal comparePart As Sections) As Integer Implements IComparable(Of Sections).CompareTo
            If comparePart Is Nothing Then
                Return 1
            Else
                Return Me.ID.CompareTo(comparePart.ID)
            End If
        End Function

        ''' <summary>
        ''' Rounds ID with Math.Round's default to-even rule, so IDs 2.4 and 2.0 both hash to 2.
        ''' Equal IDs always give equal hashes. An ID outside Integer range makes CInt throw.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return CInt(Math.Round(Me.ID))
        End Function
        ''' <summary>
        ''' Two sections are equal only when their Single IDs match exactly; Columns and the other
        ''' fields are not compared.
        ''' </summary>
        Overloads Function Equals(ByVal other As Sections) As Boolean Implements IEquatable(Of Sections).Equals
            If other Is Nothing Then
                Return False
            End If
            Return (Me.ID.Equals(other.ID))
        End Function
    End Class
    <Serializable()>
    Public Class MultiPointsClass
        Public CurveHandle As Integer
        Public ParentCurve As Integer
        Public ChildCurve As Integer
        Public MultiStepIsChild As Boolean
        Public MultiStepGroupID As Guid
    End Class


End Namespace
