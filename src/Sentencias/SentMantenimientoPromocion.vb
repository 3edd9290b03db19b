Imports SentProductoPrecio
Namespace Global.SentMantenimientoPromocion
    Public Class sentMantenimientoPromocion
        ''' <summary>
        ''' The dates leave as dd/mm/yyyy text (style 103), but the ORDER BY names the table's
        ''' column PP.FECHADESDE, so periods sort by date and not as text.
        ''' </summary>
        Public Function CargarPrecio(ByVal CODPRODUCTO As Long, ByVal CANDECIMALESIMPORTE As String, ByVal EmpCodigo As Long) As DataTable
            ' The branches and periods in which the product is on promotion.
            Return PP.Tabla("SELECT S.NUMSUCURSAL, S.DESSUCURSAL, CONVERT(VARCHAR(10), PP.FECHADESDE, 103) AS FECHADESDE, CONVERT(VARCHAR(10), PP.FECHAHASTA, 103) AS FECHAHASTA" & _
                " FROM PRODUCTOPROMOCION PP INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PP.CODSUCURSAL WHERE PP.CODPRODUCTO = " & CODPRODUCTO & " AND PP.CODEMPRESA = " & EmpCodigo & " ORDER BY PP.FECHADESDE, S.NUMSUCURSAL", "RESULTADO")
        End Function
        ''' <summary>
        ''' Both dates must match exactly: a promotion that only overlaps the period, or shares just
        ''' one of its dates, is not returned.
        ''' </summary>
        Public Function DsGeneracion(ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal EmpCodigo As Long) As DataTable
            ' The product and branch pairs on promotion in exactly that period, to copy to another one.
            Return PP.Tabla("SELECT CODPRODUCTO, CODSUCURSAL FROM PRODUCTOPROMOCION WHERE FECHADESDE = " & PP.F(FECHADESDE) & " AND FECHAHASTA = " & PP.F(FECHAHASTA) & " AND CODEMPRESA = " & EmpCodigo, "GENERACION")
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            ' One code per product with at least one promotion row in the company.
            Return PP.Tabla("SELECT DISTINCT CODPRODUCTO FROM PRODUCTOPROMOCION WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODPRODUCTO", "CODIGO")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODPRODUCTO As Object, ByVal EmpCodigo As Long) As DataTable
            Return PP.Tabla("SELECT CODPRODUCTO, CODIGOBARRA, DESPRODUCTO FROM PRODUCTOS WHERE CODPRODUCTO = " & Val(CODPRODUCTO) & " AND CODEMPRESA = " & EmpCodigo, "DESCRIPCION")
        End Function
        Public Function Eliminar(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Long, ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' The same Donde condition drives the count and the delete, so False comes back before
            ' any statement runs when that exact product, branch and period is not stored.
            If Not ExisteDetallePrecio(CODPRODUCTO, CODSUCURSAL, EmpCodigo, FECHADESDE, FECHAHASTA) Then Return False
            Return PP.Cambiar("DELETE FROM PRODUCTOPROMOCION" & Donde(CODPRODUCTO, CODSUCURSAL, EmpCodigo, FECHADESDE, FECHAHASTA))
        End Function
        Public Function EliminarTodo(ByVal CODPRODUCTO As Long, ByVal EmpCodigo As Long) As Boolean
            ' Every branch and period of the product in the company goes, with no check
            ' beforehand.
            Return PP.Cambiar("DELETE FROM PRODUCTOPROMOCION WHERE CODPRODUCTO = " & CODPRODUCTO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function ExisteDetallePrecio(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal FECHADESDE As String, ByVal FECHAHASTA As String) As Boolean
            Return CStr(PP.Valor("SELECT COUNT(*) FROM PRODUCTOPROMOCION" & Donde(CODPRODUCTO, CODSUCURSAL, EmpCodigo, FECHADESDE, FECHAHASTA))) <> "0"
        End Function
        Public Function Insertar(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Long, ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Both dates must be dates and the period must not run backwards.
            Dim d, h As Date
            ' Only h < d is rejected, so a one-day promotion with equal dates passes, while desde
            ' 10/03 with hasta 05/03 returns False.
            If CODPRODUCTO = 0 OrElse CODSUCURSAL = 0 OrElse Not PP.EsFecha(FECHADESDE, d) OrElse Not PP.EsFecha(FECHAHASTA, h) OrElse h < d Then Return False
            ' The statement takes the dates as the caller's text through PP.F, not as the Date
            ' values parsed for the check.
            Return PP.Cambiar("INSERT INTO PRODUCTOPROMOCION (CODPRODUCTO, CODSUCURSAL, FECHADESDE, FECHAHASTA, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & CODPRODUCTO & ", " & CODSUCURSAL & ", " & _
                PP.F(FECHADESDE) & ", " & PP.F(FECHAHASTA) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
        End Function
        Public Function Modificar(ByVal CODPRODUCTO As Long, ByVal CODSUCURSAL As Long, ByVal FECHADESDE As String, ByVal FECHAHASTA As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' Both dates are part of the entry's key in Donde, so this call can only restamp the
            ' user and FECGRA. Moving a period means deleting it and inserting it again.
            Return PP.Cambiar("UPDATE PRODUCTOPROMOCION SET CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & Donde(CODPRODUCTO, CODSUCURSAL, EmpCodigo, FECHADESDE, FECHAHASTA))
        End Function
        ' An entry is the product, the branch and both dates.
        Private Function Donde(ByVal producto As Long, ByVal sucursal As Long, ByVal empresa As Long, ByVal desde As String, ByVal hasta As String) As String
            ' The leading space lets callers append the result straight after the table name, as
            ' in "DELETE FROM PRODUCTOPROMOCION" & Donde(...).
            Return " WHERE CODPRODUCTO = " & producto & " AND CODSUCURSAL = " & sucursal & " AND FECHADESDE = " & PP.F(desde) & " AND FECHAHASTA = " & PP.F(hasta) & " AND CODEMPRESA = " & empresa
        End Function
    End Class
End Namespace
