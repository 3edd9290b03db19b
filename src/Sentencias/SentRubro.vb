Namespace Global.SentRubro
    Public Class Rubro
    End Class
End Namespace
