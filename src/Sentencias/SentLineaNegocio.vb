Namespace Global.SentLineaNegocio
    Public Class LineaNegocio
    End Class
End Namespace
