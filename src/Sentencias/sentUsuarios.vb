Namespace Global.sentUsuarios
    Public Class sentUsuarios
    End Class
End Namespace
