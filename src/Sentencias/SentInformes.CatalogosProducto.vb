' Report data for the screens of "Catálogos de producto".
Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function infCategoria(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infColor(ByVal tipo As Integer, ByVal PRODUCTO4 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infEstadoProducto(ByVal tipo As Integer) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infFamilia(ByVal p1 As Byte, ByVal PRODUCTO1 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infLinea(ByVal tipo As Integer, ByVal titulo As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infMarca(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infRubro(ByVal tipo As Integer, ByVal PRODUCTO3 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infSubCategoria(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infTalle(ByVal tipo As Integer, ByVal PRODUCTO5 As String) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function infUnidadMedida(ByVal p1 As Byte) As DataSet
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
