Namespace Global.sentUsuarios
    Public Class sentUsuarios
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODUSUARIO As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal CODUSUARIO As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function InsertarModulos(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal codSistemaModulo As Long, ByVal sistema As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function ModificarContraseña(ByVal CODUSUARIO As Long, ByVal DESUSUARIO As String, ByVal PASSUSUARIO As String, ByVal NIVELCUENTA As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
