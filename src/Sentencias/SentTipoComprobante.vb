Namespace Global.SentTipoComprobante
    Public Class TipoComprobante
    End Class
End Namespace
