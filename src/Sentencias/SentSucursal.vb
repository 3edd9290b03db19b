Namespace Global.SentSucursal
    Public Class Sucursal
    End Class
End Namespace
