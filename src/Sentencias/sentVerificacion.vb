Namespace Global.sentVerificacion
    Public Class Verificacion
    End Class
End Namespace
