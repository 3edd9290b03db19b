Namespace Global.sentUsuarios
    Public Class sentUsuarios
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Consulta returns a DataSet; its first table holds the codes in ascending order.
            Return BD.ABD.Consulta("SELECT CODUSUARIO FROM USUARIO WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODUSUARIO").Tables(0)
        End Function
        ' The new-password box is bound to PASSUSUARIO: it comes empty, the stored password is never shown.
        Public Function DsRecorrerDescripcion(ByVal CODUSUARIO As Long) As DataTable
            Return BD.ABD.Consulta("SELECT CODUSUARIO, DESUSUARIO, '' AS PASSUSUARIO, NIVELCUENTA FROM USUARIO WHERE CODUSUARIO = " & CODUSUARIO).Tables(0)
        End Function
        Public Function Eliminar(ByVal CODUSUARIO As Long, ByVal EmpCodigo As Long) As Boolean
            Try
                ' The MODULOUSUARIO rows go first, so no module rights are left for a user removed
                ' from USUARIO.
                BD.ABD.Ejecutar("DELETE FROM MODULOUSUARIO WHERE CODUSUARIO = " & CODUSUARIO & " AND CODEMPRESA = " & EmpCodigo)
                ' True only when at least one user row was deleted, so a code not in the company
                ' gives False.
                Return BD.ABD.Ejecutar("DELETE FROM USUARIO WHERE CODUSUARIO = " & CODUSUARIO & " AND CODEMPRESA = " & EmpCodigo) > 0
            Catch ex As SqlClient.SqlException
                ' A SqlException from either delete gives False; other exceptions still propagate.
                Return False
            End Try
        End Function
        Public Function InsertarModulos(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal codSistemaModulo As Long, ByVal sistema As String) As Boolean
            ' The module is created once per system and company, and the user gets every right on it.
            Dim nombre As String = sistema.Replace("'", "''")
            Try
                ' The new module code is the highest in the whole table plus one; the NOT EXISTS
                ' skips the insert when a module of that name, system and company exists, so
                ' repeated calls add no second module.
                BD.ABD.Ejecutar("INSERT INTO MODULOS (CODMODULO, DESMODULO, CODSISTEMAS, CODUSUARIO, FECGRA, CODEMPRESA) " & _
                    "SELECT X.C, '" & nombre & "', " & codSistemaModulo & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & _
                    " FROM (SELECT ISNULL(MAX(CODMODULO), 0) + 1 AS C FROM MODULOS) X WHERE NOT EXISTS (SELECT 1 FROM MODULOS WHERE DESMODULO = '" & nombre & _
                    "' AND CODSISTEMAS = " & codSistemaModulo & " AND CODEMPRESA = " & EmpCodigo & ")")
                ' All seven rights are set to 1; the NOT EXISTS keeps the user from getting a
                ' second row for the same module on a repeated call.
                BD.ABD.Ejecutar("INSERT INTO MODULOUSUARIO (CODMODULO, CODUSUARIO, ACCESO, NAVEGAR, NUEVO, MODIFICAR, ELIMINAR, BUSCAR, REPORTE, FECGRA, CODEMPRESA) " & _
                    "SELECT M.CODMODULO, " & UsuCodigo & ", 1, 1, 1, 1, 1, 1, 1, GETDATE(), " & EmpCodigo & " FROM MODULOS M WHERE M.DESMODULO = '" & nombre & _
                    "' AND M.CODSISTEMAS = " & codSistemaModulo & " AND M.CODEMPRESA = " & EmpCodigo & _
                    " AND NOT EXISTS (SELECT 1 FROM MODULOUSUARIO MU WHERE MU.CODMODULO = M.CODMODULO AND MU.CODUSUARIO = " & UsuCodigo & ")")
                ' Also True when both inserts found their rows already present and wrote nothing.
                Return True
            Catch ex As SqlClient.SqlException
                Return False
            End Try
        End Function
        ' The password of the user named DESUSUARIO (the one whose current password the screen has
        ' just checked), stored as dbo.fnLeeClave reads it back: in capitals, reversed. The level is
        ' left as it is.
        Public Function ModificarContraseña(ByVal CODUSUARIO As Long, ByVal DESUSUARIO As String, ByVal PASSUSUARIO As String, ByVal NIVELCUENTA As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' This check keeps an empty box from overwriting the stored password.
            If PASSUSUARIO.Trim = "" Then Return False
            Try
                ' The user is found by name, trimmed and upper-cased, within the company, and
                ' success needs exactly one row changed; CODUSUARIO plays no part. A password "
                ' abc " is stored as CBA.
                Return BD.ABD.Ejecutar("UPDATE USUARIO SET CONTRASEÑA = REVERSE(UPPER('" & PASSUSUARIO.Trim.Replace("'", "''") & "')), FECGRA = GETDATE()" & _
                    " WHERE DESUSUARIO = '" & DESUSUARIO.Trim.ToUpper.Replace("'", "''") & "' AND CODEMPRESA = " & EmpCodigo) = 1
            Catch ex As SqlClient.SqlException
                Return False
            End Try
        End Function
    End Class
End Namespace
