Namespace Global.SentSubzonaClientes
    Public Class SubzonaClientes
    End Class
End Namespace
