Namespace Global.sentEstadoProducto
    Public Class sentEstadoProducto
    End Class
End Namespace
