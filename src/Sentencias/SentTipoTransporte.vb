Namespace Global.SentTipoTransporte
    Public Class TipoTranporte
    End Class
End Namespace
