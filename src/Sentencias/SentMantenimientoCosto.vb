Imports SentProductoPrecio
Namespace Global.SentMantenimientoCosto
    Public Class sentMantenimientoCosto
        ''' <summary>
        ''' Each cost is selected twice, under a net and a BRUTO name, with the same stored value,
        ''' and the IVA coefficient comes in the same row. The LEFT JOIN keeps a branch whose
        ''' product has no IVA row, and ISNULL then gives a coefficient of 1. The inner joins drop
        ''' stock rows whose branch or product row is missing.
        ''' </summary>
        Public Function CargarCosto(ByVal CODPRODUCTO As Long, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long) As DataTable
            ' Last and average cost of the product in each branch, net and with IVA (the screen rounds them).
            Return PP.Tabla("SELECT S.NUMSUCURSAL, PS.ULTIMOCOSTO AS ULTIMOCOSTOSUC, PS.ULTIMOCOSTO AS ULTIMOCOSTOSUCBRUTO, PS.COSTOPROMEDIO AS COSTOPPSUC, PS.COSTOPROMEDIO AS COSTOPPSUCBRUTO, ISNULL(I.COHEFICIENTE, 1) AS COHEFICIENTE" & _
                " FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT JOIN IVA I ON I.CODIVA = P.CODIVA" & _
                " WHERE PS.CODPRODUCTO = " & CODPRODUCTO & " AND PS.CODEMPRESA = " & EmpCodigo & " ORDER BY S.NUMSUCURSAL", "RESULTADO")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' DISTINCT gives one code per product that has at least one branch row in the company,
            ' however many branches it has.
            Return PP.Tabla("SELECT DISTINCT CODPRODUCTO FROM PRODUCTOSUCURSAL WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODPRODUCTO", "CODIGO")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODPRODUCTO As Object, ByVal EmpCodigo As Long) As DataTable
            ' Val reads the leading number of the screen's value, so "15" and "15 abc" both look
            ' up product 15.
            Return PP.Tabla("SELECT CODPRODUCTO, CODIGOBARRA, DESPRODUCTO FROM PRODUCTOS WHERE CODPRODUCTO = " & Val(CODPRODUCTO) & " AND CODEMPRESA = " & EmpCodigo, "DESCRIPCION")
        End Function
        Public Function ExisteDetalleCosto(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long) As Boolean
            ' True for one or more matching rows: the count is read back as text and compared with
            ' "0".
            Return CStr(PP.Valor("SELECT COUNT(*) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & CODPRODUCTO & " AND CODSUCURSAL = " & CODSUCURSAL & " AND CODEMPRESA = " & EmpCodigo)) <> "0"
        End Function
        Public Function Insertar(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Long, ByVal ultimoCosto As Decimal, ByVal costopp As Decimal, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The branch gets its stock row, with no stock yet, at these costs.
            If CODPRODUCTO = 0 OrElse CODSUCURSAL = 0 OrElse ExisteDetalleCosto(CODPRODUCTO, CODSUCURSAL, EmpCodigo) Then Return False
            ' Reached only with both codes nonzero and no row yet for that product, branch and
            ' company, so a second insert for the same branch returns False instead of adding a
            ' row.
            Return PP.Cambiar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, ULTIMOCOSTO, COSTOPROMEDIO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & CODPRODUCTO & ", " & CODSUCURSAL & ", 0, " & _
                PP.N(ultimoCosto) & ", " & PP.N(costopp) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
        End Function
        Public Function Modificar(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Long, ByVal ultimoCosto As Decimal, ByVal costopp As Decimal, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' No existence check runs first. CANTIDAD is left out of the SET, so a cost change
            ' never touches the branch's stock.
            Return PP.Cambiar("UPDATE PRODUCTOSUCURSAL SET ULTIMOCOSTO = " & PP.N(ultimoCosto) & ", COSTOPROMEDIO = " & PP.N(costopp) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & _
                " WHERE CODPRODUCTO = " & CODPRODUCTO & " AND CODSUCURSAL = " & CODSUCURSAL & " AND CODEMPRESA = " & EmpCodigo)
        End Function
    End Class
End Namespace
