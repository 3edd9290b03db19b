Namespace Global.SentMarca
    Public Class Marca
    End Class
End Namespace
