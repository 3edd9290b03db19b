Namespace Global.SentVentasConfig
    Public Class SentVentasConfig
    End Class
End Namespace
