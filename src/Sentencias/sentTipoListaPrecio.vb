Namespace Global.sentTipoListaPrecio
    Public Class TipoListaPrecio
    End Class
End Namespace
