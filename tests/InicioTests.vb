Imports Xunit
Imports System.Windows.Forms

''' <summary>
''' xUnit builds a new instance for every test and disposes it after that test, even a failed one,
''' so the values saved in New are put back after each login test.
''' </summary>
Public Class InicioTests
    Implements IDisposable
    ' A login changes the session's user; the tests after these expect the one Sesion.Iniciar set.
    Private ReadOnly antes() As Object
    Public Sub New()
        Sesion.Iniciar()
        ' The values are kept in the order Entrar, UsuCodigo, UsuNivel, and Dispose restores them
        ' by index 0 to 2, so the two lists must stay in step.
        antes = {Stock.Principal.Entrar, Stock.Principal.UsuCodigo, Stock.Principal.UsuNivel}
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Stock.Principal.Entrar = antes(0) : Stock.Principal.UsuCodigo = antes(1) : Stock.Principal.UsuNivel = antes(2)
    End Sub

    Private Function Login(ByVal usuario As String, ByVal clave As String) As Stock.Acceso
        Sesion.Iniciar()
        ' Both are zeroed so a success check cannot pass on values left by Iniciar or an earlier
        ' login, and so a refused login leaves Entrar at 0.
        Stock.Principal.Entrar = 0
        Stock.Principal.UsuCodigo = 0
        Dim acceso As New Stock.Acceso
        acceso.Show()
        Sesion.Esperar()
        acceso.TextBox1.Text = usuario
        acceso.TextBox2.Text = clave
        ' PerformClick runs the Aceptar handler as a user's click would; the wait after it lets
        ' the form act before the caller reads the session.
        acceso.btnAceptar.PerformClick()
        Sesion.Esperar()
        Return acceso
    End Function

    <Fact>
    Public Sub Login_ClaveCorrectaEntra()
        Dim acceso = Login("ADMIN", "admin")
        ' A correct login is expected to set Entrar to 1, user code 1 and level 1, and to hide the
        ' form.
        Assert.Equal(1L, Stock.Principal.Entrar)
        Assert.Equal(1L, Stock.Principal.UsuCodigo)
        Assert.Equal(1, Stock.Principal.UsuNivel)
        Assert.False(acceso.Visible)
    End Sub

    <Fact>
    Public Sub Login_ClaveIncorrectaNoEntra()
        Dim acceso = Login("ADMIN", "otra")
        Assert.Equal(0L, Stock.Principal.Entrar)
        ' The refusal is read from the messages Sesion gathered; the form stays visible, so this
        ' test closes it itself.
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Password incorrecto"))
        Assert.True(acceso.Visible)
        acceso.Close()
    End Sub
End Class

