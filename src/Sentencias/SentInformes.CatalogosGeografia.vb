' Report data for the screens of "Catálogos: geografía, sucursales y monedas": the company's rows
' in alphabetical order (tipo 0) or by number (tipo 1: shorter numbers first), with the company.
Namespace Global.SentInformes
    Partial Public Class Informes
        ''' <summary>
        ''' tipo 1 sorts by length and then text, so numbers '2', '9', '10' come out in that order
        ''' rather than '10', '2', '9'; any other tipo sorts by description with the number breaking
        ''' ties. The leading space lets the result follow the WHERE directly.
        ''' </summary>
        Private Function Orden(ByVal tipo As Integer, ByVal numero As String, ByVal descripcion As String) As String
            Return " ORDER BY " & IIf(tipo = 1, "LEN(" & numero & "), " & numero, descripcion & ", " & numero)
        End Function
        Public Function infCiudad(ByVal tipo As Integer) As DataSet
            ' LEFT OUTER JOIN keeps cities with no department, whose number and description come
            ' back as ''.
            Return Datos("CIUDAD", "SELECT C.NUMCIUDAD, C.DESCIUDAD, ISNULL(D.NUMDEPARTAMENTO, '') AS NUMDEPARTAMENTO, ISNULL(D.DESDEPARTAMENTO, '') AS DESDEPARTAMENTO" & _
                " FROM CIUDAD C LEFT OUTER JOIN DEPARTAMENTO D ON D.CODDEPARTAMENTO = C.CODDEPARTAMENTO WHERE C.CODEMPRESA = " & empCodigo & Orden(tipo, "C.NUMCIUDAD", "C.DESCIUDAD"))
        End Function
        Public Function infDepartamento(ByVal tipo As Integer) As DataSet
            ' Departments with no country stay in, with empty country columns.
            Return Datos("DEPARTAMENTO", "SELECT D.NUMDEPARTAMENTO, D.DESDEPARTAMENTO, ISNULL(P.NUMPAIS, '') AS NUMPAIS, ISNULL(P.DESPAIS, '') AS DESPAIS" & _
                " FROM DEPARTAMENTO D LEFT OUTER JOIN PAIS P ON P.CODPAIS = D.CODPAIS WHERE D.CODEMPRESA = " & empCodigo & Orden(tipo, "D.NUMDEPARTAMENTO", "D.DESDEPARTAMENTO"))
        End Function
        Public Function infMoneda(ByVal tipo As Integer) As DataSet
            ' Currencies need no join; all five columns come straight from MONEDA.
            Return Datos("MONEDA", "SELECT NUMMONEDA, DESMONEDA, SIMBOLO, PRIORIDAD, DECIMALES FROM MONEDA WHERE CODEMPRESA = " & empCodigo & Orden(tipo, "NUMMONEDA", "DESMONEDA"))
        End Function
        Public Function infPais(ByVal tipo As Integer) As DataSet
            Return Datos("PAIS", "SELECT NUMPAIS, DESPAIS FROM PAIS WHERE CODEMPRESA = " & empCodigo & Orden(tipo, "NUMPAIS", "DESPAIS"))
        End Function
        ''' <summary>
        ''' The rates of the currencies and days that condicion ("AND M.NUMMONEDA >= '1' AND
        ''' C.FECHAMOVIMIENTO <= ...", on MONEDA M and COTIZACION C) lets through, by currency and
        ''' day; the bounds chosen (descriptions of the currencies, dates) go in each row.
        ''' </summary>
        Public Function InfRangoMonedaCotizacion(ByVal p1 As String, ByVal p2 As String, ByVal Fecha3 As String, ByVal Fecha4 As String, ByVal condicion As String) As DataSet
            ' q doubles single quotes and wraps the text in quotes, e.g. a'b becomes 'a''b', so
            ' each bound shows up as a literal column; a Nothing bound throws on Replace, and
            ' condicion is appended as given.
            Dim q = Function(s As String) "'" & s.Replace("'", "''") & "'"
            ' NUMMONEDA is ordered as text, so currency '10' sorts before '2'; condicion must
            ' begin with AND because it follows the company filter.
            Return Datos("COTIZACION", "SELECT " & q(p1) & " AS DESDEMONEDA, " & q(p2) & " AS HASTAMONEDA, " & q(Fecha3) & " AS DESDEFECHA, " & q(Fecha4) & " AS HASTAFECHA," & _
                " M.NUMMONEDA, M.DESMONEDA, M.SIMBOLO, C.FECHAMOVIMIENTO, C.VENTA, C.COBRO FROM COTIZACION C INNER JOIN MONEDA M ON M.CODMONEDA = C.CODMONEDA" & _
                " WHERE C.CODEMPRESA = " & empCodigo & " " & condicion & " ORDER BY M.NUMMONEDA, C.FECHAMOVIMIENTO")
        End Function
        Public Function infSucursal(ByVal tipo As Integer) As DataSet
            ' SUCURSAL is joined to itself as P to show the branch each one belongs to, '' when it
            ' belongs to none; ZONA is optional in the same way.
            Return Datos("SUCURSAL", "SELECT S.NUMSUCURSAL, S.DESSUCURSAL, S.DIRECCION, S.TELEFONO, ISNULL(Z.DESZONA, '') AS DESZONA, ISNULL(P.NUMSUCURSAL, '') AS NUMSUCURSALPERTENECE," & _
                " ISNULL(P.DESSUCURSAL, '') AS DESSUCURSALPERTENECE, S.ESTADO2, S.ESTADO3 FROM SUCURSAL S LEFT OUTER JOIN ZONA Z ON Z.CODZONA = S.CODZONA" & _
                " LEFT OUTER JOIN SUCURSAL P ON P.CODSUCURSAL = S.CODSUCURSALPERTENECE WHERE S.CODEMPRESA = " & empCodigo & Orden(tipo, "S.NUMSUCURSAL", "S.DESSUCURSAL"))
        End Function
        ''' <summary>orden: the screen's ORDER BY list, on NUMPRODUCTO/NUMSUCURSAL or ORDENPRODUCTO/ORDENSUCURSAL (the codes).</summary>
        Public Function infSucursalLimiteProd(ByVal orden As String) As DataSet
            ' A blank or all-space orden leaves out ORDER BY, so row order is up to the server,
            ' and a Nothing orden throws on Trim. Inner joins drop limits whose branch or product
            ' row is missing.
            Return Datos("SUCURSALLIMITEPROD", "SELECT S.NUMSUCURSAL, S.DESSUCURSAL, P.CODIGOBARRA AS NUMPRODUCTO, P.DESPRODUCTO, L.CANTIDADMAXIMA, S.CODSUCURSAL AS ORDENSUCURSAL, P.CODPRODUCTO AS ORDENPRODUCTO" & _
                " FROM SUCURSALLIMITEPROD L INNER JOIN SUCURSAL S ON S.CODSUCURSAL = L.CODSUCURSAL INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = L.CODPRODUCTO" & _
                " WHERE L.CODEMPRESA = " & empCodigo & IIf(orden.Trim = "", "", " ORDER BY " & orden))
        End Function
        Public Function infZona(ByVal tipo As Integer) As DataSet
            ' Zones with no city keep empty city columns.
            Return Datos("ZONA", "SELECT Z.NUMZONA, Z.DESZONA, ISNULL(C.NUMCIUDAD, '') AS NUMCIUDAD, ISNULL(C.DESCIUDAD, '') AS DESCIUDAD" & _
                " FROM ZONA Z LEFT OUTER JOIN CIUDAD C ON C.CODCIUDAD = Z.CODCIUDAD WHERE Z.CODEMPRESA = " & empCodigo & Orden(tipo, "Z.NUMZONA", "Z.DESZONA"))
        End Function
    End Class
End Namespace
