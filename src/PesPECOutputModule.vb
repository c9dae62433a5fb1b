Namespace QuadaFen
Module PesPECOutputModule

    Public Class StitchBlocks
    End Class

End Module
End Namespace
