Imports SentProductoPrecio
Namespace Global.sentDescuentoClienteProducto
    ''' <summary>
    ''' Each row links one customer and one product to a discount in DESCUENTOPRODUCTO. Every method
    ''' identifies a row by the pair CODCLIENTE, CODPRODUCTO, and the discount itself is the only
    ''' field that can change.
    ''' </summary>
    Public Class SentDescuentoClienteProducto
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' Rows are ordered first by when they were last written (FECGRA), then by customer and
            ' product.
            Return PP.Tabla("SELECT CODCLIENTE, CODPRODUCTO FROM DESCUENTOCLIENTEPRODUCTO WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY FECGRA, CODCLIENTE, CODPRODUCTO", "CODIGO")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODCLIENTE As Long, ByVal CODPRODUCTO As Long) As DataTable
            ' The joins are inner, so a link whose customer, product or discount row is missing
            ' returns nothing. NUMPRODUCTO is the product's barcode. With a NULL name, DESCLIENTE
            ' is the trimmed surname followed by a trailing space.
            Return PP.Tabla("SELECT C.CODCLIENTE, C.NUMCLIENTE, RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')) AS DESCLIENTE, P.CODPRODUCTO, P.CODIGOBARRA AS NUMPRODUCTO, P.DESPRODUCTO," & _
                " D.CODDESCUENTO, D.NUMDESCUENTO, D.PORCENTAJEDESCUENTO FROM DESCUENTOCLIENTEPRODUCTO DCP INNER JOIN CLIENTES C ON C.CODCLIENTE = DCP.CODCLIENTE" & _
                " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = DCP.CODPRODUCTO INNER JOIN DESCUENTOPRODUCTO D ON D.CODDESCUENTO = DCP.CODDESCUENTO" & _
                " WHERE DCP.CODCLIENTE = " & CODCLIENTE & " AND DCP.CODPRODUCTO = " & CODPRODUCTO, "DESCRIPCION")
        End Function
        Public Function Eliminar(ByVal CODCLIENTE As Long, ByVal DESCLIENTE As String, ByVal CODPRODUCTO As Long, ByVal DESPRODUCTO As String, ByVal CODDESCUENTO As Long, ByVal PORCENTAJEDESCUENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The pair is counted in the company before deleting, so a pair that does not exist
            ' returns False without running the DELETE. The names and the percentage are not used.
            If CStr(PP.Valor("SELECT COUNT(*) FROM DESCUENTOCLIENTEPRODUCTO WHERE CODCLIENTE = " & CODCLIENTE & " AND CODPRODUCTO = " & CODPRODUCTO & " AND CODEMPRESA = " & EmpCodigo)) = "0" Then Return False
            Return PP.Cambiar("DELETE FROM DESCUENTOCLIENTEPRODUCTO WHERE CODCLIENTE = " & CODCLIENTE & " AND CODPRODUCTO = " & CODPRODUCTO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Insertar(ByVal CODCLIENTE As Long, ByVal CODPRODUCTO As Long, ByVal CODDESCUENTO As Long, ByVal DESCLIENTE As String, ByVal DESPRODUCTO As String, ByVal PORCENTAJEDESCUENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' One discount per customer and product: a pair that already has one is refused.
            If CODCLIENTE = 0 OrElse CODPRODUCTO = 0 OrElse CODDESCUENTO = 0 Then Return False
            ' This count has no company filter, so a customer and product pair recorded under any
            ' company blocks the insert.
            If CStr(PP.Valor("SELECT COUNT(*) FROM DESCUENTOCLIENTEPRODUCTO WHERE CODCLIENTE = " & CODCLIENTE & " AND CODPRODUCTO = " & CODPRODUCTO)) <> "0" Then Return False
            ' The percentage is not stored on the link; DsRecorrerDescripcion reads it through its
            ' join to DESCUENTOPRODUCTO.
            Return PP.Cambiar("INSERT INTO DESCUENTOCLIENTEPRODUCTO (CODCLIENTE, CODPRODUCTO, CODDESCUENTO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & CODCLIENTE & ", " & CODPRODUCTO & ", " & CODDESCUENTO & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
        End Function
        Public Function Modificar(ByVal CODCLIENTE As Long, ByVal DESCLIENTE As String, ByVal CODPRODUCTO As Long, ByVal DESPRODUCTO As String, ByVal CODDESCUENTO As Long, ByVal PORCENTAJEDESCUENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' A discount code of 0 is refused here, as it is in Insertar. The customer, product
            ' and company only locate the row; they are never changed.
            If CODDESCUENTO = 0 Then Return False
            Return PP.Cambiar("UPDATE DESCUENTOCLIENTEPRODUCTO SET CODDESCUENTO = " & CODDESCUENTO & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODCLIENTE = " & CODCLIENTE & " AND CODPRODUCTO = " & CODPRODUCTO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
    End Class
End Namespace
