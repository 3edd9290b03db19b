Namespace Global.SentRangoComprobante
    Public Class RangoComprobante
    End Class
End Namespace
