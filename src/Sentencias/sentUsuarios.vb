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
            ' The module is created once per system and company, and the user gets every right on it.
            Dim nombre As String = sistema.Replace("'", "''")
            Try
                BD.ABD.Ejecutar("INSERT INTO MODULOS (CODMODULO, DESMODULO, CODSISTEMAS, CODUSUARIO, FECGRA, CODEMPRESA) " & _
                    "SELECT X.C, '" & nombre & "', " & codSistemaModulo & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & _
                    " FROM (SELECT ISNULL(MAX(CODMODULO), 0) + 1 AS C FROM MODULOS) X WHERE NOT EXISTS (SELECT 1 FROM MODULOS WHERE DESMODULO = '" & nombre & _
                    "' AND CODSISTEMAS = " & codSistemaModulo & " AND CODEMPRESA = " & EmpCodigo & ")")
                BD.ABD.Ejecutar("INSERT INTO MODULOUSUARIO (CODMODULO, CODUSUARIO, ACCESO, NAVEGAR, NUEVO, MODIFICAR, ELIMINAR, BUSCAR, REPORTE, FECGRA, CODEMPRESA) " & _
                    "SELECT M.CODMODULO, " & UsuCodigo & ", 1, 1, 1, 1, 1, 1, 1, GETDATE(), " & EmpCodigo & " FROM MODULOS M WHERE M.DESMODULO = '" & nombre & _
                    "' AND M.CODSISTEMAS = " & codSistemaModulo & " AND M.CODEMPRESA = " & EmpCodigo & _
                    " AND NOT EXISTS (SELECT 1 FROM MODULOUSUARIO MU WHERE MU.CODMODULO = M.CODMODULO AND MU.CODUSUARIO = " & UsuCodigo & ")")
                Return True
            Catch ex As SqlClient.SqlException
                Return False
            End Try
        End Function
        Public Function ModificarContraseña(ByVal CODUSUARIO As Long, ByVal DESUSUARIO As String, ByVal PASSUSUARIO As String, ByVal NIVELCUENTA As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
