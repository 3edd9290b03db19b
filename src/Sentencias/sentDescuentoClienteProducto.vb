Namespace Global.sentDescuentoClienteProducto
    Public Class SentDescuentoClienteProducto
    End Class
End Namespace
