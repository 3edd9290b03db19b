Namespace Global.sentCotizaciones
    Public Class Cotizaciones
    End Class
End Namespace
