Namespace Global.SentAjustes
    Public Class Ajustes
    End Class
End Namespace
