Namespace Global.SentPrecio
    ''' <summary>
    ''' Prices read from a price sheet (productosprecio): one row of PRECIO per product, list and
    ''' branch in the main currency (CODMONEDA 1). Amounts come in SQL form ("1234.5").
    ''' </summary>
    Public Class Precio
        ' p1 (0: the next CODPRECIO), branch, priority p3, product, customer type p5, price tres, list p9, quantities
        ' from/to p10/p11, state p12, date p14, validity seis..cinco (text dates, "" for none), promotion price cuatro.
        Public Sub Insertar(ByVal p1 As Integer, ByVal codsucursal As Long, ByVal p3 As Integer, ByVal resultado As Long, ByVal p5 As Integer, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal tres As String, ByVal p9 As Object, ByVal p10 As Integer, ByVal p11 As Integer, ByVal p12 As Integer, ByVal p13 As Integer, ByVal p14 As String, ByVal seis As String, ByVal cinco As String, ByVal cuatro As String, ByVal p18 As String)
            Dim cod = If(p1 > 0, p1, Funcion.Funcion.Maximo("CODPRECIO", "PRECIO") + 1)
            BD.ABD.Ejecutar("INSERT INTO PRECIO (CODPRECIO, CODPRODUCTO, CODLISTA, CODMONEDA, CODPRIORIDAD, CODSUCURSAL, CODTIPOCLIENTE, PRECIOVENTA, PRECIOPROMOCION," & _
                " VIGENCIADESDE, VIGENCIAHASTA, CANTIDADDESDE, CANTIDADHASTA, ESTADO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & resultado & ", " & Val(p9 & "") & _
                ", 1, " & p3 & ", " & codsucursal & ", " & p5 & ", " & Monto(tres) & ", " & Monto(cuatro) & ", " & SentOTTelecel.Planilla.Fecha(seis) & ", " & _
                SentOTTelecel.Planilla.Fecha(cinco) & ", " & p10 & ", " & p11 & ", " & p12 & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
        End Sub
        ' New prices of the product's list p4 at the branch; seis and cinco come as SQL literals (NULL or 'dd/MM/yyyy 00:00:00.000').
        Public Sub Modificar_PRECIOS(ByVal codsucursal As Long, ByVal resultado As Long, ByVal EmpCodigo As Long, ByVal p4 As Object, ByVal tres As String, ByVal cuatro As String, ByVal seis As String, ByVal cinco As String, ByVal UsuCodigo As Long, ByVal p10 As String)
            BD.ABD.Ejecutar("UPDATE PRECIO SET PRECIOVENTA = " & Monto(tres) & ", PRECIOPROMOCION = " & Monto(cuatro) & ", VIGENCIADESDE = " & Dia(seis) & _
                ", VIGENCIAHASTA = " & Dia(cinco) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODSUCURSAL = " & codsucursal & " AND CODPRODUCTO = " & resultado & _
                " AND CODLISTA = " & Val(p4 & "") & " AND CODMONEDA = 1 AND CODEMPRESA = " & EmpCodigo)
        End Sub
        Private Shared Function Monto(ByVal v As String) As String
            Return Val(v & "").ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
        Private Shared Function Dia(ByVal v As String) As String
            Return SentOTTelecel.Planilla.Fecha(v.Trim("'"c).Split(" "c)(0))
        End Function
    End Class
End Namespace
