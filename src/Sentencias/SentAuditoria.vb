Namespace Global.SentAuditoria
    Public Class Auditoria
        Public Sub Insertar(ByVal UsuCodigo As Long, ByVal Modulo As String, ByVal Operacion As String, ByVal Descripcion As String, ByVal SucCodigo As Long, ByVal EmpCodigo As Long)
            ' The new code is the highest CODAUDITORIA plus one, or 1 on an empty table, because
            ' ISNULL covers the single aggregate row. Quotes are doubled, and the machine is this
            ' computer's name.
            BD.ABD.Ejecutar("INSERT INTO AUDITORIA (CODAUDITORIA, CODUSUARIO, MODULO, ACCION, DESCRIPCION, MAQUINA, FECHA, CODSUCURSAL, CODEMPRESA) " & _
                "SELECT ISNULL(MAX(CODAUDITORIA), 0) + 1, " & UsuCodigo & ", '" & Modulo.Replace("'", "''") & "', '" & Operacion.Replace("'", "''") & "', '" & _
                Descripcion.Replace("'", "''") & "', '" & Environment.MachineName.Replace("'", "''") & "', GETDATE(), " & SucCodigo & ", " & EmpCodigo & " FROM AUDITORIA")
        End Sub
    End Class
End Namespace
