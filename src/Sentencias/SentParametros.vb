Namespace Global.SentParametros
    Public Class ConParametros
    End Class
End Namespace
