Namespace Global.sentMonedas
    Public Class Monedas
    End Class
End Namespace
