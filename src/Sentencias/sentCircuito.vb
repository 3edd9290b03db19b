Namespace Global.sentCircuito
    Public Class sentCircuito
    End Class
End Namespace
