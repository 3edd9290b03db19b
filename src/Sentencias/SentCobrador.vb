Namespace Global.SentCobrador
    Public Class SentCobrador
    End Class
End Namespace
