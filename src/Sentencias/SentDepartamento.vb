Namespace Global.SentDepartamento
    Public Class Departamento
    End Class
End Namespace
