Imports SentProductoPrecio
Namespace Global.sentDescuentoProducto
    ''' <summary>
    ''' Discounts are identified by CODDESCUENTO. The write methods check percentages with
    ''' Porcentaje, and they refuse to delete a discount that is still referenced.
    ''' </summary>
    Public Class DescuentoProducto
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return PP.Tabla("SELECT CODDESCUENTO FROM DESCUENTOPRODUCTO WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODDESCUENTO", "CODIGO")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODDESCUENTO As Long) As DataTable
            ' The discount is looked up by key alone, with no company filter.
            Return PP.Tabla("SELECT CODDESCUENTO, NUMDESCUENTO, PORCENTAJEDESCUENTO FROM DESCUENTOPRODUCTO WHERE CODDESCUENTO = " & CODDESCUENTO, "DESCRIPCION")
        End Function
        Public Function Eliminar(ByVal CODDESCUENTO As Long, ByVal NUMDESCUENTO As String, ByVal PORCENTAJEDESCUENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' A discount that a product or a customer's discount still uses is kept.
            If CStr(PP.Valor("SELECT COUNT(*) FROM PRODUCTOS WHERE CODDESCUENTO = " & CODDESCUENTO)) <> "0" OrElse CStr(PP.Valor("SELECT COUNT(*) FROM DESCUENTOCLIENTEPRODUCTO WHERE CODDESCUENTO = " & CODDESCUENTO)) <> "0" Then Return False
            ' The DELETE runs only after both reference counts come back as "0". Neither count is
            ' limited to the company.
            Return PP.Cambiar("DELETE FROM DESCUENTOPRODUCTO WHERE CODDESCUENTO = " & CODDESCUENTO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Insertar(ByVal NUMDESCUENTO As String, ByVal PORCENTAJEDESCUENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' A percentage between 0 and 100, under a number the company does not have yet.
            If Not Porcentaje(PORCENTAJEDESCUENTO) OrElse NUMDESCUENTO.Trim = "" Then Return False
            ' Porcentaje and the blank-number test come first, so an invalid entry never reaches
            ' this count.
            If CStr(PP.Valor("SELECT COUNT(*) FROM DESCUENTOPRODUCTO WHERE NUMDESCUENTO = " & PP.Q(NUMDESCUENTO) & " AND CODEMPRESA = " & EmpCodigo)) <> "0" Then Return False
            ' The new key is computed in the same INSERT as one more than the highest CODDESCUENTO
            ' across all companies. Because MAX is an aggregate, the SELECT yields exactly one
            ' row: an empty table gives 0 + 1 = 1, and a highest key of 7 gives 8.
            Return PP.Cambiar("INSERT INTO DESCUENTOPRODUCTO (CODDESCUENTO, NUMDESCUENTO, PORCENTAJEDESCUENTO, CODUSUARIO, FECGRA, CODEMPRESA) SELECT ISNULL(MAX(CODDESCUENTO), 0) + 1, " & PP.Q(NUMDESCUENTO) & ", " & _
                PP.N(PORCENTAJEDESCUENTO) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & " FROM DESCUENTOPRODUCTO")
        End Function
        ''' <summary>
        ''' NUMDESCUENTO is not changed; only the percentage is written, and only after Porcentaje
        ''' accepts it.
        ''' </summary>
        Public Function Modificar(ByVal CODDESCUENTO As Long, ByVal NUMDESCUENTO As String, ByVal PORCENTAJEDESCUENTO As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            If Not Porcentaje(PORCENTAJEDESCUENTO) Then Return False
            Return PP.Cambiar("UPDATE DESCUENTOPRODUCTO SET PORCENTAJEDESCUENTO = " & PP.N(PORCENTAJEDESCUENTO) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODDESCUENTO = " & CODDESCUENTO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Private Function Porcentaje(ByVal valor As String) As Boolean
            ' The text from PP.N is parsed in invariant culture, so it must use a dot as the
            ' decimal separator. If the text is not a number, Decimal.Parse throws instead of
            ' returning False.
            Dim p As Decimal = Decimal.Parse(PP.N(valor), Globalization.CultureInfo.InvariantCulture)
            ' Both bounds are included: 0 and 100 pass, while -0.5 and 100.5 fail.
            Return p >= 0 AndAlso p <= 100
        End Function
    End Class
End Namespace
