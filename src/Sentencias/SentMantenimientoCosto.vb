Namespace Global.SentMantenimientoCosto
    Public Class sentMantenimientoCosto
    End Class
End Namespace
