Namespace Global.SentEjecutivoCta
    Public Class EjecutivoCta
    End Class
End Namespace
