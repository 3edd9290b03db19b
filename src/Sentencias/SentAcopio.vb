Namespace Global.SentAcopio
    Public Class Acopio
    End Class
End Namespace
