Imports Xunit
Imports System.Windows.Forms

''' <summary>
''' The product catalogues (category, subcategory, family, line, group, brand, size, colour, unit,
''' state, attributes 1 and 2), worked through their screens as a user would.
''' </summary>
Public Class CatalogoProductoTests

#Region "Ayudas"
    Private Shared sec As Integer

    ''' <summary>A number no other run has used, of up to 9 digits, growing within a run.</summary>
    Friend Shared Function Unico() As String
        sec += 1
        Return (DateTime.Now.Ticks \ 10000 Mod 10000000).ToString & sec
    End Function

    Friend Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal nombre As String) As T
        Return CType(f.Controls.Find(nombre, True)(0), T)
    End Function

    Friend Shared Function Texto(ByVal f As Form, ByVal caja As String) As String
        Return Ctl(Of Control)(f, caja).Text.Trim
    End Function

    Friend Shared Sub Pulsar(ByVal f As Form, ByVal boton As String)
        Ctl(Of Button)(f, boton).PerformClick()
        Sesion.Esperar(30)
    End Sub

    ''' <summary>Runs a screen's own event handler, as leaving a box does.</summary>
    Friend Shared Sub Evento(ByVal f As Form, ByVal manejador As String, Optional ByVal e As EventArgs = Nothing)
        f.GetType().GetMethod(manejador, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase) _
            .Invoke(f, New Object() {Nothing, If(e, EventArgs.Empty)})
        Sesion.Esperar(30)
    End Sub

    ''' <summary>The last text shown in the main window's popup.</summary>
    Friend Shared Function Aviso() As String
        Return Stock.Principal.MDI.WinPopup1.WinPopupMensaje
    End Function

    ''' <summary>Delete, answering frmMensaje with Yes.</summary>
    Friend Shared Sub Baja(ByVal f As Form)
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        Pulsar(f, "cmdEliminar")
    End Sub

    ''' <summary>
    ''' The search: the description typed, the first row found taken as Enter takes it (Enter
    ''' itself closes Form.ActiveForm, which Xvfb without a window manager leaves unset).
    ''' </summary>
    Friend Shared Sub Buscar(ByVal f As Form, ByVal descripcion As String, Optional ByVal boton As String = "cmdBuscar")
        Sesion.AlAbrir("BuscadoresGrilla",
            Sub(b)
                Dim buscador = CType(b, Stock.BuscadoresGrilla)
                buscador.opDescripcion.Checked = True
                buscador.TxtBuscar.Text = descripcion
                Sesion.Esperar(1200)
                ' Under load the search's timer and query can take longer: wait until the chosen row shows it.
                Dim hasta As Date = Now.AddSeconds(10)
                Do While Now < hasta AndAlso Celda(buscador.dgResultado, buscador.dgResultado.CurrentRowIndex, 2).IndexOf(descripcion, StringComparison.OrdinalIgnoreCase) < 0
                    Sesion.Esperar()
                Loop
                Dim fila As Integer = buscador.dgResultado.CurrentRowIndex
                Dim campos() As String = {"Codigo", "NumCodigo", "Descripcion"}
                For i As Integer = 0 To 2
                    Campo(buscador, campos(i), buscador.dgResultado.Item(fila, i).ToString.Trim)
                Next
                Campo(buscador, "encontrado", True)
                buscador.Close()
            End Sub)
        Pulsar(f, boton)
    End Sub

    ''' <summary>The text of a search grid's cell, or "" while the search has not loaded that row.</summary>
    Friend Shared Function Celda(ByVal grilla As DataGrid, ByVal fila As Integer, ByVal columna As Integer) As String
        Try
            Return grilla.Item(fila, columna).ToString.Trim
        Catch
            Return ""
        End Try
    End Function

    Private Shared Sub Campo(ByVal o As Object, ByVal nombre As String, ByVal valor As Object)
        o.GetType().GetField(nombre, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(o, valor)
    End Sub

    ''' <summary>The report button's data (first table) in the order asked with a right click (0 alphabetical, 1 by number).</summary>
    Friend Shared Function Informe(ByVal f As Form, ByVal orden As Integer) As DataTable
        Dim campo = f.GetType().GetField("tipo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If campo IsNot Nothing Then campo.SetValue(f, orden)
        ' The viewer answers a mouse move with a message box ("hola"): the pointer is kept off it.
        Cursor.Position = New Drawing.Point(1279, 1023)
        Pulsar(f, "cmdReporte")
        Stock.Principal.Ver.Close()
        Return CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource.Tables(0)
    End Function

    Friend Shared Function Columna(ByVal t As DataTable, ByVal nombre As String) As List(Of String)
        Return t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(nombre)).Trim).ToList
    End Function

    ''' <summary>New, number and description typed (and the rest by llenar), Save.</summary>
    Private Shared Sub Alta(ByVal f As Form, ByVal numero As String, ByVal descripcion As String, ByVal llenar As Action(Of Form), ByVal nuevoBusca As Boolean)
        If nuevoBusca Then Sesion.AlAbrir("BuscadoresGrilla", Sub(b) b.Close())
        Pulsar(f, "cmdNuevo")
        Ctl(Of Control)(f, "TextBox1").Text = numero
        Ctl(Of Control)(f, "TextBox2").Text = descripcion
        If llenar IsNot Nothing Then llenar(f)
        Pulsar(f, "cmdGrabar")
    End Sub

    ''' <summary>
    ''' One job: two rows added (the screen shows the last), browsing back, the first changed,
    ''' found again with the search, the report in both orders, the last one deleted.
    ''' </summary>
    Private Shared Sub Recorrido(Of T As {Form, New})(ByVal tabla As String, ByVal numero As String, ByVal descripcion As String,
                                                      Optional ByVal informe As Boolean = True, Optional ByVal llenar As Action(Of Form) = Nothing,
                                                      Optional ByVal nuevoBusca As Boolean = False)
        Dim f As T = Sesion.Abrir(Of T)()
        Dim a As String = Unico(), b As String = Unico()
        Alta(f, a, "ZZ " & a, llenar, nuevoBusca)
        Assert.Equal("Registro guardado correctamente", Aviso())
        Alta(f, b, "AA " & b, llenar, nuevoBusca)
        Assert.Equal(b, Texto(f, "TextBox1"))
        Pulsar(f, "cmdAnterior")
        Assert.Equal(a, Texto(f, "TextBox1"))
        Assert.Equal("ZZ " & a, Texto(f, "TextBox2"))

        Pulsar(f, "cmdModificar")
        Ctl(Of Control)(f, "TextBox2").Text = "ZZ CAMBIADO " & a
        Pulsar(f, "cmdGrabar")
        Assert.Equal("Registro Modificado", Aviso())
        Assert.Equal(1, Contar(tabla & " WHERE " & numero & " = '" & a & "' AND " & descripcion & " = 'ZZ CAMBIADO " & a & "'"))

        Pulsar(f, "cmdUltimo")
        Buscar(f, "ZZ CAMBIADO " & a)
        Assert.Equal(a, Texto(f, "TextBox1"))
        Assert.Equal("ZZ CAMBIADO " & a, Texto(f, "TextBox2"))

        If informe Then
            Dim nums As List(Of String) = Columna(CatalogoProductoTests.Informe(f, 1), numero)
            Assert.True(nums.IndexOf(a) >= 0 AndAlso nums.IndexOf(a) < nums.IndexOf(b))
            nums = Columna(CatalogoProductoTests.Informe(f, 0), numero)
            Assert.True(nums.IndexOf(b) >= 0 AndAlso nums.IndexOf(b) < nums.IndexOf(a))
        End If

        Pulsar(f, "cmdUltimo")
        Assert.Equal(b, Texto(f, "TextBox1"))
        Baja(f)
        Assert.Equal("Registro Eliminado", Aviso())
        Assert.Equal(0, Contar(tabla & " WHERE " & numero & " = '" & b & "'"))
        Assert.Equal(1, Contar(tabla & " WHERE " & numero & " = '" & a & "'"))
        f.Close()
    End Sub

    ''' <summary>A product of the company with the given catalogue column set.</summary>
    Friend Shared Sub Producto(ByVal columna As String, ByVal valor As String)
        BD.ABD.Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, " & columna & ", CODEMPRESA) SELECT ISNULL(MAX(CODPRODUCTO), 0) + 1, 'P" & Unico() & "', 'PRUEBA', " & valor & ", 1 FROM PRODUCTOS")
    End Sub
