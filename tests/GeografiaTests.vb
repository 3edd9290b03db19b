Imports Xunit
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>The screens of "Catálogos: geografía, sucursales y monedas", used as a user would.</summary>
Public Class GeografiaTests
    ''' <summary>
    ''' The Random is shared by every test in the class, and Cod locks on it before drawing, so
    ''' calls made at the same time never use it together.
    ''' </summary>
    Private Shared ReadOnly azar As New Random

    ''' <summary>A number of five digits that no other test uses.</summary>
    Private Shared Function Cod() As String
        ' Random.Next excludes its upper bound, so the string is always five digits, from 10000 to
        ' 99998.
        SyncLock azar
            Return azar.Next(10000, 99999).ToString
        End SyncLock
    End Function

    ''' <summary>The last message the screen showed in the main window's popup.</summary>
    Private Shared Function Aviso() As String
        ' Only the most recent message is kept, so each assertion reads it right after the click
        ' or call that should have produced it.
        Return Stock.Principal.MDI.WinPopup1.WinPopupMensaje
    End Function

    ''' <summary>Calls a screen's own (private) routine, as its keys and boxes do.</summary>
    Private Shared Sub Llamar(ByVal f As Form, ByVal rutina As String, ByVal ParamArray args() As Object)
        ' The args array is passed on as it stands, so it must match the routine's own parameters:
        ' sender and event arguments for a handler, or none, as for CargarCotizacion.
        Sesion.Llamar(f, rutina, args)
        ' Esperar follows every routine called this way, which is the same step Alta takes after
        ' saving.
        Sesion.Esperar()
    End Sub

    ''' <summary>The data the report viewer was given: its table nombre.</summary>
    Private Shared Function Reporte(ByVal nombre As String) As DataTable
        ' The DataSet is read from the report kept in Stock.Principal.reporte before the viewer is
        ' closed; the reference is still used after the close.
        Dim ds As DataSet = CType(Stock.Principal.reporte, ReportDocument).DataSource
        ' This checks that the viewer really shows this report, so the rows returned are the ones
        ' a user would see.
        Assert.Equal(Stock.Principal.reporte, Stock.Principal.Ver.MyCrystalReportViewer1.ReportSource)
        ' The viewer is closed before returning, so each report click leaves no viewer window open
        ' for the next one.
        Stock.Principal.Ver.Close()
        ' The DataTableCollection indexer gives Nothing for a name the DataSet lacks, so callers
        ' must pass the table name the report uses.
        Return ds.Tables(nombre)
    End Function

    ''' <summary>The values of columna in the report's order, of the rows whose value is one of valores.</summary>
    Private Shared Function Columna(ByVal t As DataTable, ByVal nombre As String, ByVal ParamArray valores() As String) As String()
        ' Rows from other tests or earlier runs are dropped, but the report's order is kept. For
        ' example, report rows 100, 71804 and 52311 with valores 52311 and 71804 give {"71804",
        ' "52311"}.
        Dim l As New List(Of String)
        For Each r As DataRow In t.Rows
            ' Both the cell and the kept value are trimmed, so a padded column still matches the
            ' unpadded code.
            If Array.IndexOf(valores, CStr(r(nombre)).Trim) >= 0 Then l.Add(CStr(r(nombre)).Trim)
        Next
        Return l.ToArray
    End Function

    ''' <summary>A right click on the report button, answering the order box with respuesta.</summary>
    Private Shared Sub Orden(ByVal f As Form, ByVal boton As Control, ByVal respuesta As String)
        ' The answer is registered before the mouse-down call because the order box opens inside
        ' that routine; every TextBox on it gets respuesta, and the box closes with OK.
        Sesion.AlAbrir("Form", Sub(caja)
                                   For Each c As Control In caja.Controls
                                       If TypeOf c Is TextBox Then c.Text = respuesta
                                   Next
                                   caja.DialogResult = DialogResult.OK
                               End Sub)
        ' Only a right-button press is passed, which sets the order; the report itself comes from
        ' the plain click the caller makes next.
        Llamar(f, "cmdReporte_MouseDown", boton, New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0))
    End Sub

    ''' <summary>New, code and description, save: the way every catalog screen adds a row.</summary>
    Private Shared Sub Alta(ByVal f As Form, ByVal nuevo As Button, ByVal grabar As Button, ByVal codigo As TextBox, ByVal num As String, ByVal descripcion As TextBox, ByVal des As String)
        ' New comes first, then code and description are typed, then Grabar. Alta checks nothing
        ' itself, so each test asserts the outcome through Aviso or Contar.
        nuevo.PerformClick()
        codigo.Text = num
        descripcion.Text = des
        grabar.PerformClick()
        Sesion.Esperar()
    End Sub

    <Fact>
    Public Sub Pais_GrabaYSuReporteLoMuestra()
        Dim f = Sesion.Abrir(Of Stock.Pais)()
        ' The codes are random, but the descriptions are fixed so that b's "ZZ PAIS A" sorts
        ' before a's "ZZ PAIS B"; that is why the report check below expects {b, a}.
        Dim a = Cod(), b = Cod()
        Alta(f, f.cmdNuevo, f.cmdGrabar, f.TextBox1, a, f.TextBox2, "ZZ PAIS B " & a)
        Assert.Equal("Registro guardado correctamente", Aviso())
        Alta(f, f.cmdNuevo, f.cmdGrabar, f.TextBox1, b, f.TextBox2, "ZZ PAIS A " & b)
        ' After saving, the screen keeps showing the row just added.
        Assert.Equal(b, f.TextBox1.Text)
        Assert.Equal(1, Contar("PAIS WHERE NUMPAIS = '" & a & "' AND DESPAIS = 'ZZ PAIS B " & a & "'"))
        f.cmdReporte.PerformClick()
        Sesion.Esperar()
        Assert.Equal(New String() {b, a}, Columna(Reporte("PAIS"), "NUMPAIS", a, b))
        f.Close()
    End Sub
    ''' <summary>Runs a statement: the rows a test needs from other screens' tables.</summary>
    Private Shared Function Fila(ByVal sql As String) As Integer
        ' Iniciar runs before BD.ABD.Ejecutar, as it does in Nuevo, and the Integer from Ejecutar
        ' is returned unchanged.
        Sesion.Iniciar()
        Return BD.ABD.Ejecutar(sql)
    End Function

    ''' <summary>A row of PAIS, DEPARTAMENTO, CIUDAD, ZONA or MONEDA with that number (and its parent); its code.</summary>
    Private Shared Function Nuevo(ByVal tabla As String, ByVal num As String, Optional ByVal padre As String = "", Optional ByVal codPadre As Long = 0) As Long
        Sesion.Iniciar()
        ' The new code is MAX + 1 over the table. ISNULL turns the NULL maximum of an empty table
        ' into 0, so the first code is 1.
        Dim cod As Long = CLng(Sesion.Consultar("SELECT ISNULL(MAX(COD" & tabla & "), 0) + 1 FROM " & tabla))
        ' Column names are built from the table name, so the table must follow the COD/NUM/DES
        ' pattern. For DEPARTAMENTO, num 52311, padre CODPAIS and codPadre 7, the values are (cod,
        ' '52311', 'ZZ DEPARTAMENTO 52311', 7, 1). With padre empty, both parent parts drop out.
        ' Later report checks match this "ZZ " & tabla prefix with LIKE.
        Fila("INSERT INTO " & tabla & " (COD" & tabla & ", NUM" & tabla & ", DES" & tabla & IIf(padre = "", "", ", " & padre) & ", CODEMPRESA) VALUES (" & cod & ", '" & num & "', 'ZZ " & tabla & " " & num & "'" & IIf(padre = "", "", ", " & codPadre) & ", 1)")
        Return cod
    End Function

    <Fact>
    Public Sub Pais_ReporteEnOrdenNumericoConElClicDerecho()
        Dim f = Sesion.Abrir(Of Stock.Pais)()
        ' Substring(1) keeps four digits and Substring(2) keeps three, so with draws 52311 and
        ' 71804, a = "82311" and b = "9804". In numeric order b comes first, but by text or by
        ' description ("AAA" before "ZZZ") a comes first.
        Dim a = "8" & Cod().Substring(1), b = "9" & Cod().Substring(2)
        Alta(f, f.cmdNuevo, f.cmdGrabar, f.TextBox1, a, f.TextBox2, "AAA " & a)
        Alta(f, f.cmdNuevo, f.cmdGrabar, f.TextBox1, b, f.TextBox2, "ZZZ " & b)
        ' The reply "2" must give numeric order (b before a), and the reply "1" must give an order
        ' that puts a first.
        Orden(f, f.cmdReporte, "2")
        f.cmdReporte.PerformClick()
        Assert.Equal(New String() {b, a}, Columna(Reporte("PAIS"), "NUMPAIS", a, b))
        Orden(f, f.cmdReporte, "1")
        f.cmdReporte.PerformClick()
        Assert.Equal(New String() {a, b}, Columna(Reporte("PAIS"), "NUMPAIS", a, b))
        f.Close()
    End Sub

    <Fact>
    Public Sub Pais_CodigoRepetidoNoSeGraba()
        Dim f = Sesion.Abrir(Of Stock.Pais)()
        Dim a = Cod()
        Alta(f, f.cmdNuevo, f.cmdGrabar, f.TextBox1, a, f.TextBox2, "ZZ PAIS " & a)
        f.cmdNuevo.PerformClick()
        f.TextBox1.Text = a
        ' Setting Text in code does not raise Validated, so the handler is called directly, as
        ' leaving the box would call it.
        Llamar(f, "TextBox1_Validated", f.TextBox1, EventArgs.Empty)
        Assert.Equal("El código " & a & " ya existe", Aviso())
        f.TextBox2.Text = "OTRO"
        ' Saving is tried even after the warning; the refusal must leave exactly one row with that
        ' code.
        f.cmdGrabar.PerformClick()
        Assert.Equal("El registro no se ha guardado", Aviso())
        Assert.Equal(1, Contar("PAIS WHERE NUMPAIS = '" & a & "'"))
        ' Cancel ends the pending new row before the screen closes.
        f.cmdCancelar.PerformClick()
        f.Close()
    End Sub

    <Fact>
    Public Sub Pais_SinDescripcionNoSeGraba()
        Dim f = Sesion.Abrir(Of Stock.Pais)()
        Dim a = Cod()
        ' A description of only spaces must count as missing: no row is written, and Grabar stays
        ' enabled so the user can retry.
        Alta(f, f.cmdNuevo, f.cmdGrabar, f.TextBox1, a, f.TextBox2, "  ")
        Assert.Equal("Ingrese una Descripción", Aviso())
        Assert.Equal(0, Contar("PAIS WHERE NUMPAIS = '" & a & "'"))
        Assert.True(f.cmdGrabar.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub Pais_ColorPropioVuelveAlAbrir()
        ' A colour without a name is saved as its ARGB hex digits and must come back as itself.
        Dim propio = Drawing.Color.FromArgb(255, 18, 52, 86)
        Dim f = Sesion.Abrir(Of Stock.Pais)()
        ' The colour is read before the change and put back at the end, so the screen's stored
        ' setting is left as it was found.
        Dim antes = f.TopLeftColor.Color
        f.TopLeftColor.Color = propio
        f.Close()
        ' A fresh instance is opened so the colour can only come from what was stored when the
        ' first one closed.
        f = Sesion.Abrir(Of Stock.Pais)()
        Dim leido = f.TopLeftColor.Color
        f.TopLeftColor.Color = antes
        f.Close()
        ' The assertion comes after the colour is restored, so a failure still leaves the old
        ' colour in place. ToArgb is compared because Color equality also weighs name and
        ' known-colour state, not only the channels.
        Assert.Equal(propio.ToArgb, leido.ToArgb)
    End Sub

    <Fact>
    Public Sub Pais_ModificaNavegaBuscaYElimina()
        Dim f = Sesion.Abrir(Of Stock.Pais)()
        Dim a = Cod(), b = Cod()
        Alta(f, f.cmdNuevo, f.cmdGrabar, f.TextBox1, a, f.TextBox2, "ZZ PAIS " & a)
        Alta(f, f.cmdNuevo, f.cmdGrabar, f.TextBox1, b, f.TextBox2, "ZZ PAIS " & b)
        ' From b, the row shown after the second save, Anterior must land on a, the row added just
        ' before it.
        f.cmdAnterior.PerformClick()
        Assert.Equal(a, f.TextBox1.Text)
        ' Modificar is clicked before editing; its message, "Registro Modificado", differs from
        ' the insert message, so the assertion proves an update was made.
        f.cmdModificar.PerformClick()
        f.TextBox2.Text = "ZZ PAIS CAMBIADO " & a
        f.cmdGrabar.PerformClick()
        Assert.Equal("Registro Modificado", Aviso())
        Assert.Equal(1, Contar("PAIS WHERE NUMPAIS = '" & a & "' AND DESPAIS = 'ZZ PAIS CAMBIADO " & a & "'"))
        f.cmdUltimo.PerformClick()
        Assert.Equal(b, f.TextBox1.Text)
        ' The search screen's answer is registered before Buscar opens it: it searches by
        ' description for the changed text, then presses Enter in its box.
        Sesion.AlAbrir("BuscadoresGrilla", Sub(g)
                                                Dim buscador = CType(g, Stock.BuscadoresGrilla)
                                                buscador.opDescripcion.Checked = True
                                                buscador.TxtBuscar.Text = "ZZ PAIS CAMBIADO " & a
                                                Sesion.Esperar(1500)
                                                Try
                                                    ' The key handler is private, so it is reached
                                                    ' through reflection. Invoke wraps any exception in
                                                    ' TargetInvocationException, so only an inner
                                                    ' NullReferenceException is handled, and every other
                                                    ' failure still surfaces.
                                                    buscador.GetType().GetMethod("TxtBuscar_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(buscador, New Object() {buscador.TxtBuscar, New KeyEventArgs(Keys.Enter)})
                                                Catch ex As Reflection.TargetInvocationException When TypeOf ex.InnerException Is NullReferenceException
                                                    buscador.Close() ' Form.ActiveForm: under Xvfb the screen behind may keep the focus
                                                End Try
                                            End Sub)
        f.cmdBuscar.PerformClick()
        ' The search must bring back country a, the row whose description was changed.
        Assert.Equal(a, f.TextBox1.Text)
        ' A country with departments stays; without them it goes, once confirmed.
        Dim dep = Nuevo("DEPARTAMENTO", Cod(), "CODPAIS", CLng(f.TextBox1.Tag))
        ' Each confirmation answer is registered before the click that opens frmMensaje. Yes is
        ' given here, yet the department still blocks the deletion.
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        f.cmdEliminar.PerformClick()
        Assert.Equal("Registro no fue Eliminado", Aviso())
        Fila("DELETE FROM DEPARTAMENTO WHERE CODDEPARTAMENTO = " & dep)
        ' Answering No must leave the row in place; only after that is the Yes answer tried on a
        ' country with no departments.
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.No)
        f.cmdEliminar.PerformClick()
        Assert.Equal(1, Contar("PAIS WHERE NUMPAIS = '" & a & "'"))
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        f.cmdEliminar.PerformClick()
        Assert.Equal("Registro Eliminado", Aviso())
        Assert.Equal(0, Contar("PAIS WHERE NUMPAIS = '" & a & "'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Departamento_GrabaConSuPaisYLoReporta()
        ' The parent country is inserted straight into the database before the screen opens, and
        ' its code is then picked in FlatComboBox1.
        Dim pais = Nuevo("PAIS", Cod())
        Dim f = Sesion.Abrir(Of Stock.Departamento)()
        Dim a = Cod()
        f.cmdNuevo.PerformClick()
        ' The value is set as a Double, and the later check converts both sides to Integer, so it
        ' compares numbers rather than types.
        f.FlatComboBox1.SelectedValue = CDbl(pais)
        f.TextBox1.Text = a : f.TextBox2.Text = "ZZ DEPTO " & a
        f.cmdGrabar.PerformClick()
        Assert.Equal(1, Contar("DEPARTAMENTO WHERE NUMDEPARTAMENTO = '" & a & "' AND CODPAIS = " & pais))
        Assert.Equal(CInt(pais), CInt(f.FlatComboBox1.SelectedValue))
        f.cmdReporte.PerformClick()
        ' Exactly one report row must carry the new number with a joined country description
        ' starting "ZZ PAIS", as Nuevo writes it.
        Assert.Single(Reporte("DEPARTAMENTO").Select("NUMDEPARTAMENTO = '" & a & "' AND DESPAIS LIKE 'ZZ PAIS%'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Ciudad_GrabaConSuDepartamentoYLaReporta()
        ' The department is inserted without a parent, since Ciudad only needs the department
        ' itself; Zona does the same with its city below.
        Dim dep = Nuevo("DEPARTAMENTO", Cod())
        Dim f = Sesion.Abrir(Of Stock.Ciudad)()
        Dim a = Cod()
        f.cmdNuevo.PerformClick()
        f.FlatComboBox1.SelectedValue = CDbl(dep)
        f.TextBox1.Text = a : f.TextBox2.Text = "ZZ CIUDAD " & a
        f.cmdGrabar.PerformClick()
        Assert.Equal(1, Contar("CIUDAD WHERE NUMCIUDAD = '" & a & "' AND CODDEPARTAMENTO = " & dep))
        f.cmdReporte.PerformClick()
        Assert.Single(Reporte("CIUDAD").Select("NUMCIUDAD = '" & a & "' AND DESDEPARTAMENTO LIKE 'ZZ DEPARTAMENTO%'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Zona_GrabaConSuCiudadYLaReporta()
        Dim ciudad = Nuevo("CIUDAD", Cod())
        Dim f = Sesion.Abrir(Of Stock.Zona)()
        Dim a = Cod()
        f.cmdNuevo.PerformClick()
        f.FlatComboBox1.SelectedValue = CDbl(ciudad)
        f.TextBox1.Text = a : f.TextBox2.Text = "ZZ ZONA " & a
        f.cmdGrabar.PerformClick()
        Assert.Equal(1, Contar("ZONA WHERE NUMZONA = '" & a & "' AND CODCIUDAD = " & ciudad))
        f.cmdReporte.PerformClick()
        Assert.Single(Reporte("ZONA").Select("NUMZONA = '" & a & "' AND DESCIUDAD LIKE 'ZZ CIUDAD%'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub SubzonaCliente_GrabaModificaYElimina()
        Dim f = Sesion.Abrir(Of Stock.SubzonaCliente)()
        Dim a = Cod()
        ' A segment has no parent row, so the Yes confirmation below deletes it outright.
        Alta(f, f.cmdNuevo, f.cmdGrabar, f.TextBox1, a, f.TextBox2, "ZZ SEGMENTO " & a)
        Assert.Equal(1, Contar("SUBZONACLIENTE WHERE NUMSUBZONA = '" & a & "'"))
        f.cmdModificar.PerformClick()
        f.TextBox2.Text = "ZZ SEGMENTO NUEVO"
        f.cmdGrabar.PerformClick()
        Assert.Equal(1, Contar("SUBZONACLIENTE WHERE NUMSUBZONA = '" & a & "' AND DESSUBZONA = 'ZZ SEGMENTO NUEVO'"))
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        f.cmdEliminar.PerformClick()
        Assert.Equal(0, Contar("SUBZONACLIENTE WHERE NUMSUBZONA = '" & a & "'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Circuito_GrabaConSuRutaYSinRutaNo()
        Dim f = Sesion.Abrir(Of Stock.Circuito)()
        Dim a = Cod()
        Alta(f, f.cmdNuevo, f.cmdGrabar, f.TextBox1, a, f.TextBox2, "ZZ CIRCUITO " & a)
        ' The first save, without a route, is refused with this message.
        Assert.Equal("Ingrese una Ruta", Aviso())
        f.TextBox3.Text = "2"
        ' Validation looks up route 2 and fills Label6, so route 2 must already exist in the
        ' database with that description.
        Llamar(f, "TextBox3_Validated", f.TextBox3, EventArgs.Empty)
        Assert.Equal("RUTA 2 - NORTE", f.Label6.Text)
        f.cmdGrabar.PerformClick()
        Assert.Equal(1, Contar("CIRCUITO WHERE NUMCIRCUITO = '" & a & "' AND CODRUTA = 2"))
        ' Ultimo shows the last row, which must be the new circuit, with its route box filled from
        ' the saved CODRUTA.
        f.cmdUltimo.PerformClick()
        Assert.Equal("2", f.TextBox3.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub Sucursal_GrabaConZonaYCasaCentralYLaReporta()
        Dim zona = Nuevo("ZONA", Cod())
        Dim f = Sesion.Abrir(Of Stock.Sucursal)()
        Dim a = Cod()
        f.cmdNuevo.PerformClick()
        f.TextBox1.Text = a : f.TextBox2.Text = "ZZ SUCURSAL " & a
        f.FlatComboBox1.SelectedValue = CDbl(zona)
        f.TextBox4.Text = "CALLE 1" : f.TextBox5.Text = "021 555"
        ' Parent branch 1 must validate to CASA CENTRAL in Label10.
        f.TextBox7.Text = "1"
        Llamar(f, "TextBox7_Validated", f.TextBox7, EventArgs.Empty)
        Assert.Equal("CASA CENTRAL", f.Label10.Text)
        ' With this box checked, the saved row must have ESTADO2 = 0 and ESTADO3 = 1, as the row
        ' check below requires.
        f.CheckBox1.Checked = True
        f.cmdGrabar.PerformClick()
        Assert.Equal(1, Contar("SUCURSAL WHERE NUMSUCURSAL = '" & a & "' AND CODZONA = " & zona & " AND CODSUCURSALPERTENECE = 1 AND ESTADO2 = 0 AND ESTADO3 = 1 AND TELEFONO = '021 555'"))
        ' After saving, the label and the check box keep showing the saved values.
        Assert.Equal("CASA CENTRAL", f.Label10.Text)
        Assert.True(f.CheckBox1.Checked)
        f.cmdReporte.PerformClick()
        Assert.Single(Reporte("SUCURSAL").Select("NUMSUCURSAL = '" & a & "' AND DESZONA LIKE 'ZZ ZONA%'"))
        f.Close()
    End Sub

    ' A new branch whose parent is left empty takes no parent from the branch shown before.
    <Fact>
    Public Sub Sucursal_NuevaSinPadreNoTomaElDelRegistroMostrado()
        Dim f = Sesion.Abrir(Of Stock.Sucursal)()
        Dim a = Cod(), b = Cod()
        f.cmdNuevo.PerformClick()
        f.TextBox1.Text = a : f.TextBox2.Text = "ZZ SUCURSAL " & a
        f.TextBox7.Text = "1"
        Llamar(f, "TextBox7_Validated", f.TextBox7, EventArgs.Empty)
        f.cmdGrabar.PerformClick()
        ' The screen still shows parent CASA CENTRAL when New is clicked, which is the value the
        ' next save must not inherit.
        Assert.Equal("CASA CENTRAL", f.Label10.Text)
        f.cmdNuevo.PerformClick()
        f.TextBox1.Text = b : f.TextBox2.Text = "ZZ SUCURSAL " & b
        f.cmdGrabar.PerformClick()
        ' ISNULL counts both NULL and 0 as having no parent.
        Assert.Equal(1, Contar("SUCURSAL WHERE NUMSUCURSAL = '" & b & "' AND ISNULL(CODSUCURSALPERTENECE, 0) = 0"))
        f.Close()
    End Sub

    <Fact>
    Public Sub SucursalLimiteProd_GrabaElLimiteYLoReportaPorSucursal()
        Dim barra = "ZZ" & Cod()
        ' Products get their code the same way as in Nuevo, but are inserted here because
        ' PRODUCTOS breaks the COD/NUM/DES naming, with CODIGOBARRA and DESPRODUCTO.
        Dim prod As Long = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODPRODUCTO), 0) + 1 FROM PRODUCTOS"))
        Fila("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODEMPRESA) VALUES (" & prod & ", '" & barra & "', 'ZZ PRODUCTO " & barra & "', 1)")
        Dim f = Sesion.Abrir(Of Stock.SucursalLimiteProd)()
        f.cmdNuevo.PerformClick()
        f.TextBox1.Text = "1"
        Llamar(f, "TextBox1_Validated", f.TextBox1, EventArgs.Empty)
        f.TextBox2.Text = barra
        ' Validating the barcode must fill Label5 with the product's description.
        Llamar(f, "TextBox2_Validated", f.TextBox2, EventArgs.Empty)
        Assert.Equal("ZZ PRODUCTO " & barra, f.Label5.Text)
        ' TextoSQL puts 25 in the amount box, which must be stored as CANTIDADMAXIMA 25 for branch
        ' 1.
        f.TxtMoneda1.TextoSQL("25")
        f.cmdGrabar.PerformClick()
        Assert.Equal(25D, CDec(Sesion.Consultar("SELECT CANTIDADMAXIMA FROM SUCURSALLIMITEPROD WHERE CODSUCURSAL = 1 AND CODPRODUCTO = " & prod)))
        Assert.Equal(barra, f.TextBox2.Text)
        ' RadioButton2 selects the per-branch report, which must be infLimiteProductoSuc, with the
        ' barcode under NUMPRODUCTO and branch 1 under DESSUCURSAL.
        f.RadioButton2.Checked = True
        f.cmdReporte.PerformClick()
        Assert.IsType(Of Stock.Reportes.infLimiteProductoSuc)(Stock.Principal.reporte)
        Assert.Single(Reporte("SUCURSALLIMITEPROD").Select("NUMPRODUCTO = '" & barra & "' AND DESSUCURSAL = 'CASA CENTRAL'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Monedas_GrabaConSimboloYDecimalesYLaReporta()
        Dim f = Sesion.Abrir(Of Stock.Monedas)()
        Dim a = Cod()
        f.cmdNuevo.PerformClick()
        f.TextBox1.Text = a : f.TextBox2.Text = "ZZ MONEDA " & a : f.TextBox3.Text = "ZZ"
        ' With RadioButton2 and FlatCheckBox1 set, the row must be saved with PRIORIDAD = 0 and
        ' DECIMALES = 1.
        f.RadioButton2.Checked = True
        f.FlatCheckBox1.Checked = True
        f.cmdGrabar.PerformClick()
        Assert.Equal(1, Contar("MONEDA WHERE NUMMONEDA = '" & a & "' AND SIMBOLO = 'ZZ' AND PRIORIDAD = 0 AND DECIMALES = 1"))
        ' Currency number 1 must keep PRIORIDAD = 1 after another currency is saved.
        Assert.Equal(1, Contar("MONEDA WHERE PRIORIDAD = 1 AND NUMMONEDA = '1'"))
        f.cmdReporte.PerformClick()
        Assert.Single(Reporte("MONEDA").Select("NUMMONEDA = '" & a & "'"))
        f.Close()
    End Sub

    ''' <summary>A new currency with rates on 01/01/2020 and 05/01/2020 typed in Cotizacion; its number.</summary>
    Private Shared Function MonedaConCotizaciones() As String
        Dim a = Cod()
        Dim m = Nuevo("MONEDA", a)
        Dim f = Sesion.Abrir(Of Stock.Cotizacion)()
        f.TextBox1.Text = a
        Llamar(f, "TextBox1_Validated", f.TextBox1, EventArgs.Empty)
        ' After validation, Tag must hold the same code that Nuevo inserted.
        Assert.Equal(CInt(m), CInt(f.TextBox1.Tag))
        ' The dates are entered latest first, so the grid order checked later proves the rows are
        ' sorted by date, not by entry order.
        For Each d As String In New String() {"05/01/2020", "01/01/2020"}
            f.Fecha1.Text = d
            ' TxtMoneda1 is saved as COBRO and TxtMoneda2 as VENTA, giving 6900 and 7000 for each
            ' date.
            f.TxtMoneda1.TextoSQL("6900") : f.TxtMoneda2.TextoSQL("7000")
            Llamar(f, "Volcar2_Click", f.Volcar2, EventArgs.Empty)
        Next
        ' Only the message from the second save is checked; the row count in the calling test
        ' covers both.
        Assert.Equal("Registro guardado correctamente", Aviso())
        f.Close()
        Return a
    End Function

    <Fact>
    Public Sub Cotizacion_UnaPorDiaYSeEliminaLaElegida()
        Dim a = MonedaConCotizaciones()
        Dim cod = CLng(Sesion.Consultar("SELECT CODMONEDA FROM MONEDA WHERE NUMMONEDA = '" & a & "'"))
        Assert.Equal(2, Contar("COTIZACION WHERE CODMONEDA = " & cod & " AND VENTA = 7000 AND COBRO = 6900"))
        Dim f = Sesion.Abrir(Of Stock.Cotizacion)()
        f.TextBox1.Text = a
        Llamar(f, "TextBox1_Validated", f.TextBox1, EventArgs.Empty)
        Llamar(f, "CargarCotizacion")
        Dim grilla = CType(f.dgCotizacion.DataSource, DataTable)
        ' The dates are compared as dd/MM/yyyy text, with 01/01/2020 first, earlier than the entry
        ' order.
        Assert.Equal("01/01/2020", grilla.Rows(0)("FECHAMOVIMIENTO"))
        Assert.Equal("05/01/2020", grilla.Rows(1)("FECHAMOVIMIENTO"))
        f.Fecha1.Text = "01/01/2020"
        f.TxtMoneda1.TextoSQL("1") : f.TxtMoneda2.TextoSQL("1")
        ' A second rate on a date that already has one is refused, whatever its amounts.
        Llamar(f, "Volcar2_Click", f.Volcar2, EventArgs.Empty)
        Assert.Equal("Ya existe una cotización en esta fecha", Aviso())
        ' The date in Fecha1 chooses which rate Borrar2 deletes, once the Yes answer confirms it.
        f.Fecha1.Text = "05/01/2020"
        Sesion.AlAbrir("frmMensaje", Sub(x) x.DialogResult = DialogResult.Yes)
        Llamar(f, "Borrar2_Click", f.Borrar2, EventArgs.Empty)
        Assert.Equal(1, Contar("COTIZACION WHERE CODMONEDA = " & cod))
        ' SQL Server style 103 reads the text as dd/mm/yyyy, so this is 1 January 2020.
        Assert.Equal(1, Contar("COTIZACION WHERE CODMONEDA = " & cod & " AND FECHAMOVIMIENTO = CONVERT(DATETIME, '01/01/2020', 103)"))
        f.Close()
    End Sub

    ' A rate picked from the grid comes back in its own Compra and Venta boxes and is modified in place.
    <Fact>
    Public Sub Cotizacion_ModificaLaFilaElegida()
        Dim a = MonedaConCotizaciones()
        Dim cod = CLng(Sesion.Consultar("SELECT CODMONEDA FROM MONEDA WHERE NUMMONEDA = '" & a & "'"))
        Dim f = Sesion.Abrir(Of Stock.Cotizacion)()
        Try
            f.TextBox1.Text = a
            Llamar(f, "TextBox1_Validated", f.TextBox1, EventArgs.Empty)
            Llamar(f, "CargarCotizacion")
            ' The first row taken up for editing, as a click on it does (dgCotizacion_MouseUp).
            Dim campo = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            f.GetType().GetField("linea", campo).SetValue(f, 0)
            f.GetType().GetField("estadoDetalle", campo).SetValue(f, 2)
            ' This fills the boxes from the chosen row; only the sale amount is then changed, so
            ' COBRO must stay 6900.
            Llamar(f, "CargarLineaCotizacion")
            f.TxtMoneda2.TextoSQL("7100")
            Llamar(f, "Volcar2_Click", f.Volcar2, EventArgs.Empty)
            Assert.Equal("Registro Modificado", Aviso())
            Assert.Equal(1, Contar("COTIZACION WHERE CODMONEDA = " & cod & " AND FECHAMOVIMIENTO = CONVERT(DATETIME, '01/01/2020', 103) AND COBRO = 6900 AND VENTA = 7100"))
        Finally
            ' Finally closes and disposes the screen even when an assertion fails.
            f.Close() : f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub RangoMonedaCotizacion_ReportaLasCotizacionesDelRango()
        Dim a = MonedaConCotizaciones()
        Dim f = Sesion.Abrir(Of Stock.RangoMonedaCotizacion)()
        ' The same number in both combos limits the range to this one currency.
        f.FlatComboBox1.Text = a
        f.FlatComboBox2.Text = a
        ' The range 02/01 to 31/01 leaves out the 01/01 rate and keeps the 05/01 one, so exactly
        ' one row remains, dated 5 January.
        f.Fecha1.Text = "02/01/2020" : f.Fecha2.Text = "31/01/2020"
        f.cmdMostrar.PerformClick()
        Dim t = Reporte("COTIZACION")
        Assert.Single(t.Rows)
        Assert.Equal(a, CStr(t.Rows(0)("NUMMONEDA")))
        Assert.Equal(New Date(2020, 1, 5), CDate(t.Rows(0)("FECHAMOVIMIENTO")))
        Assert.Equal("ZZ MONEDA " & a, CStr(t.Rows(0)("DESDEMONEDA")))
        ' A from-date of 01/02 after the to-date of 31/01 must be refused.
        f.Fecha1.Text = "01/02/2020"
        f.cmdMostrar.PerformClick()
        Assert.Equal("La fecha desde debe ser Menor", Aviso())
        f.Close()
    End Sub

    ' Cotizacion: a rate typed as Compra 7000 and Venta 7100 shows so under the grid's Compra and Venta
    ' columns, and RangoMonedaCotizacion reports it as COBRO (buying) 7000 and VENTA (selling) 7100.
    <Fact>
    Public Sub Cotizacion_CompraYVentaVuelvenComoSeEscribieron()
        Dim a = Cod()
        Nuevo("MONEDA", a)
        Dim f = Sesion.Abrir(Of Stock.Cotizacion)()
        Try
            f.TextBox1.Text = a
            Llamar(f, "TextBox1_Validated", f.TextBox1, EventArgs.Empty)
            f.Fecha1.Text = "10/12/2020"
            f.TxtMoneda1.TextoSQL("7000") : f.TxtMoneda2.TextoSQL("7100")
            Llamar(f, "Volcar2_Click", f.Volcar2, EventArgs.Empty)
            ' Each column header is mapped to its cell value, so the check follows the visible
            ' Compra and Venta headers rather than the column names.
            Dim fila = CType(f.dgCotizacion.DataSource, DataTable).Rows(0), grilla As New Dictionary(Of String, Object)
            For Each c As DataGridColumnStyle In f.dgCotizacion.TableStyles(0).GridColumnStyles
                grilla(c.HeaderText) = fila(c.MappingName)
            Next
            Assert.Equal(7000D, CDec(grilla("Compra")))
            Assert.Equal(7100D, CDec(grilla("Venta")))
        Finally
            f.Close() : f.Dispose()
        End Try
        Dim r = Sesion.Abrir(Of Stock.RangoMonedaCotizacion)()
        Try
            r.FlatComboBox1.Text = a : r.FlatComboBox2.Text = a
            r.Fecha1.Text = "01/12/2020" : r.Fecha2.Text = "31/12/2020"
            r.cmdMostrar.PerformClick()
            Dim t = Reporte("COTIZACION")
            ' The buying amount typed in TxtMoneda1 comes back as COBRO, and the selling amount as
            ' VENTA.
            Assert.Equal(7000D, CDec(t.Rows(0)("COBRO")))
            Assert.Equal(7100D, CDec(t.Rows(0)("VENTA")))
        Finally
            r.Close() : r.Dispose()
        End Try
    End Sub
End Class
