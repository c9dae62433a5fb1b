Namespace QuadaFen
Public Class WelcomeScreen

End Class
End Namespace