Public Class BuscadorTests
    ' The search opens its grid, the user types part of a name and takes the row with Enter.
    <Fact>
    Public Sub BuscarTabla_DevuelveLaFilaElegida()
        Sesion.Iniciar()
        ' The handler must be registered before Buscar_Tabla opens BuscadoresGrilla; it then runs
        ' on that form, passed in as f.
        Sesion.AlAbrir("BuscadoresGrilla",
            Sub(f)
                Dim buscador = CType(f, Stock.BuscadoresGrilla)
                ' The description option is checked so "DOL" is matched against descriptions, and
                ' the pause lets the grid fill before a row is taken.
                buscador.opDescripcion.Checked = True
                buscador.TxtBuscar.Text = "DOL"
                Sesion.Esperar(1500)
                ' A click on the row and a double click take it, as the user does.
                Dim celda = buscador.dgResultado.GetCellBounds(0, 1)
                Dim privado = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                ' The grid handlers are private, so they are reached by reflection; MouseUp comes
                ' first so the row under the point, 2 pixels inside the cell, is the one the
                ' double click takes.
                buscador.GetType().GetMethod("dgResultado_MouseUp", privado).Invoke(buscador, New Object() {buscador.dgResultado, New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0)})
                buscador.GetType().GetMethod("dgResultado_DoubleClick", privado).Invoke(buscador, New Object() {buscador.dgResultado, EventArgs.Empty})
            End Sub)
        Stock.MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda")
        ' The chosen row comes back through the shared Campo_clave_tablas and
        ' Campo_descripcion_tablas; "2" is the key expected for the dollar row.
        Assert.Equal("2", Stock.MdBuscador.Campo_clave_tablas)
        Assert.Contains("DOLAR", Stock.MdBuscador.Campo_descripcion_tablas.ToUpper())
    End Sub

    <Fact>
    Public Sub BuscarTabla_EscapeNoDevuelveNada()
        Sesion.Iniciar()
        Sesion.AlAbrir("BuscadoresGrilla", Sub(f) f.Close())
        Stock.MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda")
        ' Closing the grid without a pick leaves the key at "0".
        Assert.Equal("0", Stock.MdBuscador.Campo_clave_tablas)
    End Sub

    ' A first search, with the search option as the program ships it, finds the row by what the
    ' user types (Pais, "Buscar").
    <Fact>
    Public Sub BuscarTabla_PrimeraBusquedaEncuentraLoEscrito()
        Sesion.Iniciar()
        ' The settings beside the exe take back the shipped search option, which earlier searches rewrote.
        Dim carpeta = IO.Path.GetDirectoryName(GetType(Stock.BuscadoresGrilla).Assembly.Location)
        Dim enviado As New Xml.XmlDocument, actual As New Xml.XmlDocument
        enviado.Load(IO.Path.Combine(carpeta, "..", "..", "..", "..", "src", "ElriVo.xml"))
        actual.Load(IO.Path.Combine(carpeta, "ElriVo.xml"))
        Const clave = "configuration/Usuario/add[@key='BuscarCodigo']/@value"
        actual.SelectSingleNode(clave).Value = enviado.SelectSingleNode(clave).Value
        actual.Save(IO.Path.Combine(carpeta, "ElriVo.xml"))
        ' A free code from Sesion.Cod makes the inserted country's description unique, so the
        ' typed text matches one row only.
        Dim cod = Sesion.Cod("PAIS", "CODPAIS")
        Sesion.Sql("INSERT INTO PAIS (CODPAIS, NUMPAIS, DESPAIS, CODEMPRESA) VALUES (" & cod & ", 'B" & cod & "', 'ZZ BUSQUEDA " & cod & "', 1)")
        ' Starts at -1 so the row check fails if the handler never ran.
        Dim filas As Integer = -1
        Sesion.AlAbrir("BuscadoresGrilla",
            Sub(g)
                Dim buscador = CType(g, Stock.BuscadoresGrilla)
                buscador.TxtBuscar.Text = "BUSQUEDA " & cod
                Sesion.Esperar(1500)
                filas = CType(buscador.dgResultado.DataSource, DataTable).Rows.Count
                Try
                    buscador.GetType().GetMethod("TxtBuscar_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(buscador, New Object() {buscador.TxtBuscar, New KeyEventArgs(Keys.Enter)})
                Catch ex As Reflection.TargetInvocationException When TypeOf ex.InnerException Is NullReferenceException
                    buscador.Close() ' Form.ActiveForm: under Xvfb the screen behind may keep the focus
                End Try
            End Sub)
        Dim f = Sesion.Abrir(Of Stock.Pais)()
        Try
            f.cmdBuscar.PerformClick()
            Assert.Equal(1, filas)
            ' The found row is taken into the Pais form, whose TextBox1 then shows its NUMPAIS,
            ' "B" followed by the code.
            Assert.Equal("B" & cod, f.TextBox1.Text)
        Finally
            f.Close() : f.Dispose()
        End Try
    End Sub
End Class

Public Class ModulosTests
    ' Each module of OndaNet.xml ends in MODULOS once, with every right for the user.
    <Fact>
    Public Sub VerificarModulos_RegistraLosModulosDelArchivo()
        Sesion.Iniciar()
        Stock.Principal.VerificarModulos()
        ' Called twice to show that a second run adds no duplicate module or right.
        Stock.Principal.VerificarModulos()
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM MODULOS WHERE DESMODULO = 'MODIFICAR LISTA DE PRECIO EN PEDIDO'")))
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM MODULOUSUARIO MU INNER JOIN MODULOS M ON M.CODMODULO = MU.CODMODULO WHERE M.DESMODULO = 'INGRESO DE CHEQUES DIFERIDOS' AND MU.CODUSUARIO = 1")))
    End Sub
End Class
