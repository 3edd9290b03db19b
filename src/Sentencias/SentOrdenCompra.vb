Namespace Global.SentOrdenCompra
    Public Class OrdenCompra
    End Class
End Namespace
