Namespace Global.SentTalle
    Public Class Talle
    End Class
End Namespace
