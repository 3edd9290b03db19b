Imports SentProductoPrecio
Namespace Global.SentMantenimintoListaVendedor
    Public Class SentMantenimientoListaVendedor
        ''' <summary>
        ''' The inner joins drop an assignment whose seller or price list row is missing; lists come
        ''' in NUMLISTA order.
        ''' </summary>
        Public Function CargarCosto(ByVal CODVENDEDOR As Long, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long) As DataTable
            ' The price lists the seller may sell with.
            Return PP.Tabla("SELECT V.NUMVENDEDOR, V.DESVENDEDOR, TL.NUMLISTA, TL.DESLISTA FROM VENDEDORLISTAPRECIO VL INNER JOIN VENDEDOR V ON V.CODVENDEDOR = VL.CODVENDEDOR INNER JOIN TIPOLISTA TL ON TL.CODLISTA = VL.CODLISTA" & _
                " WHERE VL.CODVENDEDOR = " & CODVENDEDOR & " AND VL.CODEMPRESA = " & EmpCodigo & " ORDER BY TL.NUMLISTA", "RESULTADO")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' One code per seller with at least one assigned list in the company.
            Return PP.Tabla("SELECT DISTINCT CODVENDEDOR FROM VENDEDORLISTAPRECIO WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODVENDEDOR", "CODIGO")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODVENDEDOR As Object, ByVal EmpCodigo As Long) As DataTable
            ' The seller under the names the screen binds (it shares its layout with the product screens).
            Return PP.Tabla("SELECT CODVENDEDOR AS CODPRODUCTO, NUMVENDEDOR AS CODIGOBARRA, DESVENDEDOR AS DESPRODUCTO FROM VENDEDOR WHERE CODVENDEDOR = " & Val(CODVENDEDOR) & " AND CODEMPRESA = " & EmpCodigo, "DESCRIPCION")
        End Function
        Public Function Eliminar(ByVal CODVENDEDOR As Long, ByVal p2 As Integer, ByVal p3 As Integer, ByVal p4 As Integer, ByVal CODLISTA As Long, ByVal Importe6 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' An assignment is the seller and list pair; when it isn't stored, False comes back
            ' without running the delete.
            If Not ExisteDetalleCosto(CODVENDEDOR, CODLISTA, EmpCodigo) Then Return False
            Return PP.Cambiar("DELETE FROM VENDEDORLISTAPRECIO WHERE CODVENDEDOR = " & CODVENDEDOR & " AND CODLISTA = " & CODLISTA & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function ExisteDetalleCosto(ByVal CODVENDEDOR As Long, ByVal CODLISTA As Long, ByVal EmpCodigo As Long) As Boolean
            ' True for one or more rows of the pair in the company.
            Return CStr(PP.Valor("SELECT COUNT(*) FROM VENDEDORLISTAPRECIO WHERE CODVENDEDOR = " & CODVENDEDOR & " AND CODLISTA = " & CODLISTA & " AND CODEMPRESA = " & EmpCodigo)) <> "0"
        End Function
        Public Function Insertar(ByVal CODVENDEDOR As Object, ByVal CODLISTA As Object, ByVal costo As Decimal, ByVal costo_promedio As Decimal, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Val turns the screen's values into numbers, so a seller or list given as text with
            ' no leading digits becomes 0, and the call returns False before any insert.
            If Val(CODVENDEDOR) = 0 OrElse Val(CODLISTA) = 0 Then Return False
            ' The row holds only the pair and the user, time and company stamp.
            Return PP.Cambiar("INSERT INTO VENDEDORLISTAPRECIO (CODVENDEDOR, CODLISTA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & Val(CODVENDEDOR) & ", " & Val(CODLISTA) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
        End Function
    End Class
End Namespace
