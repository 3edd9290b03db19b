Namespace Global.SentGastoCompra
    Public Class GastoCompra
    End Class
End Namespace
