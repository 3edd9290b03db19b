Namespace Global.sentMantenimientoPrecio
    Public Class sentMantenimientoPrecio
    End Class
End Namespace
