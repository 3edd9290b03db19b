Namespace Global.SentClientes
    Public Class Clientes
    End Class
End Namespace
