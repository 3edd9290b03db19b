Namespace Global.sentSucursalLimiteProd
    Public Class sentSucursalLimiteProd
    End Class
End Namespace
