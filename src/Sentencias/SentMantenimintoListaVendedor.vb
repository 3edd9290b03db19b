Namespace Global.SentMantenimintoListaVendedor
    Public Class SentMantenimientoListaVendedor
    End Class
End Namespace
