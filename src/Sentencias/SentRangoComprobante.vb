Namespace Global.SentRangoComprobante
    ''' <summary>
    ''' The machines (PC: IP per branch) whose voucher ranges are kept in DETPC, the suppliers'
    ''' stamps (PROVEEDORTIMBRADO) and the branch ranges in force (RANGOSACTIVOS). Codes that come
    ''' from a box's Tag may be Nothing or text: they are read with Val.
    ''' </summary>
    Public Class RangoComprobante
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Tabla("SELECT IP, CODSUCURSAL FROM PC WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODSUCURSAL, IP")
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODSUCURSAL As Object, ByVal IP As Object, ByVal EmpCodigo As Long) As DataTable
            Return Tabla("SELECT P.IP, P.NOMBRE, P.DESCRIPCION, S.NUMSUCURSAL, S.DESSUCURSAL FROM PC P INNER JOIN SUCURSAL S ON S.CODSUCURSAL = P.CODSUCURSAL" & _
                " WHERE P.CODSUCURSAL = " & Cod(CODSUCURSAL) & " AND P.IP = " & Txt(IP) & " AND P.CODEMPRESA = " & EmpCodigo)
        End Function
        ' A machine is new in its branch; the branch must exist.
        Public Function Insertar(ByVal IP As String, ByVal DESCRIPCION As String, ByVal NOMBRE As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object) As Boolean
            If Cod(CODSUCURSAL) = 0 OrElse IP.Trim = "" Then Return False
            ' The INSERT takes its row from SUCURSAL. If the branch is not in this company, the
            ' SELECT yields nothing, no row is affected and Ejecutar gives False. The NOT EXISTS
            ' makes a repeated IP in that branch end the same way, so the caller cannot tell the
            ' two cases apart.
            Return Ejecutar("INSERT INTO PC (IP, NOMBRE, DESCRIPCION, CODSUCURSAL, CODUSUARIO, FECGRA, CODEMPRESA) SELECT " & Txt(IP.Trim) & ", " & Txt(NOMBRE) & ", " & Txt(DESCRIPCION) & ", " & _
                "S.CODSUCURSAL, " & UsuCodigo & ", GETDATE(), " & EmpCodigo & " FROM SUCURSAL S WHERE S.CODSUCURSAL = " & Cod(CODSUCURSAL) & " AND S.CODEMPRESA = " & EmpCodigo & _
                " AND NOT EXISTS (SELECT 1 FROM PC WHERE IP = " & Txt(IP.Trim) & " AND CODSUCURSAL = S.CODSUCURSAL AND CODEMPRESA = " & EmpCodigo & ")")
        End Function
        Public Function Modificar(ByVal IP As String, ByVal NOMBRE As String, ByVal DESCRIPCION As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object) As Boolean
            ' Only the name, the description and the audit columns change, because IP and branch
            ' are the key. If no row matches, zero rows are affected and the result is False.
            Return Ejecutar("UPDATE PC SET NOMBRE = " & Txt(NOMBRE) & ", DESCRIPCION = " & Txt(DESCRIPCION) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE()" & _
                " WHERE IP = " & Txt(IP.Trim) & " AND CODSUCURSAL = " & Cod(CODSUCURSAL) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ' Only a machine without voucher ranges left goes.
        Public Function Eliminar(ByVal IP As String, ByVal EmpCodigo As Long) As Boolean
            ' The subquery is tied to each PC row's IP, branch and company. The outer filter is IP
            ' and company only, so one IP in several branches is tested branch by branch: branches
            ' without DETPC rows lose the machine, the others keep it. The result is True if any
            ' row went.
            Return Ejecutar("DELETE FROM PC WHERE IP = " & Txt(IP.Trim) & " AND CODEMPRESA = " & EmpCodigo & _
                " AND NOT EXISTS (SELECT 1 FROM DETPC D WHERE D.IP = PC.IP AND D.CODSUCURSAL = PC.CODSUCURSAL AND D.CODEMPRESA = PC.CODEMPRESA)")
        End Function

        Public Function DsRecorrerCodigoPROVEEDORTIMBRADO(ByVal EmpCodigo As Long) As DataTable
            ' DISTINCT is needed because a supplier has one row per stamp. The list holds only
            ' suppliers with at least one stamp.
            Return Tabla("SELECT DISTINCT CODPROVEEDOR FROM PROVEEDORTIMBRADO WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODPROVEEDOR")
        End Function
        Public Function recorrer_PROVEEDORTIMBRADO(ByVal EmpCodigo As Long) As DataTable
            Return DsRecorrerCodigoPROVEEDORTIMBRADO(EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcionPROVEEDORTIMBRADO(ByVal CODPROVEEDOR As Object, ByVal EmpCodigo As Long) As DataTable
            ' The supplier is read from PROVEEDOR itself, so it is found even with no stamps.
            ' RTRIM strips trailing blanks from its number for display.
            Return Tabla("SELECT CODPROVEEDOR, RTRIM(NUMPROVEEDOR) AS NUMPROVEEDOR, APELLIDO FROM PROVEEDOR WHERE CODPROVEEDOR = " & Cod(CODPROVEEDOR) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcionPROVEEDORTIMBRADO_BUSCAR(ByVal CODPROVEEDOR As Object, ByVal EmpCodigo As Long) As DataTable
            Return DsRecorrerDescripcionPROVEEDORTIMBRADO(CODPROVEEDOR, EmpCodigo)
        End Function

        Public Function DsRecorrerCodigoRANGOSACTIVOS(ByVal EmpCodigo As Long) As DataTable
            ' DISTINCT gives each branch once, however many ranges it holds.
            Return Tabla("SELECT DISTINCT CODSUCURSAL FROM RANGOSACTIVOS WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODSUCURSAL")
        End Function
        Public Function recorrer_RANGOSACTIVOS(ByVal EmpCodigo As Long) As DataTable
            Return DsRecorrerCodigoRANGOSACTIVOS(EmpCodigo)
        End Function
        Public Function DsRecorrerDescripcionRANGOSACTIVOS(ByVal CODSUCURSAL As Object, ByVal EmpCodigo As Long) As DataTable
            ' The branch is read from SUCURSAL directly, whether or not it has ranges.
            Return Tabla("SELECT CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL FROM SUCURSAL WHERE CODSUCURSAL = " & Cod(CODSUCURSAL) & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ' The search hands back a range (CODRANGO): its branch.
        Public Function DsRecorrerDescripcionRANGOSACTIVOS_BUSCAR(ByVal CODSUCURSAL As Object, ByVal EmpCodigo As Long) As DataTable
            ' The value that arrives as CODSUCURSAL is matched against RA.CODRANGO. The row
            ' returned carries the range's branch, in the same columns as
            ' DsRecorrerDescripcionRANGOSACTIVOS.
            Return Tabla("SELECT S.CODSUCURSAL, S.NUMSUCURSAL, S.DESSUCURSAL FROM RANGOSACTIVOS RA INNER JOIN SUCURSAL S ON S.CODSUCURSAL = RA.CODSUCURSAL" & _
                " WHERE RA.CODRANGO = " & Cod(CODSUCURSAL) & " AND RA.CODEMPRESA = " & EmpCodigo)
        End Function

        ' The rows behind the Primero button of both stamp screens: the stamps of the supplier and
        ' the ranges of the branch with that code, each with the other screen's columns empty.
        Public Function PANTALLA_RANGOS(ByVal CODPROVEEDOR As Object, ByVal EmpCodigo As Long) As DataTable
            ' The stamps come first, ordered by stamp number. Both helpers return a table named
            ' "Resultado", which the Merge below relies on.
            Dim t As DataTable = SentRangoComprobanteDetalle.SentRangoComprobanteDetalle.Timbrados("PT.CODPROVEEDOR = " & Cod(CODPROVEEDOR), EmpCodigo, "PT.NUMTIMBRADO")
            ' The tables have no primary key, so Merge appends the range rows. Columns only Rangos
            ' has are added to t. Shared names such as PUNTOEXPEDICION and FECHAVALIDEZ are filled
            ' from both sources.
            t.Merge(SentRangoComprobanteDetalle.SentRangoComprobanteDetalle.Rangos("RA.CODSUCURSAL = " & Cod(CODPROVEEDOR), EmpCodigo))
            ' After the merge, a stamp row has no range columns and a range row has no stamp
            ' columns. Those cells are DBNull and are filled below.
            For Each r As DataRow In t.Rows
                For Each c As DataColumn In t.Columns
                    ' Each DBNull becomes "" in a String column and 0 in any other, so the grid
                    ' never shows empty cells. All dates here already arrive as text.
                    If IsDBNull(r(c)) Then r(c) = If(c.DataType Is GetType(String), CObj(""), CObj(0))
                Next
            Next
            Return t
        End Function

#Region "Ayudas"
        Friend Shared Function Tabla(ByVal sql As String) As DataTable
            ' Consulta returns a DataSet and only its first table is kept. The fixed name lets
            ' PANTALLA_RANGOS merge results and lets grids find the table by name.
            Dim t As DataTable = BD.ABD.Consulta(sql).Tables(0)
            t.TableName = "Resultado"
            Return t
        End Function
        ''' <summary>True when the statement touched a row; an SQL error counts as none.</summary>
        Friend Shared Function Ejecutar(ByVal sql As String) As Boolean
            Try
                ' Rows affected greater than zero means success. The guarded INSERT ... SELECT
                ' statements therefore report "nothing written" as False.
                Return BD.ABD.Ejecutar(sql) > 0
            Catch ex As SqlClient.SqlException
                ' Only SqlException is caught and turned into False. Any other exception reaches
                ' the caller.
                Console.Error.WriteLine("RangoComprobante: " & ex.Message)
                Return False
            End Try
        End Function
        Friend Shared Function Cod(ByVal v As Object) As Long
            ' Appending "" turns Nothing into "". Val reads the leading number: "12" gives 12,
            ' "12abc" gives 12, "" or "abc" gives 0. CLng then rounds a fraction, so "3.6" gives
            ' 4.
            Return CLng(Val(v & ""))
        End Function
        Friend Shared Function Txt(ByVal v As Object) As String
            ' Single quotes are doubled, so O'Neil becomes 'O''Neil'. Nothing becomes ''.
            Return "'" & CStr(v & "").Replace("'", "''") & "'"
        End Function
        ''' <summary>A number typed in a box, 0 when empty.</summary>
        Friend Shared Function Num(ByVal v As Object) As String
            ' Val always takes the period as the decimal sign, so "1.5" gives 1.5 while "1,5"
            ' gives 1. The invariant culture prints "1.5" back, so the SQL always sees a period.
            ' An empty box gives "0".
            Return CDec(Val(CStr(v & "").Trim)).ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
        ''' <summary>A date typed dd/MM/yyyy, NULL when empty.</summary>
        Friend Shared Function Fec(ByVal v As Object) As String
            Dim s As String = CStr(v & "").Trim
            ' A box holding only its mask slashes and blanks counts as empty and is stored as
            ' NULL.
            If s.Replace("/", "").Trim = "" Then Return "NULL"
            ' Style 103 reads day first. Text that is not a valid date is not checked here; SQL
            ' Server's conversion error comes back through Ejecutar as False.
            Return "CONVERT(DATETIME, " & Txt(s) & ", 103)"
        End Function
#End Region
    End Class
End Namespace
