Imports SentCatalogo

Namespace Global.SentVendedor
    ''' <summary>
    ''' Sellers: the seller and, for each code it keeps, the number and description of what the code
    ''' points to (type, branch, depot, system user, supervisor, collector, zone, eight circuits,
    ''' card scale, cost centre), under the names the screen binds. A code of 0 is kept as NULL.
    ''' </summary>
    Public Class SentVendedor
        ''' <summary>
        ''' This column list is shared by Insertar and Modificar, and its order must match the order
        ''' of the values given to Valores. Modificar pairs the i-th name with the i-th value, and
        ''' Insertar passes both lists side by side. A new column has to be added here and in both
        ''' value lists at the same position. The separator must stay exactly ", " because Modificar
        ''' splits on it.
        ''' </summary>
        Private Const Campos As String = "DIRECCION, TELEFONO, CELULAR, CODTIPOVENDEDOR, CODSUCURSALPERTENECE, CODSUCURSALPRODUCTO, USUARIO, CODSUPERVISOR, CODCOBRADOR, MAXIMO, MINIMO, CODZONA, " & _
            "PUNTOEXPEDISION, NROCELULAR, CODCIRCUITO, CODCIRCUITO2, CODCIRCUITO3, CODCIRCUITO4, CODCIRCUITO5, CODCIRCUITO6, CODCIRCUITO7, CODCIRCUITO8, ESTADO, CODESCALA, CODCENTRO"

        ''' <summary>
        ''' The seller codes of one company, taken through the shared Codigos lookup on VENDEDOR
        ''' keyed by CODVENDEDOR.
        ''' </summary>
        Public Function DsRecorrerCodigo(ByVal EmpCodigo As Long) As DataTable
            Return Codigos("VENDEDOR", "CODVENDEDOR", EmpCodigo)
        End Function

        Public Function DsRecorrerDescripcion(ByVal CODVENDEDOR As Long) As DataTable
            ' These are the plain fields. ISNULL turns a missing text into '' and a missing system
            ' user into 0, so the screen gets values instead of DBNull for them. MAXIMO, MINIMO
            ' and ESTADO come as stored.
            Dim s As String = "SELECT V.NUMVENDEDOR, V.DESVENDEDOR, ISNULL(V.DIRECCION, '') AS DIRECCION, ISNULL(V.TELEFONO, '') AS TELEFONO, ISNULL(V.CELULAR, '') AS CELULAR, " & _
                "ISNULL(V.USUARIO, 0) AS USUARIO, ISNULL(U.DESUSUARIO, '') AS DESUSUARIO, V.MAXIMO, V.MINIMO, ISNULL(V.PUNTOEXPEDISION, '') AS PUNTOEXPEDISION, " & _
                "ISNULL(V.NROCELULAR, '') AS NROCELULAR, V.ESTADO"
            ' U is joined on USUARIO to show the system user's description. Each Unir call below
            ' appends one LEFT JOIN to f and that join's three columns to s, so s and f always
            ' grow together.
            Dim f As String = " FROM VENDEDOR V LEFT JOIN USUARIO U ON U.CODUSUARIO = V.USUARIO"
            Unir(s, f, "TIPOVENDEDOR", "CODTIPOVENDEDOR", "NUMTIPOVENDEDOR", "DESTIPOVENDEDOR", "CODTIPOVENDEDOR", "TIPOVENDEDOR")
            Unir(s, f, "SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL", "CODSUCURSALPERTENECE", "SUCURSALPERTENECE")
            ' SUCURSAL is joined a second time. The alias is built from the seller's column
            ' (JCODSUCURSALPERTENECE, JCODSUCURSALPRODUCTO), which keeps the two joins apart.
            Unir(s, f, "SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "DESSUCURSAL", "CODSUCURSALPRODUCTO", "SUCURSALPRODUCTO")
            Unir(s, f, "SUPERVISORVENTA", "CODSUPERVISOR", "NUMSUPERVISOR", "DESCRIPCION", "CODSUPERVISOR", "SUPERVISOR")
            Unir(s, f, "COBRADOR", "CODCOBRADOR", "NUMCOBRADOR", "DESCOBRADOR", "CODCOBRADOR", "COBRADOR")
            Unir(s, f, "ZONA", "CODZONA", "NUMZONA", "DESZONA", "CODZONA", "ZONA")
            ' There are eight circuit columns. When i is 1, the names CODCIRCUITO and CIRCUITO are
            ' used unchanged. For other values the digit is appended: i = 3 gives column
            ' CODCIRCUITO3, alias JCODCIRCUITO3, and outputs NUMCIRCUITO3 and DESCIRCUITO3.
            For i As Integer = 1 To 8
                Unir(s, f, "CIRCUITO", "CODCIRCUITO", "NUMCIRCUITO", "DESCIRCUITO", "CODCIRCUITO" & IIf(i = 1, "", i), "CIRCUITO" & IIf(i = 1, "", i))
            Next
            Unir(s, f, "ESCALATARJETAS", "CODESCALA", "NUMESCALA", "DESESCALA", "CODESCALA", "ESCALA")
            Unir(s, f, "CENTROCOSTO", "CODCENTRO", "NUMCENTRO", "DESCENTRO", "CODCENTRO", "CENTRO")
            ' The WHERE clause is added after every join and filters by seller code only.
            Return Tabla(s & f & " WHERE V.CODVENDEDOR = " & CODVENDEDOR)
        End Function

        ''' <summary>Refused while a customer has the seller; the seller's type history goes with it.</summary>
        Public Function Eliminar(ByVal CODVENDEDOR As Long, ByVal NUMVENDEDOR As String, ByVal DESVENDEDOR As String, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long) As Boolean
            ' When Baja returns False the method stops here, so the history is cleared only after
            ' Baja has succeeded.
            If Not Baja("VENDEDOR", "CODVENDEDOR = " & CODVENDEDOR, "CLIENTES WHERE CODVENDEDOR = " & CODVENDEDOR) Then Return False
            ' The type history is removed in a separate statement. Its result is not read, so True
            ' comes back once Baja has succeeded.
            Cambiar("DELETE FROM HISTORICOVENDEDOR WHERE CODVENDEDOR = " & CODVENDEDOR)
            Return True
        End Function

        Public Function Insertar(ByVal NUMVENDEDOR As String, ByVal DESVENDEDOR As String, ByVal DIRECCION As String, ByVal TELEFONO As String, ByVal CELULAR As String, ByVal CODTIPOVENDEDOR As Long, ByVal CODSUCURSALPERTENECE As Long, ByVal CODSUCURSALPRODUCTO As Long, ByVal USUARIO As Long, ByVal CODSUPERVISOR As Long, ByVal CODCOBRADOR As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal MAXIMO As String, ByVal MINIMO As String, ByVal CODZONA As Long, ByVal PUNTOEXPEDISION As String, ByVal NROCELULAR As String, ByVal CODCIRCUITO As Long, ByVal CODCIRCUITO2 As Long, ByVal CODCIRCUITO3 As Long, ByVal CODCIRCUITO4 As Long, ByVal CODCIRCUITO5 As Long, ByVal CODCIRCUITO6 As Long, ByVal CODCIRCUITO7 As Long, ByVal CODCIRCUITO8 As Long, ByVal ESTADO As Boolean, ByVal CODESCALA As Long, ByVal CODCENTRO As Long) As Boolean
            ' The values are listed in exactly the order of "DESVENDEDOR, " & Campos and joined
            ' with ", " into one VALUES text. MAXIMO and MINIMO arrive as text and pass through
            ' Val and CDec, so Valores writes them as decimals: "1500.5" gives 1500.5, and text
            ' with no leading number gives 0.
            Return Alta("VENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", NUMVENDEDOR, "DESVENDEDOR, " & Campos, String.Join(", ", Valores(DESVENDEDOR, DIRECCION, TELEFONO, CELULAR, CODTIPOVENDEDOR, CODSUCURSALPERTENECE, CODSUCURSALPRODUCTO, _
                USUARIO, CODSUPERVISOR, CODCOBRADOR, CDec(Val(MAXIMO)), CDec(Val(MINIMO)), CODZONA, PUNTOEXPEDISION, NROCELULAR, CODCIRCUITO, CODCIRCUITO2, CODCIRCUITO3, CODCIRCUITO4, CODCIRCUITO5, CODCIRCUITO6, CODCIRCUITO7, CODCIRCUITO8, ESTADO, CODESCALA, CODCENTRO)), UsuCodigo, EmpCodigo)
        End Function

        Public Function Modificar(ByVal CODVENDEDOR As Long, ByVal NUMVENDEDOR As String, ByVal DESVENDEDOR As String, ByVal DIRECCION As String, ByVal TELEFONO As String, ByVal CELULAR As String, ByVal CODTIPOVENDEDOR As Long, ByVal CODSUCURSALPERTENECE As Long, ByVal CODSUCURSALPRODUCTO As Long, ByVal USUARIO As Long, ByVal CODSUPERVISOR As Long, ByVal CODCOBRADOR As Long, ByVal UsuCodigo As Long, ByVal EmpCodigo As Long, ByVal MAXIMO As String, ByVal MINIMO As String, ByVal CODZONA As Long, ByVal PUNTOEXPEDISION As String, ByVal NROCELULAR As String, ByVal CODCIRCUITO As Long, ByVal CODCIRCUITO2 As Long, ByVal CODCIRCUITO3 As Long, ByVal CODCIRCUITO4 As Long, ByVal CODCIRCUITO5 As Long, ByVal CODCIRCUITO6 As Long, ByVal CODCIRCUITO7 As Long, ByVal CODCIRCUITO8 As Long, ByVal ESTADO As Boolean, ByVal CODESCALA As Long, ByVal CODCENTRO As Long) As Boolean
            Dim v() As String = Valores(DESVENDEDOR, DIRECCION, TELEFONO, CELULAR, CODTIPOVENDEDOR, CODSUCURSALPERTENECE, CODSUCURSALPRODUCTO, USUARIO, CODSUPERVISOR, CODCOBRADOR, CDec(Val(MAXIMO)), CDec(Val(MINIMO)), CODZONA, _
                PUNTOEXPEDISION, NROCELULAR, CODCIRCUITO, CODCIRCUITO2, CODCIRCUITO3, CODCIRCUITO4, CODCIRCUITO5, CODCIRCUITO6, CODCIRCUITO7, CODCIRCUITO8, ESTADO, CODESCALA, CODCENTRO)
            ' The column names come from splitting on ", " exactly. c(i) then lines up with v(i),
            ' because both follow the order of DESVENDEDOR and Campos.
            Dim c() As String = ("DESVENDEDOR, " & Campos).Split(New String() {", "}, StringSplitOptions.None)
            Dim s As String = ""
            ' This builds "DESVENDEDOR = 'x', DIRECCION = 'y', ..." with no leading comma. A code
            ' of 0 yields, for example, "CODZONA = NULL", which clears the reference.
            For i As Integer = 0 To c.Length - 1
                s &= IIf(i = 0, "", ", ") & c(i) & " = " & v(i)
            Next
            ' Only the seller code limits the update. UsuCodigo is passed along to Cambio.
            Return Cambio("VENDEDOR", s, "CODVENDEDOR = " & CODVENDEDOR, UsuCodigo)
        End Function

        ''' <summary>The values as literals, in the order of DESVENDEDOR and Campos: texts quoted, amounts in SQL form, codes (Long) with 0 as NULL, ESTADO as 1/0.</summary>
        Private Function Valores(ByVal ParamArray v() As Object) As String()
            ' The type tests run in the order Boolean, Decimal, Long, and any other type falls
            ' through to Q. So 5L gives "5", 0L gives "NULL", 12.5D gives "12.5", and a String is
            ' quoted. A code passed as Integer instead of Long would be quoted too.
            Return Array.ConvertAll(v, Function(x As Object) As String
                                           If TypeOf x Is Boolean Then Return Bit(x)
                                           If TypeOf x Is Decimal Then Return CDec(x).ToString(Globalization.CultureInfo.InvariantCulture)
                                           ' x is an Object here, so x = 0 is a late-bound
                                           ' comparison. CStr writes the plain digits, for example
                                           ' 42 becomes "42".
                                           If TypeOf x Is Long Then Return IIf(x = 0, "NULL", CStr(x))
                                           Return Q(x)
                                       End Function)
        End Function

        ''' <summary>Joins tabla on its key to the seller's column columna, giving columna, NUM&amp;nombre and DES&amp;nombre ("", 0 when there is none).</summary>
        Private Shared Sub Unir(ByRef campos As String, ByRef tablas As String, ByVal tabla As String, ByVal clave As String, ByVal numero As String, ByVal descripcion As String, ByVal columna As String, ByVal nombre As String)
            ' The alias is J followed by the seller's column. Each column is joined only once, so
            ' the alias is unique even when a table such as SUCURSAL or CIRCUITO appears several
            ' times.
            Dim a As String = "J" & columna
            ' With nombre ZONA this adds CODZONA, NUMZONA and DESZONA. ISNULL on the seller's
            ' column turns a NULL code into 0.
            campos &= ", ISNULL(V." & columna & ", 0) AS " & columna & ", ISNULL(" & a & "." & numero & ", '') AS NUM" & nombre & ", ISNULL(" & a & "." & descripcion & ", '') AS DES" & nombre
            ' The join is a LEFT JOIN, so the seller row stays when the code is NULL or matches no
            ' row.
            tablas &= " LEFT JOIN " & tabla & " " & a & " ON " & a & "." & clave & " = V." & columna
        End Sub
    End Class
End Namespace
