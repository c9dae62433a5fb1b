Imports System.Runtime.Serialization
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

''' <summary>
''' Binder for the binary formatter when it reads a file (designs, objects, lettering, stitch and fill
''' patterns, settings): it makes only the types those files hold, so a file holding any other type
''' fails to load as a damaged file does, before any code of that type runs.
''' </summary>
Public Class StoredTypesBinder
    Inherits SerializationBinder

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        Dim StoredType As Type = Type.GetType(typeName & ", " & assemblyName)
        If StoredType Is Nothing OrElse Not IsStoredType(StoredType) Then
            Throw New SerializationException("The file holds a type that is not stored in the program's files: " & typeName)
        End If
        Return StoredType
    End Function

    ''' <summary>The program's own classes, System.Drawing types, plain values, and lists and arrays of these.</summary>
    Private Shared Function IsStoredType(ByVal T As Type) As Boolean
        If T.IsArray Then Return IsStoredType(T.GetElementType)
        If T.IsGenericType Then Return T.GetGenericTypeDefinition Is GetType(List(Of )) AndAlso IsStoredType(T.GetGenericArguments(0))
        Return T.IsPrimitive OrElse T.IsEnum OrElse T Is GetType(String) OrElse T Is GetType(Guid) OrElse
            T.Assembly Is GetType(GraphicOject).Assembly OrElse T.Assembly Is GetType(Color).Assembly
    End Function

End Class
End Namespace
