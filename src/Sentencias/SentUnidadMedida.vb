Namespace Global.SentUnidadMedida
    Public Class UnidadMedida
    End Class
End Namespace
