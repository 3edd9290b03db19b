Namespace Global.SentOTTelecel
    Public Class Orden
    End Class
    Public Class OrdenAdelantos
    End Class
End Namespace
