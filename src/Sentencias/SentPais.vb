Namespace Global.SentPais
    Public Class Pais
    End Class
End Namespace
