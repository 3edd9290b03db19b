Namespace Global.SentIventario
    Public Class Inventario
        Public Function CargarDsn(ByVal p1 As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarSimCard(ByVal p1 As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CargarTpy(ByVal p1 As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function CierreInventarioGeneral(ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p3 As Object, ByVal Fecha4 As String, ByVal p5 As Integer) As Long
            Throw New NotImplementedException()
        End Function
        Public Function CierreInventarioParcial(ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p3 As Integer, ByVal Fecha4 As String, ByVal p5 As Integer) As Long
            Throw New NotImplementedException()
        End Function
        Public Function drDetalle(ByVal CODINVENTARIO As Double) As SqlClient.SqlDataReader
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODINVENTARIO As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function eliminar(ByVal CODINVENTARIO As Double, ByVal CODSUCURSAL As Object, ByVal detInventario As DataTable, ByVal TIPOINVENTARIO As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal CODCOMPROBANTE As Object, ByVal CODMONEDA As Object, ByVal NUMINVENTARIO As String, ByVal Importe10 As String, ByVal Importe11 As String, ByVal Fecha12 As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Insertar(ByVal CODMONEDA As Object, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal CODCOMPROBANTE As Object, ByVal NUMINVENTARIO As String, ByVal Fecha7 As String, ByVal ESTADO As String, ByVal Importe9 As String, ByVal Importe10 As String, ByVal TIPOINVENTARIO As String, ByVal detInventario As DataTable, ByVal IpMaquina As String, ByVal detDsn As DataTable, ByVal detSimcard As DataTable, ByVal detTarjetas As DataTable) As Long
            Throw New NotImplementedException()
        End Function
        ' One line of a migrated inventory (inventariomigr): product p2 counted p4 at cost p3, lot p5 (0: none).
        Public Function InsertarDetalle(ByVal CodInventario As Long, ByVal p2 As Long, ByVal p3 As Decimal, ByVal p4 As Long, ByVal p5 As Long) As Boolean
            Dim costo = p3.ToString(Globalization.CultureInfo.InvariantCulture)
            Return SentOTTelecel.Planilla.Lote("INSERT INTO INVENTARIODETALLE (CODINVENTARIO, LINEA, CODPRODUCTO, CANTIDAD, COSTOULTIMO, COSTOPROMEDIO, LOTE, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " SELECT " & CodInventario & ", ISNULL(MAX(D.LINEA), 0) + 1, " & p2 & ", " & p4 & ", " & costo & ", " & costo & ", " & If(p5 > 0, "'" & p5 & "'", "NULL") & _
                ", I.CODUSUARIO, GETDATE(), I.CODEMPRESA FROM INVENTARIO I LEFT OUTER JOIN INVENTARIODETALLE D ON D.CODINVENTARIO = I.CODINVENTARIO" & _
                " WHERE I.CODINVENTARIO = " & CodInventario & " GROUP BY I.CODUSUARIO, I.CODEMPRESA")
        End Function
        ' The header of a migrated inventory, dated today, open, in the main currency: its CODINVENTARIO (also its number), 0 when it fails.
        Public Function InsertarMigra(ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal CodSucursal As Long, ByVal p4 As Long) As Long
            Dim cod = Funcion.Funcion.Maximo("CODINVENTARIO", "INVENTARIO") + 1
            If Not SentOTTelecel.Planilla.Lote("INSERT INTO INVENTARIO (CODINVENTARIO, NUMINVENTARIO, CODSUCURSAL, CODCOMPROBANTE, CODMONEDA, COTIZACION1, COTIZACION2, FECHAINVENTARIO, ESTADO, TIPOINVENTARIO, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " VALUES (" & cod & ", '" & cod & "', " & CodSucursal & ", " & p4 & ", (SELECT MIN(M.CODMONEDA) FROM MONEDA M INNER JOIN CONFIGURACION C ON C.MONEDA1 = M.NUMMONEDA AND C.CODEMPRESA = M.CODEMPRESA WHERE M.CODEMPRESA = " & EmpCodigo & ")," & _
                " 1, 1, CONVERT(DATETIME, CONVERT(VARCHAR(10), GETDATE(), 103), 103), 0, 1, " & UsuCodigo & ", GETDATE(), " & EmpCodigo & ")") Then Return 0
            Return cod
        End Function
        Public Function Productos_Datos(ByVal cod As Long, ByVal EmpCodigo As Long, ByVal CODSUCURSAL As Object, ByVal tipocliente As Long, ByVal CODMONEDA As Object) As DataTable
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
