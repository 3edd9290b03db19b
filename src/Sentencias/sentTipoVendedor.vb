Namespace Global.sentTipoVendedor
    Public Class SentTipoVendedor
    End Class
End Namespace
