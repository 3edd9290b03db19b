Namespace Global.SentDevolucionCompra
    Public Class DevolucionCompra
    End Class
End Namespace
