Namespace Global.SentOTTelecel
    ''' <summary>
    ''' Reads a sheet through Excel (CreateObject, as the screens list the sheets) into a table, as a
    ''' spreadsheet driver does: columns F1, F2, ... or named by the first row (titulos); an empty
    ''' cell is DBNull; a column whose values are all numbers, all dates or all booleans gets that
    ''' type, any other is text (numbers and dates written in the current culture). Trailing empty
    ''' rows are left out. An unreadable file or a missing sheet is reported and gives no rows.
    ''' </summary>
    Friend Module Planilla
        Function Leer(ByVal libro As String, ByVal hoja As String, ByVal rango As String, ByVal titulos As Boolean) As DataTable
            Dim dt As New DataTable, v As Object = Nothing, xl As Object = Nothing
            Try
                xl = CreateObject("Excel.Application")
                xl.DisplayAlerts = False
                Dim h As Object = xl.Workbooks.Open(libro).Worksheets(hoja)
                v = If(rango = "", h.UsedRange, h.Range(rango)).Value
            Catch ex As Exception
                MsgBox("No se pudo leer la hoja '" & hoja & "' de " & libro & ": " & ex.Message, MsgBoxStyle.Critical)
                Return dt
            Finally
                If xl IsNot Nothing Then xl.Quit()
            End Try
            Dim a As Array = TryCast(v, Array)
            If a Is Nothing Then a = New Object(0, 0) {{v}}
            Dim f0 = a.GetLowerBound(0), c0 = a.GetLowerBound(1), filas = a.GetUpperBound(0), cols = a.GetLength(1)
            While filas >= f0 AndAlso Vacia(a, filas, c0, cols) : filas -= 1 : End While
            Dim desde = If(titulos, f0 + 1, f0)
            For c As Integer = 0 To cols - 1
                Dim nombre = "F" & (c + 1), t As Type = Nothing
                If titulos AndAlso filas >= f0 AndAlso a.GetValue(f0, c0 + c) IsNot Nothing Then nombre = CStr(a.GetValue(f0, c0 + c)).Trim
                While dt.Columns.Contains(nombre) : nombre &= "_" : End While
                For r As Integer = desde To filas
                    Dim x = a.GetValue(r, c0 + c)
                    If x IsNot Nothing Then t = If(t Is Nothing OrElse t Is x.GetType, x.GetType, GetType(String))
                Next
                dt.Columns.Add(nombre, If(t, GetType(String)))
            Next
            For r As Integer = desde To filas
                Dim fila = dt.NewRow
                For c As Integer = 0 To cols - 1
                    Dim x = a.GetValue(r, c0 + c)
                    fila(c) = If(x Is Nothing, DBNull.Value, If(dt.Columns(c).DataType Is GetType(String), CStr(x), x))
                Next
                dt.Rows.Add(fila)
            Next
            Return dt
        End Function
        ''' <summary>Runs the statements in one transaction; False (and nothing done) when one fails.</summary>
        Function Lote(ByVal ParamArray sql() As String) As Boolean
            Using cn = BD.ABD.Conectar(), tr = cn.BeginTransaction()
                Try
                    For Each s As String In sql
                        Call New SqlClient.SqlCommand(s, cn, tr).ExecuteNonQuery()
                    Next
                    tr.Commit()
                    Return True
                Catch ex As Exception
                    Console.Error.WriteLine("Lote: " & ex.Message)
                    tr.Rollback()
                    Return False
                End Try
            End Using
        End Function
        ''' <summary>A date (or text in the current culture) as CONVERT(DATETIME, 'dd/MM/yyyy', 103); NULL when it is none.</summary>
        Function Fecha(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) OrElse Not IsDate(v) Then Return "NULL"
            Return "CONVERT(DATETIME, '" & CDate(v).ToString("dd/MM/yyyy") & "', 103)"
        End Function
        Function Texto(ByVal v As Object) As String
            Return "'" & (v & "").Replace("'", "''") & "'"
        End Function
        ''' <summary>A number (or text in the current culture, "1.500,5") in SQL form; 0 when it is none.</summary>
        Function Numero(ByVal v As Object) As String
            Dim d As Decimal
            If v Is Nothing OrElse IsDBNull(v) OrElse Not Decimal.TryParse(v & "", Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, d) Then Return "0"
            Return d.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
        Private Function Vacia(ByVal a As Array, ByVal r As Integer, ByVal c0 As Integer, ByVal cols As Integer) As Boolean
            For c As Integer = c0 To c0 + cols - 1
                If a.GetValue(r, c) IsNot Nothing AndAlso CStr(a.GetValue(r, c)).Trim <> "" Then Return False
            Next
            Return True
        End Function
    End Module
    Public Class Orden
        Public Function Desactivar(ByVal CODOPERACION As String, ByVal ANHO As Long, ByVal p3 As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal dtDetalle As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODOPERACION As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerDetalleDuplicados(ByVal p1 As Long) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsRecorrerFilas(ByVal CODOPERACION As Double, ByVal fechacomprobantesdesde As String, ByVal fechacomprobanteshasta As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsValidarparaEliminar(ByVal p1 As Double) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function DsVerifica(ByVal MES As String, ByVal ANHO As String, ByVal agecod As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function Eliminar(ByVal p1 As Double, ByVal dtDetalle As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Throw New NotImplementedException()
        End Function
        ''' <summary>The sheet hoja of the workbook libro, its first row naming the columns.</summary>
        Public Function Importar(ByVal libro As String, ByVal hoja As String, ByVal rango As String) As DataTable
            Return Planilla.Leer(libro, hoja, rango, True)
        End Function
        ''' <summary>The price sheet, every row as data (its first two rows hold the list names and titles).</summary>
        Public Function ImportarEXPRECIO(ByVal libro As String, ByVal hoja As String, ByVal rango As String) As DataTable
            Return Planilla.Leer(libro, hoja, rango, False)
        End Function
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal fechacomprobantesdesde As String, ByVal fechacomprobanteshasta As String) As Boolean
            Throw New NotImplementedException()
        End Function
        Public Function Modificar(ByVal CODOPERACION As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable) As Boolean
            Throw New NotImplementedException()
        End Function
    End Class
    ''' <summary>
    ''' The advances (adelantos) paid to agents: ADELANTOS holds one operation per sheet imported
    ''' (month, year, date), ADELANTOSDETALLE its lines, one per agent (AGECOD, the agent's number
    ''' NUMEROTOL in PROVEEDOR). ESTADO, ESTADOMINI and ESTADOGIRO (1/0) say how a line's payment was
    ''' authorized (bank debit, mini-load, remittance); ACTIVO is 1 until the operation is deactivated.
    ''' </summary>
    Public Class OrdenAdelantos
        Private Const Lineas As String = "SELECT CODOPERACION AS Codoperacion, CODSECUENCIA AS codsecuencia, ESTADO, ESTADOMINI, ESTADOGIRO, AGECOD AS agecod," & _
            " ISNULL(CEDULA, '') AS cedula, ISNULL(INTERB, '') AS interb, ISNULL(NROZONA, '') AS NROZONA, ISNULL(DESZONA, '') AS DESZONA," & _
            " ISNULL(AGENTE, '') AS agente, ISNULL(CONVERT(VARCHAR(10), FECHAADELANTO, 103), '') AS fechaAdelanto, ADELANTO AS adelanto," & _
            " ANHO AS anho, MES AS mes, ACTIVO AS activo FROM ADELANTOSDETALLE"

        Public Function Desactivar(ByVal CODOPERACION As String, ByVal ANHO As String, ByVal p3 As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal dtDetalle As DataTable) As Boolean
            Return Planilla.Lote("UPDATE ADELANTOSDETALLE SET ACTIVO = 0, CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODOPERACION = " & Val(CODOPERACION))
        End Function
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return BD.ABD.Consulta("SELECT CODOPERACION FROM ADELANTOS WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODOPERACION").Tables(0)
        End Function
        Public Function DsRecorrerDescripcion(ByVal CODOPERACION As Double) As DataTable
            Return BD.ABD.Consulta("SELECT CODOPERACION, MES, ANHO, CONVERT(VARCHAR(10), FECHAADELANTO, 103) AS fechaAdelanto FROM ADELANTOS WHERE CODOPERACION = " & CODOPERACION).Tables(0)
        End Function
        ''' <summary>Lines of agents paid more than once in the operation's month: the agent's other lines of that month.</summary>
        Public Function DsRecorrerDetalleDuplicados(ByVal CODOPERACION As Double) As DataTable
            Return BD.ABD.Consulta("SELECT D.CODOPERACION AS Codoperacion, D.AGECOD AS comprobantenro, CONVERT(VARCHAR(10), D.FECHAADELANTO, 103) AS Fecha_mov," & _
                " 'ADELANTO ' + ISNULL(D.AGENTE, '') AS tipo_mov, D.ADELANTO AS importeC, 0 AS importeD FROM ADELANTOSDETALLE D INNER JOIN ADELANTOS A ON A.CODOPERACION = " & CODOPERACION & _
                " WHERE D.MES = A.MES AND D.ANHO = A.ANHO AND D.AGECOD IN (SELECT X.AGECOD FROM ADELANTOSDETALLE X WHERE X.MES = A.MES AND X.ANHO = A.ANHO" & _
                " GROUP BY X.AGECOD HAVING COUNT(*) > 1) ORDER BY D.AGECOD, D.CODOPERACION").Tables(0)
        End Function
        Public Function DsRecorrerFilas(ByVal CODOPERACION As Double, ByVal fechaAdelanto As String) As DataTable
            Return BD.ABD.Consulta(Lineas & " WHERE CODOPERACION = " & CODOPERACION & " ORDER BY CODSECUENCIA").Tables(0)
        End Function
        ''' <summary>The lines already authorized for payment: an operation with any can't be deleted.</summary>
        Public Function DsValidarparaEliminar(ByVal CODOPERACION As Double) As DataTable
            Return BD.ABD.Consulta(Lineas & " WHERE CODOPERACION = " & CODOPERACION & " AND (ESTADO <> 0 OR ESTADOMINI <> 0 OR ESTADOGIRO <> 0)").Tables(0)
        End Function
        ''' <summary>The agent's advance of that day already recorded for the month.</summary>
        Public Function DsVerificaAdelanto(ByVal MES As String, ByVal ANHO As String, ByVal FechaAdelanto As Object, ByVal Agecod As Object) As DataTable
            Return BD.ABD.Consulta(Lineas & " WHERE MES = " & Val(MES) & " AND ANHO = " & Val(ANHO) & " AND FECHAADELANTO = " & Planilla.Fecha(FechaAdelanto) & _
                " AND AGECOD = " & Planilla.Texto(Agecod)).Tables(0)
        End Function
        Public Function Eliminar(ByVal CODOPERACION As Double, ByVal dtDetalle As DataTable, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            Return Planilla.Lote("DELETE FROM ADELANTOSDETALLE WHERE CODOPERACION = " & CODOPERACION, "DELETE FROM ADELANTOS WHERE CODOPERACION = " & CODOPERACION & " AND CODEMPRESA = " & EmpCodigo)
        End Function
        ''' <summary>A new operation (the highest CODOPERACION plus one) with the lines of dtDetalle.</summary>
        Public Function Insertar(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal fechaAdelanto As String) As Boolean
            Dim cod = Funcion.Funcion.Maximo("CODOPERACION", "ADELANTOS") + 1, sql As New List(Of String)
            sql.Add(Cabecera(cod, MES, ANHO, fechaAdelanto, UsuCodigo, EmpCodigo))
            For Each r As DataRow In dtDetalle.Rows
                If r.RowState <> DataRowState.Deleted Then sql.Add(Linea(cod, sql.Count, MES, ANHO, r("agecod"), r("cedula"), r("interb"), r("zona"), r("deszona"), r("agente"), r("adelanto"), r("fechaAdelanto"), UsuCodigo, EmpCodigo))
            Next
            Return Planilla.Lote(sql.ToArray)
        End Function
        ''' <summary>Copies agent a's line of the operation to the later operation pc of the same month.</summary>
        Public Function InsertarSubDetalle(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal CODOPERACION As String, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal a As String, ByVal pc As Long) As Boolean
            Return Planilla.Lote(Copia(pc, "(SELECT ISNULL(MAX(CODSECUENCIA), 0) FROM ADELANTOSDETALLE WHERE CODOPERACION = " & pc & ")", CODOPERACION, a, UsuCodigo))
        End Function
        ''' <summary>A new operation of the same month holding agent nuop's line of the operation.</summary>
        Public Function InsertarSubPlanilla(ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal CODOPERACION As String, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal nuop As String) As Boolean
            Dim cod = Funcion.Funcion.Maximo("CODOPERACION", "ADELANTOS") + 1
            Return Planilla.Lote("INSERT INTO ADELANTOS (CODOPERACION, MES, ANHO, FECHAADELANTO, FECHADESDE, FECHAHASTA, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " SELECT " & cod & ", MES, ANHO, FECHAADELANTO, " & Planilla.Fecha(Fecha7) & ", " & Planilla.Fecha(Fecha8) & ", " & UsuCodigo & ", GETDATE(), CODEMPRESA FROM ADELANTOS WHERE CODOPERACION = " & Val(CODOPERACION), _
                Copia(cod, "0", CODOPERACION, nuop, UsuCodigo))
        End Function
        ''' <summary>One line typed in by hand (agent, id, account, zone, zone name, name, amount) added to the operation.</summary>
        Public Function InsertarUnoAdelanto(ByVal CODOPERACION As Double, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal Fecha6 As String, ByVal Fecha7 As String, ByVal Fecha8 As String, ByVal dtDetalle As DataTable, ByVal p10 As String, ByVal p11 As String, ByVal p12 As String, ByVal p13 As String, ByVal p14 As String, ByVal p15 As String, ByVal Importe16 As String) As Boolean
            Dim sec = Funcion.Funcion.Maximo("CODSECUENCIA", "ADELANTOSDETALLE WHERE CODOPERACION = " & CODOPERACION) + 1
            If Funcion.Funcion.Maximo("CODOPERACION", "ADELANTOS WHERE CODOPERACION = " & CODOPERACION) = 0 Then
                Return Planilla.Lote(Cabecera(CODOPERACION, MES, ANHO, Fecha8, UsuCodigo, EmpCodigo), Linea(CODOPERACION, sec, MES, ANHO, p10, p11, p12, p13, p14, p15, Val(Importe16), Fecha8, UsuCodigo, EmpCodigo))
            End If
            Return Planilla.Lote(Linea(CODOPERACION, sec, MES, ANHO, p10, p11, p12, p13, p14, p15, Val(Importe16), Fecha8, UsuCodigo, EmpCodigo))
        End Function
        ''' <summary>Saves month and year, and the lines the user changed (ModificoUsuario "SI"): authorizations, amount, id and account.</summary>
        Public Function ModificarSoloMarcados(ByVal CODOPERACION As String, ByVal EmpCodigo As Long, ByVal UsuCodigo As Long, ByVal MES As String, ByVal ANHO As String, ByVal dtDetalle As DataTable) As Boolean
            Dim sql As New List(Of String)
            sql.Add("UPDATE ADELANTOS SET MES = " & Val(MES) & ", ANHO = " & Val(ANHO) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODOPERACION = " & Val(CODOPERACION))
            For Each r As DataRow In dtDetalle.Rows
                If r.RowState <> DataRowState.Deleted AndAlso r("ModificoUsuario") & "" = "SI" Then
                    sql.Add("UPDATE ADELANTOSDETALLE SET ESTADO = " & Bit(r("CONCILIAR")) & ", ESTADOMINI = " & Bit(r("minicarga")) & ", ESTADOGIRO = " & Bit(r("giros")) & _
                        ", ADELANTO = " & Planilla.Numero(r("adelanto")) & ", CEDULA = " & Planilla.Texto(r("cedula")) & ", INTERB = " & Planilla.Texto(r("interb")) & _
                        ", MES = " & Val(MES) & ", ANHO = " & Val(ANHO) & ", CODUSUARIO = " & UsuCodigo & ", FECGRA = GETDATE() WHERE CODOPERACION = " & Val(CODOPERACION) & " AND CODSECUENCIA = " & Val(r("codsecuencia") & ""))
                End If
            Next
            Return Planilla.Lote(sql.ToArray)
        End Function
        ''' <summary>False when the advance would take the agent's customer (CLIENTES.CODPROVEEDOR) past its credit limit (LIMCREDITO, 0: none).</summary>
        Public Function VerificarSaldoCliente(ByVal CodProveedorPDA As String, ByVal Adelanto As Object, ByVal EmpCodigo As Long) As Boolean
            Dim cliente = Funcion.Funcion.Validar_Tabla("CODCLIENTE", "CLIENTES", "CODPROVEEDOR", Val(CodProveedorPDA), EmpCodigo)
            Dim limite As Decimal = Funcion.Funcion.TraeImporte("LIMCREDITO", "CLIENTES", "CODCLIENTE", cliente, EmpCodigo)
            If limite <= 0 Then Return True
            Return Funcion.Funcion.TraeSaldoCliente(cliente, EmpCodigo, Now.ToString("dd/MM/yyyy")) + CDec(Planilla.Numero(Adelanto)) <= limite
        End Function

        Private Function Cabecera(ByVal cod As Object, ByVal mes As String, ByVal anho As String, ByVal fecha As Object, ByVal usuario As Long, ByVal empresa As Long) As String
            Return "INSERT INTO ADELANTOS (CODOPERACION, MES, ANHO, FECHAADELANTO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & cod & ", " & Val(mes) & ", " & Val(anho) & ", " & _
                Planilla.Fecha(fecha) & ", " & usuario & ", GETDATE(), " & empresa & ")"
        End Function
        Private Function Linea(ByVal cod As Object, ByVal sec As Integer, ByVal mes As String, ByVal anho As String, ByVal agecod As Object, ByVal cedula As Object, ByVal interb As Object, ByVal zona As Object, ByVal deszona As Object, ByVal agente As Object, ByVal adelanto As Object, ByVal fecha As Object, ByVal usuario As Long, ByVal empresa As Long) As String
            Return "INSERT INTO ADELANTOSDETALLE (CODOPERACION, CODSECUENCIA, AGECOD, CEDULA, INTERB, NROZONA, DESZONA, AGENTE, ADELANTO, FECHAADELANTO, ANHO, MES, ACTIVO, ESTADO, ESTADOMINI, ESTADOGIRO, CODUSUARIO, FECGRA, CODEMPRESA) VALUES (" & _
                cod & ", " & sec & ", " & Planilla.Texto(agecod) & ", " & Planilla.Texto(cedula) & ", " & Planilla.Texto(interb) & ", " & Planilla.Texto(zona) & ", " & Planilla.Texto(deszona) & ", " & _
                Planilla.Texto(agente) & ", " & Planilla.Numero(adelanto) & ", " & Planilla.Fecha(fecha) & ", " & Val(anho) & ", " & Val(mes) & ", 1, 0, 0, 0, " & usuario & ", GETDATE(), " & empresa & ")"
        End Function
        Private Function Copia(ByVal destino As Object, ByVal desde As String, ByVal origen As String, ByVal agecod As String, ByVal usuario As Long) As String
            Return "INSERT INTO ADELANTOSDETALLE (CODOPERACION, CODSECUENCIA, AGECOD, CEDULA, INTERB, NROZONA, DESZONA, AGENTE, ADELANTO, FECHAADELANTO, ANHO, MES, ACTIVO, ESTADO, ESTADOMINI, ESTADOGIRO, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " SELECT " & destino & ", " & desde & " + 1, AGECOD, CEDULA, INTERB, NROZONA, DESZONA, AGENTE, ADELANTO, FECHAADELANTO, ANHO, MES, 1, 0, 0, 0, " & usuario & ", GETDATE(), CODEMPRESA" & _
                " FROM ADELANTOSDETALLE WHERE CODOPERACION = " & Val(origen) & " AND AGECOD = " & Planilla.Texto(agecod)
        End Function
        Private Shared Function Bit(ByVal v As Object) As Integer
            Return If(Not IsDBNull(v) AndAlso CBool(v), 1, 0)
        End Function
    End Class
End Namespace
