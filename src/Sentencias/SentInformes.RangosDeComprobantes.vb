' Report data for the screens of "Rangos de comprobantes y timbrado".
Namespace Global.SentInformes
    Partial Public Class Informes
        ''' <summary>
        ''' The sellers' voucher ranges (RangoComprobantesVendedores): table "RangoVendedor" with a
        ''' row per range that condiciones keeps (aliases NR range, VD seller, T voucher type, S
        ''' branch), sorted by orden; table "Encabezado" with the company and the bounds asked
        ''' (p1/p2 branches, p3/p4 vouchers, p5/p6 and p7/p8 sellers, p9/p10 validity).
        ''' </summary>
        Public Function infRangoVendedor(ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal p8 As String, ByVal p9 As String, ByVal p10 As String, ByVal EmpCodigo As Long, ByVal p12 As String, ByVal condiciones As String, ByVal orden As String) As DataSet
            Dim ds As DataSet = BD.ABD.Consulta("SELECT S.NUMSUCURSAL, S.DESSUCURSAL, VD.NUMVENDEDOR, VD.DESVENDEDOR, T.NUMTIPOCOMPRO, T.DESCOMPROBANTE, NR.PUNTOEXPEDISION, NR.NROTIMBRADO," & _
                " NR.RANGO1, NR.RANGO2, NR.ULTIMO, NR.FECHAINICIOVALIDEZ, NR.FECHAVALIDEZ FROM RANGOVENDEDOR NR INNER JOIN VENDEDOR VD ON VD.CODVENDEDOR = NR.CODVENDEDOR" & _
                " INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = NR.CODCOMPROBANTE LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = NR.CODSUCURSAL" & _
                " WHERE NR.CODEMPRESA = " & EmpCodigo & " " & condiciones & vbCrLf & "ORDER BY " & If(orden.Trim = "", "VD.NUMVENDEDOR", orden))
            ds.Tables(0).TableName = "RangoVendedor"
            Dim e As DataTable = ds.Tables.Add("Encabezado")
            For Each c As String In New String() {"EMPRESA", "DESDESUCURSAL", "HASTASUCURSAL", "DESDECOMPROBANTE", "HASTACOMPROBANTE", "DESDEVENDEDOR", "HASTAVENDEDOR", "DESVENDEDORDESDE", "DESVENDEDORHASTA", "DESDEFECHA", "HASTAFECHA"}
                e.Columns.Add(c, GetType(String))
            Next
            e.Rows.Add(Global.Funcion.Funcion.Descripcion_Tabla("DESEMPRESA", "EMPRESA", "CODEMPRESA", EmpCodigo, EmpCodigo), p1, p2, p3, p4, p5, p6, p7, p8, p9, p10)
            Return ds
        End Function
    End Class
End Namespace