#End Region

#Region "Un recorrido por pantalla"
    <Fact>
    Public Sub Categoria_AltaNavegarCambioBuscarInformeBaja()
        Recorrido(Of Stock.categoria)("CATEGORIAPRODUCTO", "NUMCATEGORIA", "DESCATEGORIA")
    End Sub

    <Fact>
    Public Sub SubCategoria_AltaNavegarCambioBuscarInformeBaja()
        Recorrido(Of Stock.SubCategoria)("SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", "DESSUBCATEGORIA")
    End Sub

    <Fact>
    Public Sub Familia_AltaConComisionYCompraVenta()
        Recorrido(Of Stock.Familia)("FAMILIA", "NUMFAMILIA", "DESFAMILIA", llenar:=
            Sub(f)
                Ctl(Of Control)(f, "TxtMoneda1").Text = "12,5"
                Ctl(Of CheckBox)(f, "CheckBox1").Checked = True
                Ctl(Of CheckBox)(f, "CheckBox2").Checked = False
            End Sub)
        Assert.True(Contar("FAMILIA WHERE DESFAMILIA LIKE 'ZZ CAMBIADO %' AND COMPRA = 1 AND VENTA = 0 AND PORCENTAJECOMISION = 12.5") > 0)
    End Sub

    <Fact>
    Public Sub Linea_AltaNavegarCambioBuscarInformeBaja()
        Recorrido(Of Stock.Linea)("LINEA", "NUMLINEA", "DESLINEA")
    End Sub

    <Fact>
    Public Sub Rubro_AltaNavegarCambioBuscarInformeBaja()
        Recorrido(Of Stock.Rubro)("RUBRO", "NUMRUBRO", "DESRUBRO")
    End Sub

    <Fact>
    Public Sub Marca_AltaNavegarCambioBuscarInformeBaja()
        Recorrido(Of Stock.Marca)("MARCA", "NUMMARCA", "DESMARCA")
    End Sub

    <Fact>
    Public Sub Talle_AltaNavegarCambioBuscarInformeBaja()
        Recorrido(Of Stock.Talle)("TALLE", "NUMTALLE", "DESTALLE")
    End Sub

    <Fact>
    Public Sub Colores_AltaNavegarCambioBuscarInformeBaja()
        Recorrido(Of Stock.Colores)("COLOR", "NUMCOLOR", "DESCOLOR")
    End Sub

    <Fact>
    Public Sub UnidadMedida_AltaNavegarCambioBuscarInformeBaja()
        Recorrido(Of Stock.UnidadMedida)("UNIDADMEDIDA", "NUMMEDIDA", "DESMEDIDA")
    End Sub

    <Fact>
    Public Sub EstadoProducto_AltaNavegarCambioBuscarInformeBaja()
        Recorrido(Of Stock.EstadoProducto)("ESTADOPRODUCTO", "NUMESTADOPRODUCTO", "DESESTADOPRODUCTO")
    End Sub

    ' Nuevo opens the search first; the user closes it and types the new row.
    <Fact>
    Public Sub TipoAtributo1_AltaNavegarCambioBuscarBaja()
        Recorrido(Of Stock.TipoAtributo1)("ATRIBUTO1PRO", "NUMATRIBUTO1PRO", "DESATRIBUTO1PRO", informe:=False, nuevoBusca:=True)
    End Sub

    <Fact>
    Public Sub TipoAtributo2_AltaNavegarCambioBuscarBaja()
        Recorrido(Of Stock.TipoAtributo2)("ATRIBUTO2PRO", "NUMATRIBUTO2PRO", "DESATRIBUTO2PRO", informe:=False)
    End Sub
