Namespace Global.SentZona
    Public Class Zona
    End Class
End Namespace
