Namespace Global.SentCobranzas
    Public Class Cobranzas
    End Class
End Namespace
