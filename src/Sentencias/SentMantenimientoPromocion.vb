Namespace Global.SentMantenimientoPromocion
    Public Class sentMantenimientoPromocion
    End Class
End Namespace
