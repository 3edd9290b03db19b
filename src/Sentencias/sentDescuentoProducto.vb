Namespace Global.sentDescuentoProducto
    Public Class DescuentoProducto
    End Class
End Namespace
