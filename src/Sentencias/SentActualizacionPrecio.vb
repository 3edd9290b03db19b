Namespace Global.SentActualizacionPrecio
    Public Class ActualizacionPrecio
    End Class
End Namespace
