Namespace QuadaFen
Module Misc

    Public Class ThreadColorTypes
    End Class

End Module
End Namespace
