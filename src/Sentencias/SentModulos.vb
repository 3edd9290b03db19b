Namespace Global.SentModulos
    ' The modules (MODULOS) of each system that user rights (MODULOUSUARIO) are given on.
    Public Class Modulos
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataSet
            Return BD.ABD.Consulta("SELECT CODMODULO FROM MODULOS WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODMODULO")
        End Function
        Public Function DsRecorrerDescripcion(ByVal parametro_busqueda As Long, ByVal EmpCodigo As Long) As DataSet
            ' The LEFT JOIN keeps a module whose CODSISTEMAS has no SISTEMAS row; its system
            ' columns are then NULL.
            Return BD.ABD.Consulta("SELECT M.CODMODULO, M.DESMODULO, M.CODSISTEMAS, S.NUMSISTEMAS, S.DESSISTEMAS FROM MODULOS M" & _
                " LEFT JOIN SISTEMAS S ON S.CODSISTEMAS = M.CODSISTEMAS WHERE M.CODMODULO = " & parametro_busqueda & " AND M.CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Eliminar(ByVal p1 As String) As Boolean
            Try
                ' The user rights on the module are removed first, in a statement of their own,
                ' before the module row.
                BD.ABD.Ejecutar("DELETE FROM MODULOUSUARIO WHERE CODMODULO = " & Val(p1))
                ' True only when a module row was deleted; Val turns a non-numeric p1 into 0.
                Return BD.ABD.Ejecutar("DELETE FROM MODULOS WHERE CODMODULO = " & Val(p1)) > 0
            Catch ex As SqlClient.SqlException
                Return False
            End Try
        End Function
        ' A module needs a known system (p2, CODSISTEMAS) and a description not yet used in it.
        Public Function Insertar(ByVal p1 As String, ByVal p2 As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' p2 & "" turns Nothing into text, so a missing system gives Val 0 and the call
            ' returns False.
            If Val(p2 & "") = 0 OrElse p1.Trim = "" Then Return False
            ' Quotes are doubled for the SQL literal: Stock 'A' becomes Stock ''A''.
            Dim d As String = p1.Trim.Replace("'", "''")
            Try
                ' The new code is the highest CODMODULO in the whole table plus one: modules 1 to
                ' 7 give 8, and an empty table gives 1. For a repeated description in the same
                ' system and company, NOT EXISTS makes the statement insert nothing, and the = 1
                ' test then yields False.
                Return BD.ABD.Ejecutar("INSERT INTO MODULOS (CODMODULO, DESMODULO, CODSISTEMAS, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                    " SELECT X.C, '" & d & "', " & Val(p2 & "") & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & " FROM (SELECT ISNULL(MAX(CODMODULO), 0) + 1 AS C FROM MODULOS) X" & _
                    " WHERE NOT EXISTS (SELECT 1 FROM MODULOS WHERE DESMODULO = '" & d & "' AND CODSISTEMAS = " & Val(p2 & "") & " AND CODEMPRESA = " & EmpCodigo & ")") = 1
            Catch ex As SqlClient.SqlException
                Return False
            End Try
        End Function
        Public Function Modificar(ByVal p1 As String, ByVal p2 As String, ByVal p3 As Object, ByVal UsuCodigo As Long) As Boolean
            If Val(p1) = 0 OrElse Val(p3 & "") = 0 OrElse p2.Trim = "" Then Return False
            Try
                ' True only when exactly one row changed; an unknown code updates nothing and
                ' gives False.
                Return BD.ABD.Ejecutar("UPDATE MODULOS SET DESMODULO = '" & p2.Trim.Replace("'", "''") & "', CODSISTEMAS = " & Val(p3 & "") & _
                    ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODMODULO = " & Val(p1)) = 1
            Catch ex As SqlClient.SqlException
                Return False
            End Try
        End Function
    End Class
End Namespace
