Imports SentRangoComprobante.RangoComprobante

Namespace Global.SentRangoComprobanteDetalle
    ''' <summary>
    ''' The numbered lines: the voucher ranges of a machine (DETPC: from RANGO1 to RANGO2, ULTIMO
    ''' the last one used), a supplier's stamps (PROVEEDORTIMBRADO) and a branch's ranges in force
    ''' (RANGOSACTIVOS). Grids get table "Resultado", dates as dd/MM/yyyy and the flags as SI/NO;
    ''' deleted stamps and ranges are written to AUDITORIA.
    ''' </summary>
    Public Class SentRangoComprobanteDetalle
        Public Function CargarDetPc(ByVal EmpCodigo As Long, ByVal IP As String, ByVal CODSUCURSAL As Long) As DataTable
            ' The inner join leaves out any DETPC row whose voucher type is missing from
            ' TIPOCOMPROBANTE. ISNULL gives the grid "" instead of NULL, and the validity date
            ' comes back as day-first text, the form Fec takes on the way in.
            Return Tabla("SELECT T.NUMTIPOCOMPRO AS Numtipocompro, D.RANGO1 AS Rango1, D.RANGO2 AS Rango2, D.ULTIMO AS Ultimo, ISNULL(D.IMPRESORA, '') AS Impresora," & _
                " ISNULL(D.PUNTOEXPEDICION, '') AS PUNTOEXPEDICION, ISNULL(D.NROTIMBRADO, '') AS NROTIMBRADO, ISNULL(CONVERT(VARCHAR(10), D.FECHAVALIDEZ, 103), '') AS FECHAVALIDEZ," & _
                " D.CODCOMPROBANTE AS Codcomprobante FROM DETPC D INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = D.CODCOMPROBANTE" & _
                " WHERE D.IP = " & Txt(IP) & " AND D.CODSUCURSAL = " & CODSUCURSAL & " AND D.CODEMPRESA = " & EmpCodigo & " ORDER BY T.NUMTIPOCOMPRO")
        End Function
        Public Function ExisteDetPc(ByVal IP As String, ByVal CODSUCURSAL As Long, ByVal EmpCodigo As Long, ByVal p4 As Long) As Boolean
            ' It tests the same four-part key that Modificar and Eliminar match on: IP, branch,
            ' voucher type and company.
            Return BD.ABD.Consulta("SELECT 1 FROM DETPC WHERE IP = " & Txt(IP) & " AND CODSUCURSAL = " & CODSUCURSAL & " AND CODCOMPROBANTE = " & p4 & " AND CODEMPRESA = " & EmpCodigo).Tables(0).Rows.Count > 0
        End Function
        ' A voucher type's range on a machine: p4 CODCOMPROBANTE, p5/p6 from/to, p7 last used,
        ' p8 printer, p10 point of issue, p11 stamp, p12 its validity.
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal IP As String, ByVal p4 As Long, ByVal p5 As Long, ByVal p6 As Long, ByVal p7 As Long, ByVal p8 As String, ByVal UsuCodigo As Long, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String) As Boolean
            ' A voucher type of 0 means none was chosen, and nothing is written.
            If p4 = 0 Then Return False
            ' The row is selected from PC, so the machine must exist in that branch and company,
            ' or nothing is inserted and the result is False. There is no NOT EXISTS here. Whether
            ' a repeated key fails depends on the table's constraints, and an SQL error would come
            ' back as False.
            Return Ejecutar("INSERT INTO DETPC (CODEMPRESA, CODSUCURSAL, IP, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA, PUNTOEXPEDICION, NROTIMBRADO, FECHAVALIDEZ, CODUSUARIO, FECGRA)" & _
                " SELECT " & EmpCodigo & ", " & CODSUCURSAL & ", P.IP, " & p4 & ", " & p5 & ", " & p6 & ", " & p7 & ", " & Txt(p8) & ", " & Txt(p10) & ", " & Txt(p11) & ", " & Fec(p12) & ", " & UsuCodigo & ", GETDATE()" & _
                " FROM PC P WHERE P.IP = " & Txt(IP) & " AND P.CODSUCURSAL = " & CODSUCURSAL & " AND P.CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Modificar(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal IP As String, ByVal p4 As Long, ByVal p5 As Long, ByVal p6 As Long, ByVal p7 As Long, ByVal p8 As String, ByVal UsuCodigo As Long, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String) As Boolean
            ' The key columns stay as they are. A blank validity is written as NULL through Fec.
            Return Ejecutar("UPDATE DETPC SET RANGO1 = " & p5 & ", RANGO2 = " & p6 & ", ULTIMO = " & p7 & ", IMPRESORA = " & Txt(p8) & ", PUNTOEXPEDICION = " & Txt(p10) & _
                ", NROTIMBRADO = " & Txt(p11) & ", FECHAVALIDEZ = " & Fec(p12) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & _
                " WHERE IP = " & Txt(IP) & " AND CODSUCURSAL = " & CODSUCURSAL & " AND CODCOMPROBANTE = " & p4 & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function Eliminar(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Long, ByVal IP As String, ByVal p4 As Long) As Boolean
            ' Unlike stamps and ranges, this deletion writes nothing to AUDITORIA.
            Return Ejecutar("DELETE FROM DETPC WHERE IP = " & Txt(IP) & " AND CODSUCURSAL = " & CODSUCURSAL & " AND CODCOMPROBANTE = " & p4 & " AND CODEMPRESA = " & EmpCodigo)
        End Function

#Region "Timbrado de proveedores"
        ' With no supplier (code 0) every stamp is listed.
        Public Function CargarDetPcPROVEEDORTIMBRADO(ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Object) As DataTable
            ' "1 = 1" keeps the WHERE valid, because Timbrados always appends " AND
            ' PT.CODEMPRESA". Rows are ordered by supplier number, then stamp.
            Return Timbrados(If(Cod(CODPROVEEDOR) = 0, "1 = 1", "PT.CODPROVEEDOR = " & Cod(CODPROVEEDOR)), EmpCodigo, "P.NUMPROVEEDOR, PT.NUMTIMBRADO")
        End Function
        ' The same, the stamp valid longest last (the screen shows the last row).
        Public Function CargarDetPcPROVEEDORTIMBRADO_BUSCAR(ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Object) As DataTable
            ' In an ascending SQL Server sort, NULL validities come first, so a stamp with no date
            ' sorts before dated ones.
            Return Timbrados("PT.CODPROVEEDOR = " & Cod(CODPROVEEDOR), EmpCodigo, "PT.FECHAVALIDEZ, PT.NUMTIMBRADO")
        End Function
        Friend Shared Function Timbrados(ByVal condicion As String, ByVal EmpCodigo As Long, ByVal orden As String) As DataTable
            ' The condition and order are pasted in as SQL text; the callers build them only from
            ' Cod numbers and fixed column names. ESTADOTIMBRADO 1 shows SI, and anything else,
            ' NULL included, shows NO.
            Return Tabla("SELECT PT.CODPROVEEDOR, PT.DESDENUMERO, PT.HASTANUMERO, PT.PUNTOEXPEDICION, PT.NUMTIMBRADO, ISNULL(CONVERT(VARCHAR(10), PT.FECHAVALIDEZ, 103), '') AS FECHAVALIDEZ," & _
                " CASE PT.ESTADOTIMBRADO WHEN 1 THEN 'SI' ELSE 'NO' END AS ESTADOTIMBRADO, P.APELLIDO, RTRIM(P.NUMPROVEEDOR) AS NUMPROVEEDOR" & _
                " FROM PROVEEDORTIMBRADO PT INNER JOIN PROVEEDOR P ON P.CODPROVEEDOR = PT.CODPROVEEDOR WHERE " & condicion & " AND PT.CODEMPRESA = " & EmpCodigo & " ORDER BY " & orden)
        End Function
        ' One row per supplier and stamp: p3 the stamp, p4/p5 from/to, p7 point of issue, Fecha8 validity.
        Public Function InsertarPROVEEDORTIMBRADO(ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Object, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal UsuCodigo As Long, ByVal p7 As String, ByVal Fecha8 As String, ByVal activo As Long) As Boolean
            ' From and to numbers go through Num, so an empty box stores 0. If the supplier is not
            ' in the company, or it already has this trimmed stamp number, no row is selected and
            ' the result is False.
            Return Ejecutar("INSERT INTO PROVEEDORTIMBRADO (CODPROVEEDOR, NUMTIMBRADO, DESDENUMERO, HASTANUMERO, PUNTOEXPEDICION, FECHAVALIDEZ, ESTADOTIMBRADO, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " SELECT P.CODPROVEEDOR, " & Txt(p3.Trim) & ", " & Num(p4) & ", " & Num(p5) & ", " & Txt(p7.Trim) & ", " & Fec(Fecha8) & ", " & activo & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & _
                " FROM PROVEEDOR P WHERE P.CODPROVEEDOR = " & Cod(CODPROVEEDOR) & " AND P.CODEMPRESA = " & EmpCodigo & _
                " AND NOT EXISTS (SELECT 1 FROM PROVEEDORTIMBRADO WHERE CODPROVEEDOR = P.CODPROVEEDOR AND NUMTIMBRADO = " & Txt(p3.Trim) & " AND CODEMPRESA = " & EmpCodigo & ")")
        End Function
        Public Function ModificarPROVEEDORTIMBRADO(ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Object, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String, ByVal UsuCodigo As Long, ByVal p7 As String, ByVal Fecha8 As String, ByVal activo As Long) As Boolean
            ' Supplier and stamp number form the key, so a stamp's number cannot be changed here.
            ' Only its other columns are rewritten.
            Return Ejecutar("UPDATE PROVEEDORTIMBRADO SET DESDENUMERO = " & Num(p4) & ", HASTANUMERO = " & Num(p5) & ", PUNTOEXPEDICION = " & Txt(p7.Trim) & ", FECHAVALIDEZ = " & Fec(Fecha8) & _
                ", ESTADOTIMBRADO = " & activo & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODPROVEEDOR = " & Cod(CODPROVEEDOR) & " AND NUMTIMBRADO = " & Txt(p3.Trim) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function EliminarPROVEEDORTIMBRADO(ByVal EmpCodigo As Long, ByVal CODPROVEEDOR As Object, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal p5 As String, ByVal p6 As String, ByVal Fecha7 As String, ByVal p8 As String) As Boolean
            ' The deletion runs first, and the audit line is written only when a row was actually
            ' removed.
            If Not Ejecutar("DELETE FROM PROVEEDORTIMBRADO WHERE CODPROVEEDOR = " & Cod(CODPROVEEDOR) & " AND NUMTIMBRADO = " & Txt(p3.Trim) & " AND CODEMPRESA = " & EmpCodigo) Then Return False
            ' The audit text is built from the values the caller passes, not re-read from the
            ' deleted row.
            Auditar(UsuCodigo, "PROVEEDOR TIMBRADO", "Proveedor " & Cod(CODPROVEEDOR) & " timbrado " & p3.Trim & " del " & p5 & " al " & p6 & " punto " & p8 & " validez " & Fecha7, EmpCodigo)
            Return True
        End Function
#End Region

#Region "Rangos activos"
        Public Function CargarDetPcRANGOSACTIVOS(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object) As DataTable
            ' This lists every range of one branch, ordered by CODRANGO.
            Return Rangos("RA.CODSUCURSAL = " & Cod(CODSUCURSAL), EmpCodigo)
        End Function
        ' The search hands back a range (CODRANGO).
        Public Function CargarDetPcRANGOSACTIVOS_BUSCAR(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object) As DataTable
            ' The value named CODSUCURSAL is compared with CODRANGO, so at most the ranges with
            ' that code come back.
            Return Rangos("RA.CODRANGO = " & Cod(CODSUCURSAL), EmpCodigo)
        End Function
        Friend Shared Function Rangos(ByVal condicion As String, ByVal EmpCodigo As Long) As DataTable
            ' Both joins are inner joins, so a range whose branch or voucher type is missing is
            ' not listed. ACTIVO 1 shows SI, and anything else shows NO.
            Return Tabla("SELECT T.NUMTIPOCOMPRO AS Numtipocompro, RA.RANGO1 AS Rango1, RA.RANGO2 AS Rango2, RA.ULTIMO AS Ultimo, ISNULL(RA.IMPRESORA, '') AS Impresora," & _
                " ISNULL(RA.PUNTOEXPEDICION, '') AS PUNTOEXPEDICION, ISNULL(RA.NROTIMBRADO, '') AS NROTIMBRADO," & _
                " ISNULL(CONVERT(VARCHAR(10), RA.FECHAINICIOVALIDEZ, 103), '') AS FECHAINICIOVALIDEZ, ISNULL(CONVERT(VARCHAR(10), RA.FECHAVALIDEZ, 103), '') AS FECHAVALIDEZ," & _
                " CASE RA.ACTIVO WHEN 1 THEN 'SI' ELSE 'NO' END AS ACTIVO, S.DESSUCURSAL AS DESCSUCURSAL, S.NUMSUCURSAL, RA.CODCOMPROBANTE, RA.CODRANGO, T.DESCOMPROBANTE" & _
                " FROM RANGOSACTIVOS RA INNER JOIN SUCURSAL S ON S.CODSUCURSAL = RA.CODSUCURSAL INNER JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = RA.CODCOMPROBANTE" & _
                " WHERE " & condicion & " AND RA.CODEMPRESA = " & EmpCodigo & " ORDER BY RA.CODRANGO")
        End Function
        ' p3 CODCOMPROBANTE, p4/p5 from/to, p6 last used, p7 printer, p9 point of issue, p10 stamp,
        ' Fecha11 end and Fecha14 start of validity; p13 is the voucher's description.
        Public Function InsertarRANGOSACTIVOS(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal p3 As Object, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal UsuCodigo As Long, ByVal p9 As String, ByVal p10 As String, ByVal Fecha11 As String, ByVal activo As Long, ByVal p13 As String, ByVal Fecha14 As String) As Boolean
            ' Both a branch and a voucher type are required. A code that reads as 0 returns False.
            If Cod(CODSUCURSAL) = 0 OrElse Cod(p3) = 0 Then Return False
            ' An aggregate with no GROUP BY always gives one row, so exactly one row is inserted
            ' even into an empty table. CODRANGO is the largest code in the whole table plus one:
            ' 7 gives 8, and an empty table gives ISNULL 0 + 1 = 1. Fecha14 is written as the
            ' start of validity and Fecha11 as the end.
            Return Ejecutar("INSERT INTO RANGOSACTIVOS (CODRANGO, CODSUCURSAL, CODCOMPROBANTE, RANGO1, RANGO2, ULTIMO, IMPRESORA, PUNTOEXPEDICION, NROTIMBRADO, FECHAINICIOVALIDEZ, FECHAVALIDEZ, ACTIVO, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " SELECT ISNULL(MAX(CODRANGO), 0) + 1, " & Cod(CODSUCURSAL) & ", " & Cod(p3) & ", " & Num(p4) & ", " & Num(p5) & ", " & Num(p6) & ", " & Txt(p7) & ", " & Txt(p9.Trim) & ", " & Txt(p10.Trim) & ", " & _
                Fec(Fecha14) & ", " & Fec(Fecha11) & ", " & activo & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & " FROM RANGOSACTIVOS")
        End Function
        Public Function ModificarRANGOSACTIVOS(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal p3 As Object, ByVal p4 As String, ByVal p5 As String, ByVal p6 As String, ByVal p7 As String, ByVal UsuCodigo As Long, ByVal p9 As String, ByVal p10 As String, ByVal Fecha11 As String, ByVal activo As Long, ByVal CODRANGO As Long, ByVal p14 As String, ByVal Fecha15 As String) As Boolean
            If Cod(CODSUCURSAL) = 0 OrElse Cod(p3) = 0 Then Return False
            ' The range is found by CODRANGO and company alone, so its branch and voucher type can
            ' be moved. Fecha15 is the start and Fecha11 the end.
            Return Ejecutar("UPDATE RANGOSACTIVOS SET CODSUCURSAL = " & Cod(CODSUCURSAL) & ", CODCOMPROBANTE = " & Cod(p3) & ", RANGO1 = " & Num(p4) & ", RANGO2 = " & Num(p5) & ", ULTIMO = " & Num(p6) & _
                ", IMPRESORA = " & Txt(p7) & ", PUNTOEXPEDICION = " & Txt(p9.Trim) & ", NROTIMBRADO = " & Txt(p10.Trim) & ", FECHAINICIOVALIDEZ = " & Fec(Fecha15) & ", FECHAVALIDEZ = " & Fec(Fecha11) & _
                ", ACTIVO = " & activo & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODRANGO = " & CODRANGO & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function EliminarRANGOSACTIVOS(ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal p3 As Object, ByVal CODRANGO As Long, ByVal p5 As String, ByVal UsuCodigo As Long, ByVal p7 As String, ByVal p8 As String, ByVal Fecha9 As String, ByVal Fecha10 As String) As Boolean
            ' The range is found by its code. The audit line follows only if a row was removed.
            If Not Ejecutar("DELETE FROM RANGOSACTIVOS WHERE CODRANGO = " & CODRANGO & " AND CODEMPRESA = " & EmpCodigo) Then Return False
            Auditar(UsuCodigo, "RANGOS ACTIVOS", "Sucursal " & Cod(CODSUCURSAL) & " " & p5 & " del " & p7 & " al " & p8 & " vigencia " & Fecha10 & " - " & Fecha9, EmpCodigo)
            Return True
        End Function
#End Region

        Private Shared Sub Auditar(ByVal UsuCodigo As Long, ByVal modulo As String, ByVal descripcion As String, ByVal EmpCodigo As Long)
            Dim a As New SentAuditoria.Auditoria
            ' Left caps the text at 255 characters. The branch recorded is the one
            ' Stock.Principal.SucCodigo holds, not the deleted row's.
            a.Insertar(UsuCodigo, modulo, "ELIMINAR", Left(descripcion, 255), Stock.Principal.SucCodigo, EmpCodigo)
        End Sub
    End Class
End Namespace
