Imports SentCatalogo

Namespace Global.sentTipoGasto
    ''' <summary>
    ''' Expense groups (TIPOGASTO, known to the screen by their number) and their types
    ''' (TIPOGASTODET, each with its account). PRIORIDAD 1 marks the default group.
    ''' </summary>
    Public Class TipoGasto
        ''' <summary>Reader with the types of a group: number, description, account number and name, flags.</summary>
        Public Function DescripcionDet(ByVal Cabecera As Integer) As SqlClient.SqlDataReader
            ' The LEFT JOIN keeps a type with no account, whose account columns then come as NULL;
            ' rows are ordered by the type's code.
            Return BD.ABD.Lector("SELECT D.NUMTIPOGASTODET, D.DESTIPOGASTODET, P.NUMPLANCUENTA AS PLANCUENTAS, P.DESPLANCUENTA, D.PREDETERMINADO, D.ESTADO" & _
                " FROM TIPOGASTODET D LEFT JOIN PLANCUENTAS P ON P.CODPLANCUENTA = D.CODPLANCUENTA WHERE D.CODTIPOGASTO = " & Cabecera & " ORDER BY D.CODTIPOGASTODET")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataSet
            Return BD.ABD.Consulta("SELECT CONVERT(VARCHAR(30), CODTIPOGASTO) AS CODTIPOGASTO FROM TIPOGASTO WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODTIPOGASTO")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODTIPOGASTO As Double, ByVal EmpCodigo As Long) As DataSet
            ' The Double code is rounded by CLng; PRIORIDAD comes back as text, "1" for the
            ' default group.
            Return BD.ABD.Consulta("SELECT NUMTIPOGASTO, DESTIPOGASTO, CONVERT(VARCHAR(30), PRIORIDAD) AS PRIORIDAD FROM TIPOGASTO WHERE CODTIPOGASTO = " & CLng(CODTIPOGASTO) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>A group that still has types is kept.</summary>
        Public Function Eliminar(ByVal CODTIPOGASTO As String) As Boolean
            ' Val reads the leading number of the text code, so "12" and "12 " both give 12 and a
            ' blank gives 0.
            Return Baja("TIPOGASTO", "CODTIPOGASTO = " & CLng(Val(CODTIPOGASTO)), "TIPOGASTODET WHERE CODTIPOGASTO = " & CLng(Val(CODTIPOGASTO)))
        End Function
        Public Function EliminarDet(ByVal CODTIPOGASTO As String, ByVal p2 As String, ByVal EmpCodigo As Long) As Boolean
            ' A type is found by its group's code plus its own number within the company, not by
            ' its own code.
            Return Baja("TIPOGASTODET", "CODTIPOGASTO = " & CLng(Val(CODTIPOGASTO)) & " AND NUMTIPOGASTODET = " & Q(p2) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>The new group's code, 0 when it was not saved.</summary>
        Public Function Insertar(ByVal NUMTIPOGASTO As String, ByVal DESTIPOGASTO As String, ByVal Si_Predeterminado As Object, ByVal usucodigo As Long, ByVal EmpCodigo As Long) As Long
            ' Any value Val reads as non-zero, such as "1" or "-1", saves the group as the
            ' default, while blank or "0" does not. A failed Alta returns 0 before any other group
            ' is touched.
            If Not Alta("TIPOGASTO", "CODTIPOGASTO", "NUMTIPOGASTO", NUMTIPOGASTO, "DESTIPOGASTO, PRIORIDAD", Q(DESTIPOGASTO) & ", " & Bit(Val(Si_Predeterminado) <> 0), usucodigo, EmpCodigo) Then Return 0
            ' Runs only after the save has succeeded, so a refused group never clears the mark of
            ' the current default.
            UnaPrioridad(Si_Predeterminado, NUMTIPOGASTO, EmpCodigo)
            ' The new code is looked up by the group's number, trimmed and with quotes doubled as
            ' it is put into SQL text.
            Return CLng(Global.Funcion.Funcion.Validar_Tabla("CODTIPOGASTO", "TIPOGASTO", "NUMTIPOGASTO", NUMTIPOGASTO.Trim.Replace("'", "''"), EmpCodigo))
        End Function
        ''' <summary>A new type of the group; the screen counts anything above 0 as saved.</summary>
        Public Function InsertarDet(ByVal CODTIPOGASTO As String, ByVal p2 As String, ByVal p3 As String, ByVal usucodigo As Long, ByVal EmpCodigo As Long, ByVal p6 As Object, ByVal Opcion7 As Object) As Long
            ' Returns 1 or 0, not the type's code; ESTADO follows the same non-zero rule as the
            ' group's default mark, and p6 is the account.
            Return If(Alta("TIPOGASTODET", "CODTIPOGASTODET", "NUMTIPOGASTODET", p2, "CODTIPOGASTO, DESTIPOGASTODET, CODPLANCUENTA, ESTADO", _
                CLng(Val(CODTIPOGASTO)) & ", " & Q(p3) & ", " & Ref(p6) & ", " & Bit(Val(Opcion7) <> 0), usucodigo, EmpCodigo), 1, 0)
        End Function
        Public Function Modificar(ByVal NUMTIPOGASTO As String, ByVal DESTIPOGASTO As String, ByVal Si_Predeterminado As Object, ByVal usucodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The group is found by number and company; if Cambio fails, the other groups keep
            ' their marks.
            If Not Cambio("TIPOGASTO", "DESTIPOGASTO = " & Q(DESTIPOGASTO) & ", PRIORIDAD = " & Bit(Val(Si_Predeterminado) <> 0), "NUMTIPOGASTO = " & Q(NUMTIPOGASTO) & " AND CODEMPRESA = " & EmpCodigo, usucodigo) Then Return False
            UnaPrioridad(Si_Predeterminado, NUMTIPOGASTO, EmpCodigo)
            Return True
        End Function
        Public Function ModificarDet(ByVal CODTIPOGASTO As String, ByVal p2 As String, ByVal p3 As String, ByVal usucodigo As Long, ByVal EmpCodigo As Long, ByVal p6 As Object, ByVal Opcion7 As Object) As Boolean
            ' The type's number and group are not in the SET list; only the description, account
            ' and ESTADO change.
            Return Cambio("TIPOGASTODET", "DESTIPOGASTODET = " & Q(p3) & ", CODPLANCUENTA = " & Ref(p6) & ", ESTADO = " & Bit(Val(Opcion7) <> 0), _
                "CODTIPOGASTO = " & CLng(Val(CODTIPOGASTO)) & " AND NUMTIPOGASTODET = " & Q(p2) & " AND CODEMPRESA = " & EmpCodigo, usucodigo)
        End Function
        ' A group saved as the default takes the mark from the others.
        Private Sub UnaPrioridad(ByVal prioridad As Object, ByVal numero As String, ByVal empresa As Long)
            ' Saving a group as not the default clears nothing, so the company can be left with no
            ' default group.
            If Val(prioridad) <> 0 Then BD.ABD.Ejecutar("UPDATE TIPOGASTO SET PRIORIDAD = 0 WHERE NUMTIPOGASTO <> " & Q(numero) & " AND CODEMPRESA = " & empresa)
        End Sub
    End Class
End Namespace
