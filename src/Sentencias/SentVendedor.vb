Namespace Global.SentVendedor
    Public Class SentVendedor
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODVENDEDOR As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODVENDEDOR As Long, ByVal NUMVENDEDOR As String, ByVal DESVENDEDOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal NUMVENDEDOR As String, ByVal DESVENDEDOR As String, ByVal DIRECCION As String, ByVal TELEFONO As String, ByVal CELULAR As String, ByVal CODTIPOVENDEDOR As Long, ByVal CODSUCURSALPERTENECE As Long, ByVal CODSUCURSALPRODUCTO As Long, ByVal USUARIO As Long, ByVal CODSUPERVISOR As Long, ByVal CODCOBRADOR As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal MAXIMO As String, ByVal MINIMO As String, ByVal CODZONA As Long, ByVal PUNTOEXPEDISION As String, ByVal NROCELULAR As String, ByVal CODCIRCUITO As Long, ByVal CODCIRCUITO2 As Long, ByVal CODCIRCUITO3 As Long, ByVal CODCIRCUITO4 As Long, ByVal CODCIRCUITO5 As Long, ByVal CODCIRCUITO6 As Long, ByVal CODCIRCUITO7 As Long, ByVal CODCIRCUITO8 As Long, ByVal ESTADO As Boolean, ByVal CODESCALA As Long, ByVal CODCENTRO As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODVENDEDOR As Long, ByVal NUMVENDEDOR As String, ByVal DESVENDEDOR As String, ByVal DIRECCION As String, ByVal TELEFONO As String, ByVal CELULAR As String, ByVal CODTIPOVENDEDOR As Long, ByVal CODSUCURSALPERTENECE As Long, ByVal CODSUCURSALPRODUCTO As Long, ByVal USUARIO As Long, ByVal CODSUPERVISOR As Long, ByVal CODCOBRADOR As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal MAXIMO As String, ByVal MINIMO As String, ByVal CODZONA As Long, ByVal PUNTOEXPEDISION As String, ByVal NROCELULAR As String, ByVal CODCIRCUITO As Long, ByVal CODCIRCUITO2 As Long, ByVal CODCIRCUITO3 As Long, ByVal CODCIRCUITO4 As Long, ByVal CODCIRCUITO5 As Long, ByVal CODCIRCUITO6 As Long, ByVal CODCIRCUITO7 As Long, ByVal CODCIRCUITO8 As Long, ByVal ESTADO As Boolean, ByVal CODESCALA As Long, ByVal CODCENTRO As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
