Namespace Global.sentColores
    Public Class Colores
    End Class
End Namespace
