Imports Xunit
Imports System.Windows.Forms

Public Class AdministracionTests
    ' Runs a screen's own handler (Validated, Click of a label ...), as leaving a box or clicking does.
    Private Shared Sub Llamar(ByVal f As Object, ByVal metodo As String)
        ' Sesion.Esperar follows the handler, as it follows the button presses in the helpers
        ' below, before any assertion reads the screen.
        Sesion.Llamar(f, metodo)
        Sesion.Esperar()
    End Sub

    Private Shared Sub Poner(ByVal f As Object, ByVal campo As String, ByVal valor As Object)
        ' Sets a private instance field by reflection, for values a screen otherwise gets from a
        ' dialog; GetField gives Nothing for an unknown name, so a misspelt field fails here with
        ' a NullReferenceException.
        f.GetType().GetField(campo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, valor)
    End Sub

    Private Shared Function Popup() As String
        ' Popup text of the main MDI window, where these tests read the messages of screens they
        ' don't check through their own WinPopup1.
        Return Stock.Principal.MDI.WinPopup1.WinPopupMensaje
    End Function

    ' A user of the company (level 1 administrator, 2 anyone else) with its password stored as
    ' the program stores it; gives back its code.
    Private Shared Function NuevoUsuario(ByVal nombre As String, ByVal clave As String, ByVal nivel As Integer) As Long
        Sesion.Iniciar()
        ' The new code is one above the highest, or 1 on an empty table, since ISNULL turns MAX's
        ' NULL into 0 before the addition.
        Dim cod As Long = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODUSUARIO), 0) + 1 FROM USUARIO"))
        ' The password goes through UPPER and REVERSE in SQL, so the tests expect ClaveGuardada to
        ' give back the uppercase of what was passed, e.g. 'nueva2' as NUEVA2.
        BD.ABD.Ejecutar("INSERT INTO USUARIO (CODUSUARIO, DESUSUARIO, CONTRASEÑA, NIVELCUENTA, APELLIDO, NOMBRE, FECGRA, CODEMPRESA) VALUES (" & _
            cod & ", '" & nombre & "', REVERSE(UPPER('" & clave & "')), " & nivel & ", 'PRUEBA', 'PRUEBA', GETDATE(), 1)")
        Return cod
    End Function

    Private Shared Function ClaveGuardada(ByVal nombre As String) As String
        ' Reads CONTRASEÑA through dbo.fnLeeClave after converting it to VARBINARY; ISNULL turns a
        ' NULL result into '' and RTRIM drops trailing spaces before the comparison.
        Return CStr(Sesion.Consultar("SELECT RTRIM(ISNULL(dbo.fnLeeClave(CONVERT(VARBINARY(8000),CONTRASEÑA ,0)),'')) FROM USUARIO WHERE DESUSUARIO = '" & nombre & "'"))
    End Function

    Private Shared Function Unico(ByVal prefijo As String) As String
        ' Appends the first eight hex digits of a new GUID in uppercase, e.g. Unico("USU") gives
        ' USU followed by eight such characters, so repeated runs are unlikely to meet rows left
        ' by earlier ones.
        Return prefijo & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
    End Function

    ' The session's user is what a login left; screens that check a password change it.
    Private Shared Sub RestaurarSesion()
        Stock.Principal.UsuCodigo = 1
        Stock.Principal.UsuNivel = 1
    End Sub

    Private Shared Function CambiarClave(ByVal nombre As String, ByVal actual As String, ByVal nueva As String) As Stock.UsuariosContraseña
        ' Steps follow the screen's order: user and current password, whose Validated handler runs
        ' before Modificar, then the new password in both boxes and Grabar; the form comes back
        ' open for the caller to check and close.
        Dim f = Sesion.Abrir(Of Stock.UsuariosContraseña)()
        f.TextBox1.Text = nombre
        f.TextBox4.Text = actual
        Llamar(f, "TextBox4_Validated")
        f.cmdModificar.PerformClick()
        f.TextBox2.Text = nueva
        f.TextBox3.Text = nueva
        f.cmdGrabar.PerformClick()
        Sesion.Esperar()
        Return f
    End Function

    <Fact>
    Public Sub UsuariosContraseña_CambiaLaClaveDelUsuario()
        Dim nombre = Unico("USU")
        NuevoUsuario(nombre, "vieja1", 2)
        Dim f = CambiarClave(nombre, "vieja1", "nueva2")
        Assert.Equal("Registro Modificado", Popup())
        Assert.Equal("NUEVA2", ClaveGuardada(nombre))
        f.Close()
        RestaurarSesion()
    End Sub

    <Fact>
    Public Sub UsuariosContraseña_ClaveActualIncorrectaNoCambia()
        Dim nombre = Unico("USU")
        NuevoUsuario(nombre, "vieja1", 2)
        Dim f = CambiarClave(nombre, "otra", "nueva2")
        ' A wrong current password is answered both by a message containing 'Verifique su clave'
        ' and by the popup text, and the stored value stays the old one, VIEJA1.
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Verifique su clave"))
        Assert.Equal("Verifique la Contraseña Actual", Popup())
        Assert.Equal("VIEJA1", ClaveGuardada(nombre))
        f.Close()
        RestaurarSesion()
    End Sub

    ' Three wrong current passwords in a row close the screen; the first two are each answered
    ' with one message.
    <Fact>
    Public Sub UsuariosContraseña_TresClavesIncorrectasCierran()
        Dim nombre = Unico("USU")
        NuevoUsuario(nombre, "vieja1", 2)
        Dim f = Sesion.Abrir(Of Stock.UsuariosContraseña)()
        f.TextBox1.Text = nombre
        ' Each attempt uses a different wrong password and only runs Validated, as leaving the box
        ' would; Modificar and Grabar are never pressed.
        For i As Integer = 1 To 3
            f.TextBox4.Text = "otra" & i
            Llamar(f, "TextBox4_Validated")
        Next
        Assert.Equal(2, Sesion.Mensajes.FindAll(Function(m) m.Contains("Verifique su clave")).Count)
        Assert.True(f.IsDisposed)
        f.Dispose()
        RestaurarSesion()
    End Sub

    Private Shared Function GrabarModulo(ByVal descripcion As String, ByVal sistema As String) As Stock.Modulos
        Dim f = Sesion.Abrir(Of Stock.Modulos)()
        ' Nuevo comes first, then description and system code; the system box's Validated handler
        ' runs before Grabar so it can check the code, which the test with 999 relies on.
        f.cmdNuevo.PerformClick()
        f.TextBox2.Text = descripcion
        f.TextBox3.Text = sistema
        Llamar(f, "TextBox3_Validated")
        f.cmdGrabar.PerformClick()
        Sesion.Esperar()
        Return f
    End Function

    <Fact>
    Public Sub Modulos_GrabaYModificaUnModulo()
        Dim nombre = Unico("MODULO ")
        Dim f = GrabarModulo(nombre, "1")
        Assert.Equal("Registro guardado correctamente", f.WinPopup1.WinPopupMensaje)
        ' The module's code is looked up by its unique description within system 1.
        Dim cod = CLng(Sesion.Consultar("SELECT CODMODULO FROM MODULOS WHERE DESMODULO = '" & nombre & "' AND CODSISTEMAS = 1"))
        ' The screen stands on the module just saved; its description is changed.
        Assert.Equal(cod.ToString(), f.TextBox1.Text)
        Assert.Equal("STOCK", f.Label3.Text)
        f.cmdModificar.PerformClick()
        f.TextBox2.Text = nombre & " B"
        f.cmdGrabar.PerformClick()
        Assert.Equal("Registro Modificado", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(nombre & " B", CStr(Sesion.Consultar("SELECT DESMODULO FROM MODULOS WHERE CODMODULO = " & cod)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Modulos_SistemaInexistenteNoGraba()
        Dim nombre = Unico("MODULO ")
        Dim f = GrabarModulo(nombre, "999")
        ' System 999 does not exist: the Validated handler empties the box, Grabar then stops with
        ' the message checked below, and the count shows that no row with the description was
        ' written.
        Assert.Equal("", f.TextBox3.Text)
        Assert.Equal("Debe cargar una Descripción", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(0, CInt(Sesion.Consultar("SELECT COUNT(*) FROM MODULOS WHERE DESMODULO = '" & nombre & "'")))
        f.Close()
    End Sub

    ' A backup is made into a folder, the data changes, and restoring the copy brings it back.
    <Fact>
    Public Sub Backup_Y_Restauracion_DevuelvenLosDatosCopiados()
        ' A new folder under the temp path, so the single-file check below sees only this backup.
        Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), Unico("copia"))
        IO.Directory.CreateDirectory(carpeta)
        Dim nombre = Unico("ANTES ")
        NuevoUsuario(nombre, "x", 2)
        Dim b = Sesion.Abrir(Of Stock.Backup)()
        b.TextBox3.Text = carpeta
        ' Direccion is set as well as the box, as choosing the folder in the dialog would;
        ' Backup_CarpetaEscritaCopia leaves it unset to cover a folder that is only typed.
        Poner(b, "Direccion", carpeta)
        b.CheckBox1.Checked = True
        b.CheckBox2.Checked = True
        Llamar(b, "cmdBackup_Click")
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Copia de Seguridad realizada exitosamente"))
        Dim copias = IO.Directory.GetFiles(carpeta)
        Assert.Single(copias)
        Assert.EndsWith(".ONDABCK", copias(0))
        b.Close()

        ' Renaming the user after the copy makes the restore visible: afterwards the original name
        ' must exist exactly once again.
        BD.ABD.Ejecutar("UPDATE USUARIO SET DESUSUARIO = 'DESPUES' WHERE DESUSUARIO = '" & nombre & "'")
        Dim r = Sesion.Abrir(Of Stock.Restauracion)()
        r.TextBox3.Text = copias(0)
        Poner(r, "Direccion", copias(0))
        ' The answer is queued before the handler runs, so it is in place while cmdRestaurar_Click
        ' runs.
        Sesion.Responder(DialogResult.OK)
        Llamar(r, "cmdRestaurar_Click")
        ' The two spaces inside the expected text must match the screen's message as it is
        ' written.
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Restauración  realizada exitosamente"))
        Assert.Equal(1, CInt(Sesion.Consultar("SELECT COUNT(*) FROM USUARIO WHERE DESUSUARIO = '" & nombre & "'")))
        r.Close()
        IO.Directory.Delete(carpeta, True)
    End Sub

    ' A folder typed into the box, not picked in the dialog, takes the copy.
    <Fact>
    Public Sub Backup_CarpetaEscritaCopia()
        Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), Unico("copia"))
        IO.Directory.CreateDirectory(carpeta)
        Dim b = Sesion.Abrir(Of Stock.Backup)()
        b.TextBox3.Text = carpeta
        Llamar(b, "cmdBackup_Click")
        Assert.Single(IO.Directory.GetFiles(carpeta))
        b.Close()
        IO.Directory.Delete(carpeta, True)
    End Sub

    <Fact>
    Public Sub Backup_SinCarpetaNoCopia()
        Dim b = Sesion.Abrir(Of Stock.Backup)()
        ' Neither the box nor Direccion gives a folder, so the screen reports it on the main popup
        ' and no success message appears.
        Llamar(b, "cmdBackup_Click")
        Assert.Equal("No existe el directorio del backup", Popup())
        Assert.DoesNotContain(Sesion.Mensajes, Function(m) m.Contains("exitosamente"))
        b.Close()
    End Sub

    ' A new branch holding a product kept by serial (two items in, one sold, its stock wrong) and a
    ' product with no stock row there yet.
    Private Shared Function SucursalConStock(ByRef conSerie As Long, ByRef sinSerie As Long) As String
        Sesion.Iniciar()
        Dim suc = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODSUCURSAL), 0) + 1 FROM SUCURSAL"))
        ' num has eight characters, S and seven hex digits; it serves as the branch number, in the
        ' branch description and, with the digit p, in each product's barcode and name.
        Dim num = Unico("S").Substring(0, 8)
        BD.ABD.Ejecutar("INSERT INTO SUCURSAL (CODSUCURSAL, NUMSUCURSAL, DESSUCURSAL, CODEMPRESA) VALUES (" & suc & ", '" & num & "', 'DEPOSITO " & num & "', 1)")
        ' p = 0 becomes conSerie and p = 1 becomes sinSerie; each product code is MAX+1, read just
        ' before its insert.
        For Each p In New Long() {0, 1}
            Dim cod = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODPRODUCTO), 0) + 1 FROM PRODUCTOS"))
            BD.ABD.Ejecutar("INSERT INTO PRODUCTOS (CODPRODUCTO, CODIGOBARRA, DESPRODUCTO, CODEMPRESA) VALUES (" & cod & ", '" & num & p & "', 'PRODUCTO " & num & p & "', 1)")
            If p = 0 Then conSerie = cod Else sinSerie = cod
        Next
        ' The serial product's stock is 7, on purpose not matching its items, so verification has
        ' something to correct; the other product gets no row here.
        BD.ABD.Ejecutar("INSERT INTO PRODUCTOSUCURSAL (CODPRODUCTO, CODSUCURSAL, CANTIDAD, CODEMPRESA) VALUES (" & conSerie & ", " & suc & ", 7, 1)")
        ' Items with ESTADO 0, 0 and 1, each coded MAX+1 inside its own INSERT;
        ' Verificacion_RehaceLaExistenciaDeLaSucursal expects stock 2, the two with ESTADO 0.
        For Each estado In New Integer() {0, 0, 1}
            BD.ABD.Ejecutar("INSERT INTO EQUIPOSSTOCK (CODEQUIPO, ESN, CODPRODUCTO, CODSUCURSAL, ESTADO, CODEMPRESA) SELECT ISNULL(MAX(CODEQUIPO), 0) + 1, '" & _
                Unico("E") & "', " & conSerie & ", " & suc & ", " & estado & ", 1 FROM EQUIPOSSTOCK")
        Next
        Return num
    End Function

    Private Shared Function Verificar(ByVal sucursal As String, ByVal respuesta As DialogResult) As Stock.Verificacion
        Dim f = Sesion.Abrir(Of Stock.Verificacion)()
        f.TextBox2.Text = sucursal
        ' The answer to the screen's confirmation is queued before Verificar is clicked; tests
        ' pass Yes to run the verification and No to check that nothing changes.
        Sesion.Responder(respuesta)
        f.cmdVerificar.PerformClick()
        Sesion.Esperar()
        Return f
    End Function

    Private Shared Function Existencia(ByVal producto As Long, ByVal sucursal As String) As Object
        Dim t = BD.ABD.Consulta("SELECT PS.CANTIDAD FROM PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL WHERE PS.CODPRODUCTO = " & producto & " AND S.NUMSUCURSAL = '" & sucursal & "'").Tables(0)
        ' Nothing means there is no row for that product in the branch, which the tests tell apart
        ' from a stock of 0.
        If t.Rows.Count = 0 Then Return Nothing
        Return CDec(t.Rows(0)(0))
    End Function

    <Fact>
    Public Sub Verificacion_RehaceLaExistenciaDeLaSucursal()
        Dim conSerie, sinSerie As Long
        Dim suc = SucursalConStock(conSerie, sinSerie)
        Dim f = Verificar(suc, DialogResult.Yes)
        Assert.Equal("La verificación se ha realizado correctamente", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(2D, CDec(Existencia(conSerie, suc)))
        Assert.Equal(0D, CDec(Existencia(sinSerie, suc)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Verificacion_SucursalInexistenteOSinConfirmarNoCambiaNada()
        Dim conSerie, sinSerie As Long
        Dim suc = SucursalConStock(conSerie, sinSerie)
        Dim f = Verificar("NOEXISTE", DialogResult.Yes)
        Assert.Equal("No existen registros de disponibles para la verificación", f.WinPopup1.WinPopupMensaje)
        f.Close()
        ' Answering No on a real branch leaves the wrong stock of 7 and still no row for the
        ' second product.
        f = Verificar(suc, DialogResult.No)
        Assert.Equal(7D, CDec(Existencia(conSerie, suc)))
        Assert.Null(Existencia(sinSerie, suc))
        f.Close()
    End Sub

    ' '*' in the branch box opens the search; the branch picked there goes into the box.
    <Fact>
    Public Sub Verificacion_AsteriscoPoneLaSucursalElegida()
        Dim conSerie, sinSerie As Long
        Dim suc = SucursalConStock(conSerie, sinSerie)
        Dim f = Sesion.Abrir(Of Stock.Verificacion)()
        ' Registered before the '*' key press: when BuscadoresGrilla opens, it searches by
        ' description, waits 1500 ms for results, mouses up inside the first row's cell and
        ' double-clicks to choose it.
        Sesion.AlAbrir("BuscadoresGrilla",
            Sub(b)
                Dim buscador = CType(b, Stock.BuscadoresGrilla)
                buscador.opDescripcion.Checked = True
                buscador.TxtBuscar.Text = "DEPOSITO " & suc
                Sesion.Esperar(1500)
                ' Row 0, column 1; the click point sits 2 pixels inside the cell's top-left corner
                ' so that it lands within the cell.
                Dim celda = buscador.dgResultado.GetCellBounds(0, 1)
                Sesion.Llamar(buscador, "dgResultado_MouseUp", buscador.dgResultado, New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0))
                Sesion.Llamar(buscador, "dgResultado_DoubleClick")
            End Sub)
        Sesion.Llamar(f, "TextBox2_KeyPress", f.TextBox2, New KeyPressEventArgs("*"c))
        Assert.Equal(suc, f.TextBox2.Text)
        Assert.Equal("DEPOSITO " & suc, f.Label5.Text)
        f.Close()
    End Sub

    Private Shared Function EntrarAdministrador(ByVal nombre As String, ByVal clave As String) As Stock.AccesoAdministrador
        Sesion.Iniciar()
        ' Created with New and Show rather than Sesion.Abrir; the name's Validated handler runs
        ' before the password is typed and Aceptar is pressed, as tabbing through the form would.
        Dim f As New Stock.AccesoAdministrador
        f.Show()
        Sesion.Esperar()
        f.TextBox1.Text = nombre
        Llamar(f, "TextBox1_Validated")
        f.TextBox2.Text = clave
        f.btnAceptar.PerformClick()
        Sesion.Esperar()
        Return f
    End Function

    <Fact>
    Public Sub AccesoAdministrador_AdministradorAutoriza()
        Dim nombre = Unico("JEFE")
        NuevoUsuario(nombre, "clave1", 1)
        Dim f = EntrarAdministrador(nombre, "clave1")
        Assert.Equal(1, f.NivelDevuelto)
        Assert.False(f.Visible)
        RestaurarSesion()
    End Sub

    <Fact>
    Public Sub AccesoAdministrador_UsuarioComunNoAutoriza()
        Dim nombre = Unico("CAJA")
        NuevoUsuario(nombre, "clave1", 2)
        Dim f = EntrarAdministrador(nombre, "clave1")
        ' A level 2 user gets 0 back and a message saying it is not an administrator.
        Assert.Equal(0, f.NivelDevuelto)
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("no está registrado como Administrador"))
        RestaurarSesion()
    End Sub

    ' A cashier logs in with the collector's number and the password of the user tied to it,
    ' and gets the cash desk assigned to that collector in the branch.
    <Fact>
    Public Sub AccesoCajero_EntraConSuCaja()
        Dim nombre = Unico("CAJERO")
        Dim usu = NuevoUsuario(nombre, "CLAVE9", 2)
        ' Collector and cash desk codes are MAX+1; the collector's USUARIO ties it to the new
        ' user, and the desk is in branch 1, with C and K prefixes on the numbers the labels are
        ' checked against.
        Dim cob = CLng(Sesion.Consultar("SELECT ISNULL(MAX(CODCOBRADOR), 0) + 1 FROM COBRADOR"))
        Dim caja = CLng(Sesion.Consultar("SELECT ISNULL(MAX(NUMCAJA), 0) + 1 FROM CAJA"))
        BD.ABD.Ejecutar("INSERT INTO COBRADOR (CODCOBRADOR, NUMCOBRADOR, DESCOBRADOR, USUARIO, CODEMPRESA) VALUES (" & cob & ", 'C" & cob & "', '" & nombre & "', " & usu & ", 1)")
        BD.ABD.Ejecutar("INSERT INTO CAJA (NUMCAJA, NUMEROCAJA, DESCAJA, CODCOBRADOR, CODSUCURSAL, CODEMPRESA) VALUES (" & caja & ", 'K" & caja & "', 'CAJA PRUEBA', " & cob & ", 1, 1)")
        ' Cleared so that the final check shows the login itself set the desk number.
        Stock.Principal.NumCaja = 0
        Dim f = Sesion.Abrir(Of Stock.AccesoCajero)()
        f.TextBox1.Text = "C" & cob
        Llamar(f, "TextBox1_Validated")
        Assert.Equal(nombre, f.Label1.Text)
        Assert.Equal("Caja Nº K" & caja, f.Label5.Text)
        ' Lowercase 'clave9' is refused although the stored value came through UPPER, so this
        ' screen compares the password as typed.
        f.TextBox2.Text = "clave9"
        f.btnAceptar.PerformClick()
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Password incorrecto"))
        Assert.True(f.Visible)
        f.TextBox2.Text = "CLAVE9"
        f.btnAceptar.PerformClick()
        Sesion.Esperar()
        Assert.False(f.Visible)
        ' Tag True marks an accepted login, and NumCaja then holds the collector's desk.
        Assert.True(CBool(f.Tag))
        Assert.Equal(caja, CLng(Stock.Principal.NumCaja))
        Stock.Principal.NumCaja = 0
    End Sub

    <Fact>
    Public Sub Texto_MuestraElArchivoYLoLimpia()
        Dim archivo = IO.Path.Combine(IO.Path.GetTempPath(), Unico("texto") & ".txt")
        IO.File.WriteAllText(archivo, "PRIMERA LINEA" & vbLf & "SEGUNDA LINEA")
        Sesion.Iniciar()
        Dim f As New Stock.Texto
        ' direccion is set before Show; the text is checked once the form has shown.
        f.direccion = archivo
        f.Show()
        Sesion.Esperar()
        Assert.Contains("SEGUNDA LINEA", f.RichTextBox1.Text)
        f.MenuItem8.PerformClick()
        Assert.Equal("", f.RichTextBox1.Text)
        Assert.Equal("", f.direccion)
        f.Close()
        IO.File.Delete(archivo)
    End Sub

    <Fact>
    Public Sub Texto_ExportaUnTxtComoTextoPlano()
        Dim archivo = IO.Path.Combine(IO.Path.GetTempPath(), Unico("texto") & ".txt"), copia = archivo.Replace(".txt", "-copia.txt")
        IO.File.WriteAllText(archivo, "PRIMERA LINEA" & vbLf & "SEGUNDA LINEA")
        Sesion.Iniciar()
        Dim f As New Stock.Texto
        f.direccion = archivo
        f.Show()
        Sesion.Esperar()
        f.SaveFileDialog1.FileName = copia
        ' When the Save dialog opens, its Save button is clicked, keeping the FileName set above.
        Sesion.AlAbrir("DialogForm", Sub(d) d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick())
        f.MenuItem6.PerformClick()
        ' StartsWith rather than Equal, so the exported file may carry more after the text.
        Assert.StartsWith("PRIMERA LINEA" & vbLf & "SEGUNDA LINEA", IO.File.ReadAllText(copia))
        f.Close()
        IO.File.Delete(archivo) : IO.File.Delete(copia)
    End Sub

    Private Shared Function Filtrar(ByVal texto As String) As Stock.FiltroGarteRo
        Sesion.Iniciar()
        Dim f As New Stock.FiltroGarteRo
        ' Code, number and description columns for the search; the condition built in the test
        ' below uses Descripcion because opDescripcion is checked.
        f.Codigo = "CODPAIS" : f.NumCodigo = "NUMPAIS" : f.Descripcion = "DESPAIS"
        f.Show()
        Sesion.Esperar()
        f.opDescripcion.Checked = True
        f.TxtBuscar.Text = texto
        f.cmdAceptar.PerformClick()
        Sesion.Esperar()
        Return f
    End Function

    <Fact>
    Public Sub FiltroGarteRo_ArmaLaCondicionDeBusqueda()
        Dim f = Filtrar("d'or")
        ' d'or becomes UPPER(DESPAIS) LIKE '%D''OR%': uppercased, with the quote doubled and the
        ' text wrapped in %.
        Assert.Equal("UPPER(DESPAIS) LIKE '%D''OR%'", f.sentencia)
        Assert.Equal(DialogResult.OK, f.DialogResult)
        Assert.False(f.Visible)
    End Sub

    <Fact>
    Public Sub FiltroGarteRo_SinTextoNoBusca()
        ' Two spaces count as no text: no condition is built, a popup asks for letters and the
        ' form stays open.
        Dim f = Filtrar("  ")
        Assert.Equal("Ingrese Primeras Letras de Búsqueda", Popup())
        Assert.Equal("", f.sentencia)
        Assert.True(f.Visible)
        f.Close()
    End Sub
End Class
