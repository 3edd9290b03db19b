Namespace Global.sentCircuito
    Public Class sentCircuito
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal p1 As Long, ByVal NUMCIRCUITO As String, ByVal DESCIRCUITO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMCIRCUITO As String, ByVal DESCIRCUITO As String, ByVal p3 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal p1 As Long, ByVal NUMCIRCUITO As String, ByVal DESCIRCUITO As String, ByVal p4 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
