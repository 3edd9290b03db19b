Imports SentProductoPrecio
Namespace Global.sentPrecioPrioridad
    ''' <summary>
    ''' Price priorities of a company (PRECIOPRIORIDAD), each with a number NUMPRIORIDAD that Poner
    ''' keeps unique per company and a place ORDEN. Each public change goes through Poner, Cambiar
    ''' or Quitar; only the ...Nuevo methods take status and dates from the caller.
    ''' </summary>
    Public Class sentPrecioPrioridad
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Orders by ORDEN with the code as tiebreak, which is the place order that Poner,
            ' Cambiar and Quitar keep; DsRecorrerCodigoNuevo runs the same query.
            Return PP.Tabla("SELECT CODPRIORIDAD FROM PRECIOPRIORIDAD WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY ORDEN, CODPRIORIDAD", "CODIGO")
        End Function
        Public Function DsRecorrerCodigoNuevo(ByVal EmpCodigo As Long) As DataTable
            Return PP.Tabla("SELECT CODPRIORIDAD FROM PRECIOPRIORIDAD WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY ORDEN, CODPRIORIDAD", "CODIGO")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODPRIORIDAD As Long) As DataTable
            Return PP.Tabla("SELECT CODPRIORIDAD, NUMPRIORIDAD, DESPRIORIDAD, ORDEN FROM PRECIOPRIORIDAD WHERE CODPRIORIDAD = " & CODPRIORIDAD, "DESCRIPCION")
        End Function
        Public Function DsRecorrerDescripcionNuevo(ByVal CODPRIORIDAD As Long) As DataTable
            ' Style 103 gives dd/mm/yyyy text, and a NULL date comes back as an empty string
            ' rather than DBNull.
            Return PP.Tabla("SELECT CODPRIORIDAD, NUMPRIORIDAD, DESPRIORIDAD, ORDEN, ESTADO, ISNULL(CONVERT(VARCHAR(10), FECHADESDE, 103), '') AS FECHADESDE, ISNULL(CONVERT(VARCHAR(10), FECHAHASTA, 103), '') AS FECHAHASTA" & _
                " FROM PRECIOPRIORIDAD WHERE CODPRIORIDAD = " & CODPRIORIDAD, "DESCRIPCION")
        End Function
        Public Function Eliminar(ByVal CODPRIORIDAD As Long, ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As Long, ByVal ORDENANTERIOR As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Only the code and company reach Quitar; the other arguments are ignored, here and in
            ' EliminarNuevo.
            Return Quitar(CODPRIORIDAD, EmpCodigo)
        End Function
        Public Function EliminarNuevo(ByVal CODPRIORIDAD As Long, ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As String, ByVal ORDENANTERIOR As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Quitar(CODPRIORIDAD, EmpCodigo)
        End Function
        Public Function Insertar(ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As Long, ByVal ORDENANTERIOR As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' ESTADO is the text 1 and both dates are the SQL keyword NULL, so the priority holds
            ' always and has no date range.
            Return Poner(NUMPRIORIDAD, DESPRIORIDAD, ORDEN, "1", "NULL", "NULL", UsuCodigo, EmpCodigo)
        End Function
        Public Function InsertarNuevo(ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As String, ByVal ORDENANTERIOR As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal ESTADO As Object, ByVal FECHADESDE As String, ByVal FECHAHASTA As String) As Boolean
            ' ORDEN arrives as text: Val makes a blank or non-numeric one 0, which Poner raises to
            ' 1, and CLng rounds a fraction, so "2.6" gives 3.
            Return Poner(NUMPRIORIDAD, DESPRIORIDAD, CLng(Val(ORDEN)), EstadoSql(ESTADO), PP.F(FECHADESDE), PP.F(FECHAHASTA), UsuCodigo, EmpCodigo)
        End Function
        Public Function Modificar(ByVal CODPRIORIDAD As Long, ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As Long, ByVal ORDENANTERIOR As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' An empty fragment makes Cambiar change only number, description and order, leaving
            ' ESTADO and the dates as stored.
            Return Cambiar(CODPRIORIDAD, NUMPRIORIDAD, DESPRIORIDAD, ORDEN, "", UsuCodigo, EmpCodigo)
        End Function
        Public Function ModificarNuevo(ByVal CODPRIORIDAD As Long, ByVal NUMPRIORIDAD As String, ByVal DESPRIORIDAD As String, ByVal ORDEN As String, ByVal ORDENANTERIOR As Object, ByVal ESTADO As Object, ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The fragment starts with a comma because Cambiar appends it right after ORDEN = n in
            ' the same SET list.
            Return Cambiar(CODPRIORIDAD, NUMPRIORIDAD, DESPRIORIDAD, CLng(Val(ORDEN)), ", ESTADO = " & EstadoSql(ESTADO) & ", FECHADESDE = " & PP.F(FECHADESDE) & ", FECHAHASTA = " & PP.F(FECHAHASTA), UsuCodigo, EmpCodigo)
        End Function
        Public Function NuevoRegistro(ByVal EmpCodigo As Long) As Integer
            ' The last order in use (the number of priorities): a new one goes at most one past it.
            Return CInt(PP.Valor("SELECT ISNULL(MAX(ORDEN), 0) FROM PRECIOPRIORIDAD WHERE CODEMPRESA = " & EmpCodigo))
        End Function
        Public Function NuevoRegistroNuevo(ByVal EmpCodigo As Long) As Integer
            ' The last order in use (the number of priorities): a new one goes at most one past it.
            Return CInt(PP.Valor("SELECT ISNULL(MAX(ORDEN), 0) FROM PRECIOPRIORIDAD WHERE CODEMPRESA = " & EmpCodigo))
        End Function
        ' Priorities keep the orders 1..n without gaps: one put at order k moves those from k on one
        ' place down, one taken out closes its gap, and one moved shifts those in between.
        Private Function Poner(ByVal numero As String, ByVal descripcion As String, ByVal orden As Long, ByVal estado As String, ByVal desde As String, ByVal hasta As String, ByVal usuario As Long, ByVal empresa As Long) As Boolean
            If numero.Trim = "" OrElse CStr(PP.Valor("SELECT COUNT(*) FROM PRECIOPRIORIDAD WHERE NUMPRIORIDAD = " & PP.Q(numero) & " AND CODEMPRESA = " & empresa)) <> "0" Then Return False
            ' With orders 1..3, a requested 7 becomes 4 and is appended last, while 0 becomes 1
            ' and is placed first with the rest shifted.
            orden = Math.Max(1, Math.Min(orden, CLng(PP.Valor("SELECT COUNT(*) FROM PRECIOPRIORIDAD WHERE CODEMPRESA = " & empresa)) + 1))
            ' The shift runs before the INSERT in the same batch so the new row is not itself
            ' moved; its code is the highest in the whole table plus one, taken with no company
            ' filter.
            Return PP.Cambiar("UPDATE PRECIOPRIORIDAD SET ORDEN = ORDEN + 1 WHERE ORDEN >= " & orden & " AND CODEMPRESA = " & empresa & vbCrLf & _
                "INSERT INTO PRECIOPRIORIDAD (CODPRIORIDAD, NUMPRIORIDAD, DESPRIORIDAD, ORDEN, ESTADO, FECHADESDE, FECHAHASTA, CODUSUARIO, FECGRA, CODEMPRESA) SELECT ISNULL(MAX(CODPRIORIDAD), 0) + 1, " & _
                PP.Q(numero) & ", " & PP.Q(descripcion) & ", " & orden & ", " & estado & ", " & desde & ", " & hasta & ", " & usuario & ", GETDATE(), " & empresa & " FROM PRECIOPRIORIDAD")
        End Function

        Private Function Cambiar(ByVal codigo As Long, ByVal numero As String, ByVal descripcion As String, ByVal orden As Long, ByVal otros As String, ByVal usuario As Long, ByVal empresa As Long) As Boolean
            ' This also ties the code to the company: an order of 0 is taken as no such priority,
            ' and the change is refused.
            Dim antes As Long = CLng(PP.Valor("SELECT ORDEN FROM PRECIOPRIORIDAD WHERE CODPRIORIDAD = " & codigo & " AND CODEMPRESA = " & empresa))
            If antes = 0 Then Return False
            ' Clamped to 1..count, not count+1, since the row already holds one of the places.
            orden = Math.Max(1, Math.Min(orden, CLng(PP.Valor("SELECT COUNT(*) FROM PRECIOPRIORIDAD WHERE CODEMPRESA = " & empresa))))
            Dim mover As String = ""
            ' With orders 1..5, moving the row from 4 to 2 sends the rows at 2 and 3 to 3 and 4;
            ' the row itself, at 4, is outside the range.
            If orden < antes Then mover = "UPDATE PRECIOPRIORIDAD SET ORDEN = ORDEN + 1 WHERE ORDEN >= " & orden & " AND ORDEN < " & antes & " AND CODEMPRESA = " & empresa & vbCrLf
            ' Moving from 2 to 4 sends the rows at 3 and 4 to 2 and 3; an unchanged order leaves
            ' mover empty, so only the final UPDATE runs.
            If orden > antes Then mover = "UPDATE PRECIOPRIORIDAD SET ORDEN = ORDEN - 1 WHERE ORDEN > " & antes & " AND ORDEN <= " & orden & " AND CODEMPRESA = " & empresa & vbCrLf
            Return PP.Cambiar(mover & "UPDATE PRECIOPRIORIDAD SET NUMPRIORIDAD = " & PP.Q(numero) & ", DESPRIORIDAD = " & PP.Q(descripcion) & ", ORDEN = " & orden & otros & _
                ", CODUSUARIO = " & usuario & ", FECGRA = GETDATE() WHERE CODPRIORIDAD = " & codigo)
        End Function

        ' ESTADO 0: the priority holds only between its dates ("Habilitado"); 1 (a box never ticked): always.
        Private Function EstadoSql(ByVal valor As Object) As String
            If valor Is Nothing OrElse CStr(valor).Trim = "" Then Return "1"
            ' Val reads any non-blank value: "0" gives "0", "1" or "-1" give "1", and text with no
            ' leading number, such as "x", also gives "0".
            Return IIf(Val(valor) = 0, "0", "1")
        End Function

        Private Function Quitar(ByVal codigo As Long, ByVal empresa As Long) As Boolean
            Dim orden As Long = CLng(PP.Valor("SELECT ORDEN FROM PRECIOPRIORIDAD WHERE CODPRIORIDAD = " & codigo & " AND CODEMPRESA = " & empresa))
            ' A priority still used by any PRECIO row is kept, as is one not found in the company.
            If orden = 0 OrElse CStr(PP.Valor("SELECT COUNT(*) FROM PRECIO WHERE CODPRIORIDAD = " & codigo)) <> "0" Then Return False
            ' The delete and the closing of the gap go in one batch: removing order 2 of 1..4
            ' moves 3 and 4 to 2 and 3.
            Return PP.Cambiar("DELETE FROM PRECIOPRIORIDAD WHERE CODPRIORIDAD = " & codigo & vbCrLf & "UPDATE PRECIOPRIORIDAD SET ORDEN = ORDEN - 1 WHERE ORDEN > " & orden & " AND CODEMPRESA = " & empresa)
        End Function
    End Class
End Namespace
