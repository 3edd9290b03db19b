Namespace Global.SentProducto
    Public Class Producto
    End Class
End Namespace
