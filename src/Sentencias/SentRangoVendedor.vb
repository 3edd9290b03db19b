Imports SentRangoComprobante.RangoComprobante

Namespace Global.SentRangoVendedor
    ''' <summary>
    ''' The sellers' own voucher ranges (RANGOVENDEDOR): one per seller and voucher type, from
    ''' RANGO1 to RANGO2 with ULTIMO the last used, its point of issue, stamp and validity.
    ''' </summary>
    Public Class SentRangoVendedor
        ''' <summary>
        ''' Every seller of the company as code and number, sorted by NUMVENDEDOR; the code is what
        ''' the other methods here take as CODVENDEDOR.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataSet
            Return BD.ABD.Consulta("SELECT CODVENDEDOR, NUMVENDEDOR FROM VENDEDOR WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY NUMVENDEDOR")
        End Function
        ''' <summary>
        ''' One row for the seller with number, name and the name of the branch it belongs to. The
        ''' LEFT JOIN keeps a seller whose CODSUCURSALPERTENECE matches no branch, and ISNULL gives
        ''' an empty SUCURSAL then instead of DBNull.
        ''' </summary>
        Public Function DsRecorrerDescripcionVendedor(ByVal CODVENDEDOR As Object, ByVal EmpCodigo As Long) As DataSet
            Return BD.ABD.Consulta("SELECT V.CODVENDEDOR, V.NUMVENDEDOR, V.DESVENDEDOR, ISNULL(S.DESSUCURSAL, '') AS SUCURSAL FROM VENDEDOR V" & _
                " LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSALPERTENECE WHERE V.CODVENDEDOR = " & Cod(CODVENDEDOR) & " AND V.CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>
        ''' One row per voucher type the seller has a range for, ordered by the type's number. Dates
        ''' come as dd/mm/yyyy text (style 103), and point of issue, stamp and dates read as empty
        ''' text when unset. The INNER JOIN drops a range whose CODCOMPROBANTE is missing from
        ''' TIPOCOMPROBANTE. CODCOMPROBANTE is returned so a row can be handed back to Modificar or
        ''' Eliminar, which key on it.
        ''' </summary>
        Public Function CargarDetNumeroRecibo(ByVal EmpCodigo As Long, ByVal CODVENDEDOR As Object) As DataSet
            Return BD.ABD.Consulta("SELECT T.NUMTIPOCOMPRO AS Numtipocompro, R.RANGO1 AS Rango1, R.RANGO2 AS Rango2, R.ULTIMO AS Ultimo, ISNULL(R.PUNTOEXPEDISION, '') AS PUNTOEXPEDISION," & _
                " ISNULL(R.NROTIMBRADO, '') AS NROTIMBRADO, ISNULL(CONVERT(VARCHAR(10), R.FECHAINICIOVALIDEZ, 103), '') AS FECHAINICIOVALIDEZ," & _
                " ISNULL(CONVERT(VARCHAR(10), R.FECHAVALIDEZ, 103), '') AS FECHAVALIDEZ, R.CODCOMPROBANTE FROM RANGOVENDEDOR R" & _
                " INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = R.CODCOMPROBANTE WHERE R.CODVENDEDOR = " & Cod(CODVENDEDOR) & " AND R.CODEMPRESA = " & EmpCodigo & " ORDER BY T.NUMTIPOCOMPRO")
        End Function
        ''' <summary>
        ''' True when the seller already has a range for voucher type p3 in the company. Seller,
        ''' voucher type and company are the key that Modificar and Eliminar match on, so this is
        ''' the check to make before Insertar writes a second row for the same pair.
        ''' </summary>
        Public Function ExisteDetRec(ByVal CODVENDEDOR As Object, ByVal EmpCodigo As Long, ByVal p3 As Object) As Boolean
            Return BD.ABD.Consulta("SELECT 1 FROM RANGOVENDEDOR WHERE CODVENDEDOR = " & Cod(CODVENDEDOR) & " AND CODCOMPROBANTE = " & Cod(p3) & " AND CODEMPRESA = " & EmpCodigo).Tables(0).Rows.Count > 0
        End Function
        ' p4 CODCOMPROBANTE, p5/p6 from/to, p7 last used, p9 point of issue, p10 stamp, Fecha11 end
        ' and Fecha12 start of validity; the branch is the one the user works in.
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal SucCodigo As Long, ByVal CODVENDEDOR As Object, ByVal p4 As Object, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal UsuCodigo As Long, ByVal p9 As String, ByVal p10 As String, ByVal Fecha11 As String, ByVal Fecha12 As String) As Boolean
            ' When Cod gives 0 for the seller or for the voucher type p4, False comes back before
            ' any SQL runs, so no row is written without both keys.
            If Cod(CODVENDEDOR) = 0 OrElse Cod(p4) = 0 Then Return False
            ' The user's branch and user go into CODSUCURSAL and CODUSUARIO, and GETDATE() stamps
            ' FECGRA. p9 and p10 are trimmed, so they must not be Nothing.
            Return Ejecutar("INSERT INTO RANGOVENDEDOR (CODVENDEDOR, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, PUNTOEXPEDISION, NROTIMBRADO, FECHAINICIOVALIDEZ, FECHAVALIDEZ, CODSUCURSAL, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " VALUES (" & Cod(CODVENDEDOR) & ", " & Cod(p4) & ", " & Num(p5) & ", " & Num(p6) & ", " & Num(p7) & ", " & Txt(p9.Trim) & ", " & Txt(p10.Trim) & ", " & Fec(Fecha12) & ", " & Fec(Fecha11) & ", " & _
                SucCodigo & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")")
        End Function
        ''' <summary>
        ''' Rewrites every stored field of the range that seller, voucher type p3 and company pick.
        ''' p4 and p5 are from and to, p6 the last used, p9 and p10 point of issue and stamp,
        ''' Fecha12 the start and Fecha11 the end of validity. The key columns themselves are never
        ''' changed here.
        ''' </summary>
        Public Function Modificar(ByVal EmpCodigo As Long, ByVal CODVENDEDOR As Object, ByVal p3 As Object, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal UsuCodigo As Long, ByVal SucCodigo As Long, ByVal p9 As String, ByVal p10 As String, ByVal Fecha11 As String, ByVal Fecha12 As String) As Boolean
            Return Ejecutar("UPDATE RANGOVENDEDOR SET RANGO1 = " & Num(p4) & ", RANGO2 = " & Num(p5) & ", ULTIMO = " & Num(p6) & ", PUNTOEXPEDISION = " & Txt(p9.Trim) & ", NROTIMBRADO = " & Txt(p10.Trim) & _
                ", FECHAINICIOVALIDEZ = " & Fec(Fecha12) & ", FECHAVALIDEZ = " & Fec(Fecha11) & ", CODSUCURSAL = " & SucCodigo & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & _
                " WHERE CODVENDEDOR = " & Cod(CODVENDEDOR) & " AND CODCOMPROBANTE = " & Cod(p3) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>
        ''' The row is found by seller, voucher type p4 and company alone; p5, p6 and p7 only fill
        ''' the audit text.
        ''' </summary>
        Public Function Eliminar(ByVal EmpCodigo As Long, ByVal SucCodigo As Long, ByVal CODVENDEDOR As Object, ByVal p4 As Object, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal UsuCodigo As Long) As Boolean
            ' A failed delete returns False at once, so no audit row is written for it.
            If Not Ejecutar("DELETE FROM RANGOVENDEDOR WHERE CODVENDEDOR = " & Cod(CODVENDEDOR) & " AND CODCOMPROBANTE = " & Cod(p4) & " AND CODEMPRESA = " & EmpCodigo) Then Return False
            Dim a As New SentAuditoria.Auditoria
            ' Example: seller 12, voucher type 3, range 1 to 500, last 40 give the text "Vendedor
            ' 12 comprobante 3 del 1 al 500 ultimo 40" under "RANGO VENDEDORES" and "ELIMINAR".
            a.Insertar(UsuCodigo, "RANGO VENDEDORES", "ELIMINAR", "Vendedor " & Cod(CODVENDEDOR) & " comprobante " & Cod(p4) & " del " & p5 & " al " & p6 & " ultimo " & p7, SucCodigo, EmpCodigo)
            Return True
        End Function
    End Class
End Namespace
