Namespace Global.SentPrecio
    Public Class Precio
    End Class
End Namespace
