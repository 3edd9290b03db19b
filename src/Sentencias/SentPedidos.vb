Namespace Global.SentPedidos
    Public Class Pedidos
    End Class
End Namespace
