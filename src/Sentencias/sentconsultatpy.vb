Namespace Global.sentconsultatpy
    Public Class ConsultaTPY
    End Class
End Namespace
