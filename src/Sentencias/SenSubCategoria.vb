Namespace Global.SenSubCategoria
    Public Class Subcategoria
    End Class
End Namespace
