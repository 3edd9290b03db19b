Namespace Global.SentPromociones
    Public Class Promociones
    End Class
End Namespace
