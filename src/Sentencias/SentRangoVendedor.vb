Namespace Global.SentRangoVendedor
    Public Class SentRangoVendedor
        Public Function CargarDetNumeroRecibo(ByVal EmpCodigo As Long, ByVal CODVENDEDOR As Object) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcionVendedor(ByVal CODVENDEDOR As Object, ByVal EmpCodigo As Long) As DataSet
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal EmpCodigo As Long, ByVal SucCodigo As Long, ByVal CODVENDEDOR As Object, ByVal p4 As Object, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal UsuCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ExisteDetRec(ByVal CODVENDEDOR As Object, ByVal EmpCodigo As Long, ByVal p3 As Object) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal SucCodigo As Long, ByVal CODVENDEDOR As Object, ByVal p4 As Object, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal UsuCodigo As Long, ByVal p9 As String, ByVal p10 As String, ByVal Fecha11 As String, ByVal Fecha12 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal EmpCodigo As Long, ByVal CODVENDEDOR As Object, ByVal p3 As Object, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal UsuCodigo As Long, ByVal SucCodigo As Long, ByVal p9 As String, ByVal p10 As String, ByVal Fecha11 As String, ByVal Fecha12 As String) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
