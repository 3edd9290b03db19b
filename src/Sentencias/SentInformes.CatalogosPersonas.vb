' Report data for the screens of "Catálogos: personas y clasificación comercial". Each listing is
' one table in alphabetical order (tipo 0) or by number (tipo 1), of the company empCodigo.
Imports SentCatalogo

Namespace Global.SentInformes
    Partial Public Class Informes
        Public Function infChofer(ByVal tipo As Integer) As DataSet
            Return Listado("CHOFERES", "SELECT NUMCHOFER, DESCHOFER, NUMCEDULA FROM CHOFERES WHERE CODEMPRESA = " & empCodigo, "NUMCHOFER", "DESCHOFER", tipo)
        End Function
        Public Function infCobrador(ByVal tipo As Integer) As DataSet
            ' LEFT JOIN keeps collectors with no user, with DESUSUARIO ''; the column names handed
            ' to Listado carry the C. alias, as in the SELECT.
            Return Listado("COBRADOR", "SELECT C.NUMCOBRADOR, C.DESCOBRADOR, ISNULL(U.DESUSUARIO, '') AS DESUSUARIO, C.TIPO_TELEFONIA, C.TIPO_MASIVO FROM COBRADOR C " & _
                "LEFT JOIN USUARIO U ON U.CODUSUARIO = C.USUARIO WHERE C.CODEMPRESA = " & empCodigo, "C.NUMCOBRADOR", "C.DESCOBRADOR", tipo)
        End Function
        Public Function infEjecutivoCta(ByVal tipo As Integer) As DataSet
            Return Listado("EJECUTIVOCTA", "SELECT NUMEJECUTIVO, DESEJECUTIVO FROM EJECUTIVOCTA WHERE CODEMPRESA = " & empCodigo, "NUMEJECUTIVO", "DESEJECUTIVO", tipo)
        End Function
        ''' <summary>
        ''' The periods of every seller (tipo 0) or of CODVENDEDOR (tipo 1), by seller and date; with
        ''' Opcion1 (the screen's "Vigente" box) only the current ones.
        ''' </summary>
        Public Function infHistoricoVendedor(ByVal Opcion1 As Double, ByVal canDecimales As Integer, ByVal tipo As Integer, ByVal CODVENDEDOR As Long) As DataSet
            ' Built without Listado, so the order is fixed by seller name and then start date
            ' whatever tipo is. tipo 1 limits to CODVENDEDOR and any other value lists every
            ' seller; any nonzero Opcion1, e.g. 0.5, keeps only TIPO = 1 rows. Inner joins drop
            ' periods whose seller or type row is missing, dates are dd/mm/yyyy text from style
            ' 103, an open end date is '', and canDecimales is not used.
            Dim ds As DataSet = BD.ABD.Consulta("SELECT V.NUMVENDEDOR, V.DESVENDEDOR, T.NUMTIPOVENDEDOR, T.DESTIPOVENDEDOR, CONVERT(VARCHAR(10), H.FECHAVIGENCIADESDE, 103) AS FECHAVIGENCIADESDE, " & _
                "ISNULL(CONVERT(VARCHAR(10), H.FECHAVIGENCIAHASTA, 103), '') AS FECHAVIGENCIAHASTA, H.TIPO FROM HISTORICOVENDEDOR H INNER JOIN VENDEDOR V ON V.CODVENDEDOR = H.CODVENDEDOR " & _
                "INNER JOIN TIPOVENDEDOR T ON T.CODTIPOVENDEDOR = H.CODTIPOVENDEDOR WHERE H.CODEMPRESA = " & empCodigo & IIf(tipo = 1, " AND H.CODVENDEDOR = " & CODVENDEDOR, "") & _
                IIf(Opcion1 <> 0, " AND H.TIPO = 1", "") & " ORDER BY V.DESVENDEDOR, H.FECHAVIGENCIADESDE")
            ' The table is renamed in place on the DataSet that Consulta returned, without a copy,
            ' so the caller finds it as HISTORICOVENDEDOR.
            ds.Tables(0).TableName = "HISTORICOVENDEDOR"
            Return ds
        End Function
        ''' <summary>err is the report's title, given as the column TITULO.</summary>
        Public Function infLineaNegocio(ByVal tipo As Integer, ByVal err As String) As DataSet
            ' The title goes through Q and repeats on every row; the columns are renamed NUMLINEA
            ' and DESLINEA, while Listado gets the table's own column names.
            Return Listado("LINEANEGOCIO", "SELECT " & Q(err) & " AS TITULO, NUMLINEANEGOCIO AS NUMLINEA, DESLINEANEGOCIO AS DESLINEA FROM LINEANEGOCIO WHERE CODEMPRESA = " & empCodigo, "NUMLINEANEGOCIO", "DESLINEANEGOCIO", tipo)
        End Function
        Public Function infResponsableCompra(ByVal tipo As Integer) As DataSet
            Return Listado("RESPONSABLE", "SELECT NUMRESPONSABLE, DESRESPONSABLE FROM RESPONSABLE WHERE CODEMPRESA = " & empCodigo, "NUMRESPONSABLE", "DESRESPONSABLE", tipo)
        End Function
        Public Function infSupervisor(ByVal tipo As Integer) As DataSet
            ' The supervisor name lives in DESCRIPCION, shown as DESSUPERVISOR but handed to
            ' Listado under its real name; phone, cell and branch become '' when missing.
            Return Listado("SUPERVISORVENTA", "SELECT S.NUMSUPERVISOR, S.DESCRIPCION AS DESSUPERVISOR, ISNULL(S.TELEFONO, '') AS TELEFONO, ISNULL(S.CELULAR, '') AS CELULAR, ISNULL(SU.DESSUCURSAL, '') AS DESSUCURSAL, " & _
                "S.MAXIMO, S.MINIMO FROM SUPERVISORVENTA S LEFT JOIN SUCURSAL SU ON SU.CODSUCURSAL = S.CODSUCURSAL WHERE S.CODEMPRESA = " & empCodigo, "S.NUMSUPERVISOR", "S.DESCRIPCION", tipo)
        End Function
        Public Function infTipoCliente(ByVal tipo As Integer) As DataSet
            Return Listado("TIPOCLIENTE", "SELECT NUMTIPOCLIENTE, DESTIPOCLIENTE FROM TIPOCLIENTE WHERE CODEMPRESA = " & empCodigo, "NUMTIPOCLIENTE", "DESTIPOCLIENTE", tipo)
        End Function
        Public Function infTipoTransporte(ByVal tipo As Integer) As DataSet
            Return Listado("TIPOTRANSPORTE", "SELECT NUMTRANSPORTE, DESTRANSPORTE FROM TIPOTRANSPORTE WHERE CODEMPRESA = " & empCodigo, "NUMTRANSPORTE", "DESTRANSPORTE", tipo)
        End Function
        Public Function infTipoVendedor(ByVal tipo As Integer) As DataSet
            Return Listado("TIPOVENDEDOR", "SELECT NUMTIPOVENDEDOR, DESTIPOVENDEDOR FROM TIPOVENDEDOR WHERE CODEMPRESA = " & empCodigo, "NUMTIPOVENDEDOR", "DESTIPOVENDEDOR", tipo)
        End Function
        ''' <summary>p2 is the report's title, given as the column TITULO.</summary>
        Public Function infVendedor(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            ' Three LEFT JOINs keep sellers with no type, branch or supervisor, each shown as '';
            ' the branch is the one in CODSUCURSALPERTENECE.
            Return Listado("VENDEDOR", "SELECT " & Q(p2) & " AS TITULO, V.NUMVENDEDOR, V.DESVENDEDOR, ISNULL(V.TELEFONO, '') AS TELEFONO, ISNULL(V.CELULAR, '') AS CELULAR, ISNULL(T.DESTIPOVENDEDOR, '') AS DESTIPOVENDEDOR, " & _
                "ISNULL(S.DESSUCURSAL, '') AS DESSUCURSAL, ISNULL(SV.DESCRIPCION, '') AS DESSUPERVISOR, V.ESTADO FROM VENDEDOR V LEFT JOIN TIPOVENDEDOR T ON T.CODTIPOVENDEDOR = V.CODTIPOVENDEDOR " & _
                "LEFT JOIN SUCURSAL S ON S.CODSUCURSAL = V.CODSUCURSALPERTENECE LEFT JOIN SUPERVISORVENTA SV ON SV.CODSUPERVISOR = V.CODSUPERVISOR WHERE V.CODEMPRESA = " & empCodigo, "V.NUMVENDEDOR", "V.DESVENDEDOR", tipo)
        End Function
    End Class
End Namespace
