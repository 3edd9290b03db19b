Namespace Global.SentTipoAtributo1
    Public Class ATRIBUTO1PRO
    End Class
End Namespace
