Imports System.Runtime.Serialization.Formatters.Binary
Namespace QuadaFen
Module CopyClasses

    ''' <summary>
    ''' A deep copy by a serialisation round trip; NonSerialized fields of the copy are Nothing.
    ''' </summary>
    Public Function CopyClass(Of T)(ByVal source As T) As T
        Return CType(CopyBySerialization(source), T)
    End Function

    Public Function CopyBySerialization(ByVal source As Object) As Object
        If source Is Nothing Then Return Nothing
        Using ms As New IO.MemoryStream
            Dim f As New BinaryFormatter
            f.Serialize(ms, source)
            ms.Position = 0
            Return f.Deserialize(ms)
        End Using
    End Function

End Module
End Namespace
