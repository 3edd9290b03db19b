Namespace Global.SentConfiguracion
    Public Class Configuracion
    End Class
End Namespace
