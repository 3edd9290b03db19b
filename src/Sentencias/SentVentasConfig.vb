Imports SentCatalogo

Namespace Global.SentVentasConfig
    ''' <summary>
    ''' The stock configuration of the company (VENTASCONFIG, one row), which
    ''' Principal.CargarVentasConfig reads at the start. SIMCARD, TARJETAS and ESN are CODLINEA;
    ''' CARGA and MANOOBRA CODPRODUCTO; CLIENTES the general customer; RANGOCOMPROBANTE and
    ''' RANGOTICKET CODCOMPROBANTE. Dates travel as dd/MM/yyyy text and the screen gets numbers as
    ''' text too, into which any box still bound to them can be written back when it closes.
    ''' </summary>
    Public Class SentVentasConfig
        ''' <summary>
        ''' Lists the company's configuration codes in ascending order; with Insertar refusing a
        ''' second row per company, this normally yields at most one code.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Tabla("SELECT CODCONFIG AS CodConfig FROM VENTASCONFIG WHERE CODEMPRESA = " & EmpCodigo & " ORDER BY CODCONFIG")
        End Function
        Public Function DsRecorrerDescripcion(ByVal p1 As Long, ByVal EmpCodigo As Long) As DataTable
            ' The thirteen settings go through Texto and come back as VARCHAR(30) text; the LEFT
            ' JOIN keeps the row when CLIENTES matches no customer, giving '' for NUMCLIENTE and
            ' DESCRIPCIONCLIENTE; style 103 gives dd/MM/yyyy, and only FECHAVALIDEZ turns NULL
            ' into '', while FECHADESDE and FECHAHASTA stay NULL.
            Return Tabla("SELECT " & Texto("V.SIMCARD SIMCARD, V.TARJETAS TARJETAS, V.ESN ESN, V.VENCIMIENTOFACTURA VencimientoFactura, V.PORCIENTODESCUENTO PorcientoDescuento," & _
                " V.CONTROLLIMITE Controllimite, V.MODIFICAPRECIO Modificaprecio, V.STOCKNEGATIVO Stocknegativo, V.CLIENTES CODCLIENTE, V.MANOOBRA MANOOBRA, V.CARGA CARGA," & _
                " V.RANGOCOMPROBANTE CODCOMPROBANTE, V.RANGOTICKET TICKET") & ", ISNULL(C.NUMCLIENTE, '') AS NUMCLIENTE, ISNULL(RTRIM(C.APELLIDO) + ' ' + RTRIM(ISNULL(C.NOMBRE, '')), '') AS DESCRIPCIONCLIENTE," & _
                " ISNULL(V.NROTIMBRADO, '') AS NROTIMBRADO, ISNULL(CONVERT(VARCHAR(10), V.FECHAVALIDEZ, 103), '') AS FECHAVALIDEZ," & _
                " CONVERT(VARCHAR(10), V.FECHADESDE, 103) AS FECHADESDE, CONVERT(VARCHAR(10), V.FECHAHASTA, 103) AS FECHAHASTA" & _
                " FROM VENTASCONFIG V LEFT JOIN CLIENTES C ON C.CODCLIENTE = V.CLIENTES WHERE V.CODCONFIG = " & p1 & " AND V.CODEMPRESA = " & EmpCodigo)
        End Function
        ' "COLUMNA ALIAS, ..." as CONVERT(VARCHAR(30), COLUMNA) AS ALIAS, ...
        Private Shared Function Texto(ByVal columnas As String) As String
            ' Each comma-separated entry must be exactly "column alias" with no commas inside,
            ' e.g. "V.ESN ESN" becomes "CONVERT(VARCHAR(30), V.ESN) AS ESN"; an entry without a
            ' space has no second word and throws.
            Return String.Join(",", Array.ConvertAll(columnas.Split(","c), Function(c) "CONVERT(VARCHAR(30), " & c.Trim.Split(" "c)(0) & ") AS " & c.Trim.Split(" "c)(1)))
        End Function
        Public Function Eliminar(ByVal p1 As String) As Boolean
            ' Val reads only the leading number, so "12abc" deletes code 12 and non-numeric text
            ' becomes 0.
            Return Baja("VENTASCONFIG", "CODCONFIG = " & CLng(Val(p1)))
        End Function
        ''' <summary>The company's configuration; refused while it has one.</summary>
        Public Function Insertar(ByVal VencimientoFactura As String, ByVal Importe2 As String, ByVal Controllimite As String, ByVal modificarprecio As Integer, ByVal stocknegativo As Integer, ByVal SIMCARD As Long, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal CARGA As Long, ByVal CODCLIENTE As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p13 As Long, ByVal p14 As Long, ByVal p15 As Long, ByVal NROTIMBRADO As String, ByVal Fecha17 As String, ByVal p18 As Long, ByVal Fecha19 As String, ByVal Fecha20 As String) As Boolean
            ' The new CODCONFIG is the maximum over all companies plus one (empty table gives 1,
            ' maximum 4 gives 5); NOT EXISTS makes the SELECT produce no row when the company
            ' already has a configuration. CODCLIENTE goes to CLIENTES, p13 to MANOOBRA, p14 to
            ' RANGOCOMPROBANTE, p15 to RANGOTICKET, Fecha17 to FECHAVALIDEZ, Fecha19 and Fecha20
            ' to FECHADESDE and FECHAHASTA; INDOOR, OUTDOOR, SWITCH and ROUTER start at 0.
            Return Cambiar("INSERT INTO VENTASCONFIG (CODCONFIG, VENCIMIENTOFACTURA, PORCIENTODESCUENTO, CONTROLLIMITE, MODIFICAPRECIO, STOCKNEGATIVO, SIMCARD, TARJETAS, ESN, CLIENTES, CARGA, MANOOBRA," & _
                " RANGOCOMPROBANTE, RANGOTICKET, INDOOR, OUTDOOR, SWITCH, ROUTER, NROTIMBRADO, FECHAVALIDEZ, FECHADESDE, FECHAHASTA, CODUSUARIO, FECGRA, CODEMPRESA)" & _
                " SELECT M.N, " & CLng(Val(VencimientoFactura)) & ", " & Importe(Importe2) & ", " & CLng(Val(Controllimite)) & ", " & modificarprecio & ", " & stocknegativo & ", " & _
                SIMCARD & ", " & TARJETAS & ", " & ESN & ", " & CODCLIENTE & ", " & CARGA & ", " & p13 & ", " & p14 & ", " & p15 & ", 0, 0, 0, 0, " & Q(NROTIMBRADO) & ", " & _
                Fecha(Fecha17) & ", " & Fecha(Fecha19) & ", " & Fecha(Fecha20) & ", " & UsuCodigo & ", GETDATE(), " & EmpCodigo & _
                " FROM (SELECT ISNULL(MAX(CODCONFIG), 0) + 1 AS N FROM VENTASCONFIG) M WHERE NOT EXISTS (SELECT 1 FROM VENTASCONFIG WHERE CODEMPRESA = " & EmpCodigo & ")")
        End Function
        ''' <summary>
        ''' The parameter order differs from Insertar: CARGA comes before stocknegativo, and the
        ''' range parameters are p14 to p16.
        ''' </summary>
        Public Function Modificar(ByVal Tag As Long, ByVal VencimientoFactura As String, ByVal Importe3 As String, ByVal Controllimite As String, ByVal modificarprecio As Integer, ByVal SIMCARD As Long, ByVal TARJETAS As Long, ByVal ESN As Long, ByVal CARGA As Long, ByVal stocknegativo As Integer, ByVal CODCLIENTE As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal p14 As Long, ByVal p15 As Long, ByVal p16 As Long, ByVal NROTIMBRADO As String, ByVal Fecha18 As String, ByVal p19 As Long, ByVal Fecha20 As String, ByVal Fecha21 As String) As Boolean
            ' Tag is the CODCONFIG; the CODEMPRESA condition makes a code of another company match
            ' nothing. p14 sets MANOOBRA, p15 RANGOCOMPROBANTE, p16 RANGOTICKET, Fecha18
            ' FECHAVALIDEZ, Fecha20 FECHADESDE and Fecha21 FECHAHASTA; INDOOR to ROUTER keep their
            ' values.
            Return Cambio("VENTASCONFIG", "VENCIMIENTOFACTURA = " & CLng(Val(VencimientoFactura)) & ", PORCIENTODESCUENTO = " & Importe(Importe3) & ", CONTROLLIMITE = " & CLng(Val(Controllimite)) & _
                ", MODIFICAPRECIO = " & modificarprecio & ", STOCKNEGATIVO = " & stocknegativo & ", SIMCARD = " & SIMCARD & ", TARJETAS = " & TARJETAS & ", ESN = " & ESN & ", CARGA = " & CARGA & _
                ", CLIENTES = " & CODCLIENTE & ", MANOOBRA = " & p14 & ", RANGOCOMPROBANTE = " & p15 & ", RANGOTICKET = " & p16 & ", NROTIMBRADO = " & Q(NROTIMBRADO) & _
                ", FECHAVALIDEZ = " & Fecha(Fecha18) & ", FECHADESDE = " & Fecha(Fecha20) & ", FECHAHASTA = " & Fecha(Fecha21), "CODCONFIG = " & Tag & " AND CODEMPRESA = " & EmpCodigo, UsuCodigo)
        End Function
        ' A dd/MM/yyyy date as T-SQL; NULL when empty or not a date.
        Private Shared Function Fecha(ByVal texto As String) As String
            Dim d As Date
            ' The pattern accepts one- or two-digit day and month but only a four-digit year, so a
            ' two-digit year, an impossible day such as 31/2, or blank text gives NULL.
            If Not Date.TryParseExact(Global.Funcion.Cadenas.AllTrim(texto), "d/M/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return "NULL"
            ' Rewriting the parsed value with the invariant culture pads it, e.g. day 5 and month
            ' 3 become "05/03/" plus the year, and style 103 reads it as day first whatever the
            ' server's language.
            Return "CONVERT(DATETIME, '" & d.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) & "', 103)"
        End Function
    End Class
End Namespace
