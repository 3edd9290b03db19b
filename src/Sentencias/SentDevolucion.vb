Namespace Global.SentDevolucion
    Public Class Devolucion
    End Class
End Namespace
