Namespace Global.SentRangoComprobanteDetalle
    Public Class SentRangoComprobanteDetalle
    End Class
End Namespace
