Namespace Global.SentCiudad
    Public Class Ciudad
    End Class
End Namespace
