Namespace Global.SentVentas
    Public Class Ventas
    End Class
End Namespace
