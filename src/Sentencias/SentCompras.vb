Namespace Global.SentCompras
    Public Class Compras
    End Class
End Namespace
