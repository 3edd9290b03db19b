Namespace Global.Funcion
    Public Class Funcion
    End Class
    Public Class Sistema
    End Class
    Public Class Cadenas
    End Class
End Namespace
Namespace Global.BD
    Public Class ABD
    End Class
End Namespace
Namespace Global.ClassLibrary1
    Public Class ClassEncryp
    End Class
End Namespace
Public Enum sistemas
    Stock = 1
End Enum
