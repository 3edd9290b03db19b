Namespace Global.SentTipoAtributo2
    Public Class ATRIBUTO2PRO
    End Class
End Namespace
