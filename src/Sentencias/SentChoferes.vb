Namespace Global.SentChoferes
    Public Class Chofer
    End Class
End Namespace
