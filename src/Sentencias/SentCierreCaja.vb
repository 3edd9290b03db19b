Namespace Global.SentCierreCaja
    Public Class CierreCaja
    End Class
End Namespace