#End Region

#Region "Reglas"
    ' Leaving the code box with a number in use warns; saving it anyway is refused.
    <Fact>
    Public Sub NumeroRepetido_AvisaAlSalirYNoSeGraba()
        Dim f = Sesion.Abrir(Of Stock.Marca)()
        Dim a As String = Unico()
        Alta(f, a, "MARCA " & a, Nothing, False)
        Pulsar(f, "cmdNuevo")
        Ctl(Of Control)(f, "TextBox1").Text = a
        Evento(f, "TextBox1_Validated")
        Assert.Equal("El código " & a & " ya existe", Aviso())
        Ctl(Of Control)(f, "TextBox2").Text = "OTRA"
        Pulsar(f, "cmdGrabar")
        Assert.Equal("El registro no se ha guardado", Aviso())
        Assert.Equal(1, Contar("MARCA WHERE NUMMARCA = '" & a & "'"))
        Pulsar(f, "cmdCancelar")
        f.Close()
    End Sub

    ' A size is keyed by its number: the check on leaving the box compares numbers.
    <Fact>
    Public Sub TalleRepetido_AvisaAlSalir()
        Dim f = Sesion.Abrir(Of Stock.Talle)()
        Dim a As String = Unico()
        Alta(f, a, "TALLE " & a, Nothing, False)
        Pulsar(f, "cmdNuevo")
        Ctl(Of Control)(f, "TextBox1").Text = a
        Evento(f, "TextBox1_Validated")
        Assert.Equal("El código " & a & " ya existe", Aviso())
        Pulsar(f, "cmdCancelar")
        f.Close()
    End Sub

    <Fact>
    Public Sub DescripcionVacia_NoSeGraba()
        Dim f = Sesion.Abrir(Of Stock.Rubro)()
        Dim a As String = Unico()
        Alta(f, a, "  ", Nothing, False)
        Assert.Equal("Ingrese una Descripción", Aviso())
        Assert.Equal(0, Contar("RUBRO WHERE NUMRUBRO = '" & a & "'"))
        Pulsar(f, "cmdCancelar")
        f.Close()
    End Sub

    ' A line that a product has cannot be deleted.
    <Fact>
    Public Sub LineaDeUnProducto_NoSeElimina()
        Dim f = Sesion.Abrir(Of Stock.Linea)()
        Dim a As String = Unico()
        Alta(f, a, "LINEA " & a, Nothing, False)
        Producto("CODLINEA", CStr(Sesion.Consultar("SELECT CODLINEA FROM LINEA WHERE NUMLINEA = '" & a & "'")))
        Baja(f)
        Assert.Equal("Registro no fue Eliminado", Aviso())
        Assert.Equal(1, Contar("LINEA WHERE NUMLINEA = '" & a & "'"))
        f.Close()
    End Sub
#End Region
End Class
