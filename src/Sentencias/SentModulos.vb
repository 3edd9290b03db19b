Namespace Global.SentModulos
    Public Class Modulos
    End Class
End Namespace
