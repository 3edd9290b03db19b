Imports Xunit
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Drives the running product, picture, picture-loading and lookup screens of the Stock program and
''' checks both the popup text they show and the rows they leave in the database. One set of
''' catalogue rows is created on first use and shared by every test. The Llenar and Crear helpers
''' fill a product form with those rows and save it through its buttons, and Dato reads single
''' columns back. Dialogs that a click opens modally are answered by routines handed to
''' Sesion.AlAbrir before that click. Private handlers and fields are reached by reflection.
''' </summary>
Public Class ProductoTests
    Friend Shared Function Unico(ByVal prefijo As String) As String
        ' Keeps the last ten digits of the clock ticks, so a name made in a later tick differs.
        ' Leading zeros vanish, so the digit part can be shorter than ten.
        Return prefijo & (DateTime.Now.Ticks Mod 10000000000L).ToString
    End Function

    Private Shared Function Aviso() As String
        ' The screens report success or refusal only through the main window's popup, so the tests
        ' compare the text it last showed.
        Return Stock.Principal.MDI.WinPopup1.WinPopupMensaje
    End Function

    ''' <summary>A catalogue row numbered MAX + 1 with a unique number; returns its key and number.</summary>
    Friend Shared Function Fila(ByVal tabla As String, ByVal codigo As String, ByVal numero As String, ByVal descripcion As String, Optional ByVal columnas As String = "", Optional ByVal valores As String = "") As Object()
        ' Taking MAX + 1 puts the new key after every existing row, and ISNULL makes an empty
        ' table start at 1.
        Dim cod = CLng(Sesion.Consultar("SELECT ISNULL(MAX(" & codigo & "), 0) + 1 FROM " & tabla))
        ' Substring(7) drops the first seven characters of the tick digits and keeps the last
        ' three when there are ten. For example, key 42 with remainder 1234567890 gives "T42890".
        Dim num = "T" & cod & Unico("").Substring(7)
        ' An empty descripcion leaves out both the description column and its value, as
        ' DESCUENTOPRODUCTO needs. Any extra columnas and valores must start with a comma, because
        ' they are spliced in right after it. Every row belongs to company 1.
        BD.ABD.Ejecutar("INSERT INTO " & tabla & " (" & codigo & ", " & numero & If(descripcion = "", "", ", " & descripcion) & columnas & ", CODEMPRESA) VALUES (" & cod & ", '" & num & "'" & If(descripcion = "", "", ", 'PRUEBA " & num & "'") & valores & ", 1)")
        Return New Object() {cod, num}
    End Function

    ''' <summary>
    ''' Built once and then shared by all tests of the class, so every product created here points
    ''' at the same catalogue rows.
    ''' </summary>
    Private Shared catalogos As Dictionary(Of String, Object())

    ' The rows a product points at: supplier, family, line, rubro, unit, state, IVA (10%),
    ' business line and discount.
    Friend Shared Function Catalogo(ByVal tabla As String) As Object()
        ' The first call opens the session before Fila runs its queries. Later calls reuse the
        ' rows already made.
        If catalogos Is Nothing Then
            Sesion.Iniciar()
            catalogos = New Dictionary(Of String, Object()) From {
                {"PROVEEDOR", Fila("PROVEEDOR", "CODPROVEEDOR", "NUMPROVEEDOR", "APELLIDO")},
                {"FAMILIA", Fila("FAMILIA", "CODFAMILIA", "NUMFAMILIA", "DESFAMILIA")},
                {"LINEA", Fila("LINEA", "CODLINEA", "NUMLINEA", "DESLINEA")},
                {"RUBRO", Fila("RUBRO", "CODRUBRO", "NUMRUBRO", "DESRUBRO")},
                {"UNIDADMEDIDA", Fila("UNIDADMEDIDA", "CODMEDIDA", "NUMMEDIDA", "DESMEDIDA")},
                {"ESTADOPRODUCTO", Fila("ESTADOPRODUCTO", "CODESTADOPRODUCTO", "NUMESTADOPRODUCTO", "DESESTADOPRODUCTO")},
                {"IVA", Fila("IVA", "CODIVA", "NUMIVA", "DESIVA", ", PORCENTAJEIVA, COHEFICIENTE", ", 10, 1.1")},
                {"LINEANEGOCIO", Fila("LINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "DESLINEANEGOCIO")},
                {"DESCUENTOPRODUCTO", Fila("DESCUENTOPRODUCTO", "CODDESCUENTO", "NUMDESCUENTO", "", ", PORCENTAJEDESCUENTO", ", 5")}}
        End If
        ' A table name that is not one of the nine keys throws KeyNotFoundException.
        Return catalogos(tabla)
    End Function

    Private Shared Sub Poner(ByVal t As TextBox, ByVal tabla As String)
        ' Index 1 is the visible number and index 0 is the key, which is how the lookups leave a
        ' box.
        t.Text = CStr(Catalogo(tabla)(1)) : t.Tag = Catalogo(tabla)(0)
    End Sub

    ' Fills every required box of a new product as the lookups do (number in Text, key in Tag).
    Private Shared Sub Llenar(ByVal f As Stock.Producto, ByVal codigo As String, ByVal descripcion As String)
        f.TextBox1.Text = codigo
        f.TextBox2.Text = descripcion
        Poner(f.TextBox19, "PROVEEDOR") : Poner(f.TextBox4, "FAMILIA") : Poner(f.TextBox5, "LINEA") : Poner(f.TextBox6, "RUBRO")
        Poner(f.TextBox8, "UNIDADMEDIDA") : Poner(f.TextBox9, "ESTADOPRODUCTO") : Poner(f.TextBox10, "IVA") : Poner(f.TextBox22, "LINEANEGOCIO")
        Poner(f.TextBox17, "DESCUENTOPRODUCTO")
        ' TextBox12 gets key 1 directly rather than a catalogue row.
        f.TextBox12.Text = "1" : f.TextBox12.Tag = 1
        f.Fecha1.Text = "15/03/2024"
        ' This amount is what the first test reads back as COSTOPROMEDIO, 1500.
        f.TxtMoneda4.Text = "1500"
    End Sub

    ' A product saved through the screen; returns its CODPRODUCTO.
    Friend Shared Function Crear(ByVal f As Stock.Producto, ByVal codigo As String, ByVal descripcion As String) As Long
        ' New must come before filling and Save before waiting. The query runs only after
        ' Sesion.Esperar, so the saved row is there.
        f.cmdNuevo.PerformClick()
        Llenar(f, codigo, descripcion)
        f.cmdGrabar.PerformClick()
        Sesion.Esperar()
        ' The product is found by CODIGOBARRA, the code typed into TextBox1, so each caller passes
        ' a code from Unico.
        Return CLng(Sesion.Consultar("SELECT CODPRODUCTO FROM PRODUCTOS WHERE CODIGOBARRA = '" & codigo & "'"))
    End Function

    Private Shared Function Dato(ByVal campo As String, ByVal cod As Long) As Object
        ' campo is spliced in as a column name.
        Return Sesion.Consultar("SELECT " & campo & " FROM PRODUCTOS WHERE CODPRODUCTO = " & cod)
    End Function

    <Fact>
    Public Sub Producto_NuevoGrabaElProductoYSuStockPorSucursal()
        Dim f = Sesion.Abrir(Of Stock.Producto)()
        Dim codigo = Unico("P")
        Dim cod = Crear(f, codigo, "TORNILLO 1/2")
        Assert.Equal("Registro guardado correctamente", Aviso())
        Assert.Equal("TORNILLO 1/2", CStr(Dato("DESPRODUCTO", cod)).Trim)
        Assert.Equal(1500D, CDec(Dato("COSTOPROMEDIO", cod)))
        ' Saving a product must add one PRODUCTOSUCURSAL row for each branch of company 1, so both
        ' counts must match.
        Assert.Equal(CInt(Sesion.Consultar("SELECT COUNT(*) FROM SUCURSAL WHERE CODEMPRESA = 1")), CInt(Sesion.Consultar("SELECT COUNT(*) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & cod)))
        ' The code stays in its box after the save.
        Assert.Equal(codigo, f.TextBox1.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub Producto_ModificarCambiaLosDatosYSoloElAdministradorElCostoPromedio()
        Dim f = Sesion.Abrir(Of Stock.Producto)()
        Dim cod = Crear(f, Unico("M"), "ARANDELA")
        f.cmdModificar.PerformClick()
        f.TextBox2.Text = "ARANDELA PLANA"
        f.TxtMoneda6.Text = "1800"
        f.cmdGrabar.PerformClick()
        ' The first edit runs at user level 1, so the new cost reaches COSTOPROMEDIO, 1800.
        Assert.Equal("Registro Modificado", Aviso())
        Assert.Equal("ARANDELA PLANA", CStr(Dato("DESPRODUCTO", cod)).Trim)
        Assert.Equal(1800D, CDec(Dato("COSTOPROMEDIO", cod)))
        ' At level 2, the same edit with 2500 must leave the cost at 1800. Finally restores level
        ' 1 even if a click throws, so later tests do not run at level 2.
        Stock.Principal.UsuNivel = 2
        Try
            f.cmdModificar.PerformClick()
            f.TxtMoneda6.Text = "2500"
            f.cmdGrabar.PerformClick()
        Finally
            Stock.Principal.UsuNivel = 1
        End Try
        Assert.Equal(1800D, CDec(Dato("COSTOPROMEDIO", cod)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Producto_CodigoRepetidoODatosFaltantesNoSeGraban()
        Dim f = Sesion.Abrir(Of Stock.Producto)()
        Dim codigo = Unico("R")
        Crear(f, codigo, "CLAVO")
        ' A second product with the code just saved must be refused.
        f.cmdNuevo.PerformClick()
        Llenar(f, codigo, "OTRO CLAVO")
        f.cmdGrabar.PerformClick()
        Assert.Equal("Verifique... Codigo ya Existe", Aviso())
        ' A fresh code clears the duplicate refusal, so only the empty description can cause the
        ' next one.
        f.TextBox1.Text = Unico("S")
        f.TextBox2.Text = ""
        f.cmdGrabar.PerformClick()
        Assert.Equal("Ingrese una Descripción", Aviso())
        ' Neither refused save added a row, so the code still has exactly one product.
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PRODUCTOS WHERE CODIGOBARRA = '" & codigo & "'")))
        ' Cancel takes the form out of edit mode before it closes.
        f.cmdCancelar.PerformClick()
        f.Close()
    End Sub

    <Fact>
    Public Sub Producto_EliminarSoloSinStock()
        Dim f = Sesion.Abrir(Of Stock.Producto)()
        Dim cod = Crear(f, Unico("E"), "TUERCA")
        ' Stock of 5 in each branch row of the product must block the delete.
        BD.ABD.Ejecutar("UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 5 WHERE CODPRODUCTO = " & cod)
        ' The confirmation window is answered Yes. The answer is registered again before the
        ' second delete so that confirmation is answered too.
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        f.cmdEliminar.PerformClick()
        Assert.Equal("Registro no fue Eliminado", Aviso())
        BD.ABD.Ejecutar("UPDATE PRODUCTOSUCURSAL SET CANTIDAD = 0 WHERE CODPRODUCTO = " & cod)
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        f.cmdEliminar.PerformClick()
        Assert.Equal("Registro Eliminado", Aviso())
        ' A delete with zero stock removes the product and all its branch rows.
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PRODUCTOS WHERE CODPRODUCTO = " & cod)))
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM PRODUCTOSUCURSAL WHERE CODPRODUCTO = " & cod)))
        f.Close()
    End Sub

    ''' <summary>
    ''' Writes an 8x6 PNG of one flat colour under the temp folder, with a unique name, and returns
    ''' its path. The file is left on disk.
    ''' </summary>
    Private Shared Function Archivo(ByVal color As Color) As String
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), Unico("img") & ".png")
        Using b As New Bitmap(8, 6)
            Using g = Graphics.FromImage(b)
                g.Clear(color)
            End Using
            b.Save(ruta, Imaging.ImageFormat.Png)
        End Using
        Return ruta
    End Function

    ' Imagen, opened by clicking the product's picture: the chosen file becomes the product's
    ' picture and is saved with it.
    <Fact>
    Public Sub Imagen_LaImagenElegidaSeGuardaConElProducto()
        Dim f = Sesion.Abrir(Of Stock.Producto)()
        Dim cod = Crear(f, Unico("I"), "CAJA")
        Dim ruta = Archivo(Color.Red)
        f.cmdModificar.PerformClick()
        ' Plays the part of a user picking a file in the Imagen window: the path and the loaded
        ' picture are set, then the window is closed.
        Sesion.AlAbrir("Imagen", Sub(v)
                                     Dim img = CType(v, Stock.Imagen)
                                     img.direccionImagen = ruta
                                     img.PictureBox1.Image = Image.FromFile(ruta)
                                     img.Close()
                                 End Sub)
        ' PictureBox1_Click is a private handler, so it is found by reflection with NonPublic and
        ' Instance.
        Dim clic = f.GetType().GetMethod("PictureBox1_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        clic.Invoke(f, New Object() {f.PictureBox1, EventArgs.Empty})
        f.cmdGrabar.PerformClick()
        Assert.Equal("Registro Modificado", Aviso())
        ' Casting to Object gives both sides one type for Assert.Equal, which compares the stored
        ' bytes with the file's bytes element by element.
        Assert.Equal(CType(IO.File.ReadAllBytes(ruta), Object), Dato("IMAGEN", cod))
        Assert.NotNull(f.PictureBox1.Image)
        f.Close()
    End Sub

    ' Imagenes.MostrarImagen shows a picture; Brillo lightens it and the edited one comes back.
    <Fact>
    Public Sub Imagenes_BrilloDevuelveLaImagenEditada()
        Sesion.Iniciar()
        ' Every pixel starts at 100, 100, 100.
        Dim img As Image = Image.FromFile(Archivo(Color.FromArgb(100, 100, 100)))
        Dim ruta As String = ""
        Sesion.AlAbrir("Imagen", Sub(v)
                                     Dim i = CType(v, Stock.Imagen)
                                     i.HSBrillo.Value = 50
                                     ' The private LinkLabel1_LinkClicked handler applies the
                                     ' brightness chosen with HSBrillo.
                                     Dim clic = i.GetType().GetMethod("LinkLabel1_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                     clic.Invoke(i, New Object() {i.LinkLabel1, Nothing})
                                     i.Close()
                                 End Sub)
        ' img and ruta are handed to MostrarImagen, and the assertions then read the same
        ' variables to see what it gave back.
        Stock.Imagenes.MostrarImagen(Color.White, Color.Blue, "Código", "Descripción", "X1", "PRUEBA", img, ruta)
        ' A red channel of 100 raised by a brightness of 50 gives 150.
        Assert.Equal(150, CType(img, Bitmap).GetPixel(2, 2).R)
    End Sub

    ' The Limpiar button of Imagen takes the picture away.
    <Fact>
    Public Sub Imagen_LimpiarQuitaLaImagen()
        Sesion.Iniciar()
        Dim img As Image = Image.FromFile(Archivo(Color.Green))
        ' A non-empty path is set first, so the check below shows that Limpiar clears it.
        Dim ruta As String = "x.png"
        Sesion.AlAbrir("Imagen", Sub(v)
                                     Dim i = CType(v, Stock.Imagen)
                                     i.cmdLimpiar.PerformClick()
                                     i.Close()
                                 End Sub)
        Stock.Imagenes.MostrarImagen(Color.White, Color.Blue, "Código", "Descripción", "X2", "PRUEBA", img, ruta)
        Assert.Null(img)
        Assert.Equal("", ruta)
    End Sub

    ' CargarImagen loads the pictures of a folder as scanned documents still to assign.
    <Fact>
    Public Sub CargarImagen_GrabaLasImagenesDeLaCarpeta()
        Dim f = Sesion.Abrir(Of Stock.CargarImagen)()
        Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), Unico("dig"))
        IO.Directory.CreateDirectory(carpeta)
        ' One .jpg name and one .png name, so the folder holds both extensions.
        Dim nombres = {Unico("a") & ".jpg", Unico("b") & ".png"}
        IO.File.Copy(Archivo(Color.Red), IO.Path.Combine(carpeta, nombres(0)))
        IO.File.Copy(Archivo(Color.Blue), IO.Path.Combine(carpeta, nombres(1)))
        f.TextBox1.Text = carpeta
        ' The private field Direccion is set by reflection to the folder, as choosing a folder
        ' would do.
        f.GetType().GetField("Direccion", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, carpeta)
        ' Button3 loads the pictures of the folder and Button2 saves them. Sesion.Esperar lets the
        ' save finish before the queries run.
        f.Button3.PerformClick()
        f.Button2.PerformClick()
        Sesion.Esperar()
        Assert.Contains("Imagenes Grabadas Correctamente", Sesion.Mensajes)
        For Each n In nombres
            ' Each file name must appear exactly once in MOVIIMAGENDET, with its image stored.
            Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM MOVIIMAGENDET WHERE NOMBRE = '" & n & "' AND IMAGEN IS NOT NULL")))
        Next
        f.Hide()
    End Sub

    ' CargarImagen with no picture loaded saves nothing.
    <Fact>
    Public Sub CargarImagen_SinImagenesNoGraba()
        Dim f = Sesion.Abrir(Of Stock.CargarImagen)()
        ' Counting before and after shows that the refused save added no row.
        Dim antes = CInt(Sesion.Consultar("SELECT COUNT(*) FROM MOVIIMAGENDET"))
        f.Button2.PerformClick()
        Assert.Equal("No ha cargado ninguna imagen a ser insertada", Aviso())
        Assert.Equal(antes, CInt(Sesion.Consultar("SELECT COUNT(*) FROM MOVIIMAGENDET")))
        f.Hide()
    End Sub

    ' CargarImagen's load button before a folder is chosen.
    <Fact>
    Public Sub CargarImagen_SinCarpetaAvisa()
        Dim f = Sesion.Abrir(Of Stock.CargarImagen)()
        f.Button3.PerformClick()
        Assert.Equal("No ha Seleccionado directorio Válido para la Carga de Imagenes", Aviso())
        f.Hide()
    End Sub

    ' BuscarCodigo (as Cotizacion opens it): typing part of a description picks the row.
    <Fact>
    Public Sub BuscarCodigo_DevuelveElCodigoDeLaFilaEscrita()
        Sesion.Iniciar()
        ' These four Principal fields tell BuscarCodigo which table and columns to search.
        Stock.Principal.CodigoBus = "CODMONEDA"
        Stock.Principal.DescripcionBus = "DESMONEDA"
        Stock.Principal.NumCodigoBus = "NUMMONEDA"
        Stock.Principal.NombretablaBus = "MONEDA"
        ' The window is created here so that the handler can use b. It runs on the same window, v,
        ' that ShowDialog opens.
        Dim b As New Stock.BuscarCodigo
        Sesion.AlAbrir("BuscarCodigo", Sub(v)
                                           ' The order another search left in ElriVo.xml may be by code.
                                           b.ordenDescripcion.Checked = True
                                           ' Sesion.Esperar lets the filter run on the typed text
                                           ' before Enter is sent.
                                           b.txtBuscar.Text = "GUA"
                                           Sesion.Esperar()
                                           ' Enter takes the row and closes the active window (there is none under Xvfb).
                                           Dim enter = v.GetType().GetMethod("txtBuscar_KeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           ' An exception thrown inside the invoked handler
                                           ' reaches this code wrapped in
                                           ' TargetInvocationException and is ignored, because the
                                           ' row is taken before the failing step.
                                           Try
                                               enter.Invoke(v, New Object() {b.txtBuscar, New KeyEventArgs(Keys.Enter)})
                                           Catch ex As Reflection.TargetInvocationException
                                           End Try
                                           v.Close()
                                       End Sub)
        Assert.Equal(DialogResult.OK, b.ShowDialog())
        ' The row chosen by typing "GUA" must have code "1".
        Assert.Equal("1", b.ResultadoBusqueda.CodBuscar)
    End Sub

    ' BuscarCuenta (as TipoGasto opens it): an account found by its description.
    <Fact>
    Public Sub BuscarCuenta_DevuelveLaCuentaEscrita()
        Sesion.Iniciar()
        Dim cod = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODPLANCUENTA), 0) + 1 FROM PLANCUENTAS"))
        Dim desc = "CAJA " & Unico("")
        ' The account number is 900000 plus the key, so key 57 gets '900057'. ASENTABLE = 1 lets
        ' the row pass the filter below.
        BD.ABD.Ejecutar("INSERT INTO PLANCUENTAS (CODPLANCUENTA, NUMPLANCUENTA, DESPLANCUENTA, SUBCUENTA, ASENTABLE, CODEMPRESA) VALUES (" & cod & ", '" & (900000 + cod) & "', '" & desc & "', 'CAJA', 1, 1)")
        Dim b As New Stock.BuscarCuenta
        ' This filter, followed by Cargar_Datos, fills the list before the window is shown.
        b.CargarConoSinAsentables("  and asentable = 1")
        b.Cargar_Datos(Funcion.Funcion.BuscarCuenta(1, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        Sesion.AlAbrir("BuscarCuenta", Sub(v)
                                           ' Typing the account's unique description picks its
                                           ' row. Closing the window then gives OK, along with its
                                           ' key and number.
                                           b.txtBuscarCodigo.Text = desc
                                           v.Close()
                                       End Sub)
        Assert.Equal(DialogResult.OK, b.ShowDialog())
        Assert.Equal(cod, b.ResultadoBusqueda.CodBuscarCuenta)
        Assert.Equal(900000 + cod, b.ResultadoBusqueda.NumBuscarCuenta)
    End Sub
End Class
