Namespace Global.SentIventario
    Public Class Inventario
    End Class
End Namespace
