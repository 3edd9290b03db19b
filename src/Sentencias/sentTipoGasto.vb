Namespace Global.sentTipoGasto
    Public Class TipoGasto
    End Class
End Namespace
