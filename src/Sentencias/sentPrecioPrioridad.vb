Namespace Global.sentPrecioPrioridad
    Public Class sentPrecioPrioridad
    End Class
End Namespace
