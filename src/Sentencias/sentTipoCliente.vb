Namespace Global.sentTipoCliente
    Public Class TipoCliente
    End Class
End Namespace
