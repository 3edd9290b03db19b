Namespace Global.SentLinea
    Public Class sentLinea
    End Class
End Namespace
