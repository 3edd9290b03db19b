Namespace Global.SentCategoria
    Public Class Categoria
    End Class
End Namespace
