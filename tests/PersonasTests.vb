Imports Xunit
Imports System.Windows.Forms

''' <summary>
''' The people catalogs (collectors, sellers and their types, supervisors, customer types, segments,
''' lines of business, drivers, transport types, buyers, card scales, customer transfer), worked
''' through their screens as a user would.
''' </summary>
Public Class PersonasTests

#Region "Ayudas"
    ''' <summary>
    ''' Counter that Unico appends to the clock value, so two calls in the same millisecond still
    ''' differ; every test in the class shares it.
    ''' </summary>
    Private Shared sec As Integer

    ''' <summary>A number no other run has used, of up to 9 digits.</summary>
    Private Shared Function Unico() As String
        sec += 1
        ' Ticks \ 10000 gives milliseconds, and Mod applies after \, so the clock part is
        ' milliseconds modulo 10,000,000, at most seven digits. The counter is then appended as
        ' text: 4821337 ms with sec at 3 gives "48213373". The clock part repeats every 10,000,000
        ' ms, while the counter grows with each call in the process.
        Return (DateTime.Now.Ticks \ 10000 Mod 10000000).ToString & sec
    End Function

    ''' <summary>
    ''' Searches the whole control tree, nested containers included, and takes the first control
    ''' with that name. No match raises IndexOutOfRangeException, and a control of another type
    ''' fails the cast.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal nombre As String) As T
        Return CType(f.Controls.Find(nombre, True)(0), T)
    End Function

    ''' <summary>
    ''' PerformClick runs the button's Click handler as a user's click would. Sesion.Esperar(30)
    ''' follows, and every helper here that presses a button goes through this pause.
    ''' </summary>
    Private Shared Sub Pulsar(ByVal f As Form, ByVal boton As String)
        Ctl(Of Button)(f, boton).PerformClick()
        Sesion.Esperar(30)
    End Sub

    ''' <summary>
    ''' Sets Text through the base Control type, so any named control takes the value, whatever its
    ''' kind.
    ''' </summary>
    Private Shared Sub Escribir(ByVal f As Form, ByVal caja As String, ByVal texto As String)
        Ctl(Of Control)(f, caja).Text = texto
    End Sub

    ''' <summary>New, the number and description typed, Save.</summary>
    Private Shared Sub Alta(ByVal f As Form, ByVal numero As String, ByVal descripcion As String, Optional ByVal llenar As Action = Nothing)
        ' llenar runs after the number and description are typed and before Save, so any extra
        ' fields it sets go into the same save.
        Pulsar(f, "cmdNuevo")
        Escribir(f, "TextBox1", numero)
        Escribir(f, "TextBox2", descripcion)
        If llenar IsNot Nothing Then llenar()
        Pulsar(f, "cmdGrabar")
    End Sub

    ''' <summary>Modify, a new description, Save.</summary>
    Private Shared Sub Cambio(ByVal f As Form, ByVal descripcion As String)
        Pulsar(f, "cmdModificar")
        Escribir(f, "TextBox2", descripcion)
        Pulsar(f, "cmdGrabar")
    End Sub

    ''' <summary>Delete, answering frmMensaje with Yes.</summary>
    Private Shared Sub Baja(ByVal f As Form)
        ' The handler is registered before the click because the confirmation window opens during
        ' the click.
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        Pulsar(f, "cmdEliminar")
    End Sub

    ''' <summary>The last text shown in the main window's popup.</summary>
    Private Shared Function Aviso() As String
        ' Only the latest message is read, so each check has to come right after the action that
        ' shows it.
        Return Stock.Principal.MDI.WinPopup1.WinPopupMensaje
    End Function

    ''' <summary>The report button's data (first table), its viewer closed again.</summary>
    Private Shared Function Informe(ByVal f As Form) As DataTable
        ' The viewer answers a mouse move with a message box ("hola"): the pointer is kept off it.
        Cursor.Position = New Drawing.Point(1279, 1023)
        ' The report button leaves the viewer in Stock.Principal.Ver and the report object in
        ' Stock.Principal.reporte. The viewer is closed at once; the report object is read
        ' afterwards.
        Pulsar(f, "cmdReporte")
        Stock.Principal.Ver.Close()
        Return CType(Stock.Principal.reporte, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataSource.Tables(0)
    End Function

    ''' <summary>The report order a right click on the report button asks for: 0 alphabetical, 1 by number.</summary>
    Private Shared Sub Orden(ByVal f As Form, ByVal tipo As Integer)
        ' Writes the form's private instance field tipo through reflection, the value a right
        ' click would leave there, so it must be set before Informe. If the form has no such
        ' field, GetField returns Nothing and the call fails with NullReferenceException.
        f.GetType().GetField("tipo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, tipo)
    End Sub

    Private Shared Function Columna(ByVal t As DataTable, ByVal nombre As String) As List(Of String)
        ' Each cell goes through CStr and Trim, so padded values compare equal to the plain
        ' numbers the tests create. A DBNull cell makes CStr throw.
        Return t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(nombre)).Trim).ToList
    End Function

    ''' <summary>
    ''' A two-box catalog: two rows added, the first changed, the last and first rows shown, the
    ''' report listing both, the second deleted.
    ''' </summary>
    Private Shared Sub Catalogo(Of T As {Form, New})(ByVal tabla As String, ByVal numero As String, ByVal descripcion As String, Optional ByVal informeNumero As String = Nothing)
        ' T is the screen's form type. tabla, numero and descripcion name the table and its
        ' columns for the SQL checks; informeNumero names the number column in the report data,
        ' which can differ, as NUMLINEA for LINEANEGOCIO.
        Dim f As T = Sesion.Abrir(Of T)()
        ' Two fresh numbers, so these rows do not meet rows made by other runs.
        Dim a As String = Unico(), b As String = Unico()
        Alta(f, a, "PRIMERO " & a)
        Alta(f, b, "SEGUNDO " & b)
        ' Checked once, after the second save; both saves go through the same Save button.
        Assert.Equal("Registro guardado correctamente", Aviso())
        ' After saving, the screen stays on the record just saved, which is b.
        Assert.Equal(b, Ctl(Of TextBox)(f, "TextBox1").Text.Trim)
        ' Going back one must land on a, saved just before b; the change below then applies to a.
        Pulsar(f, "cmdAnterior")
        Assert.Equal(a, Ctl(Of TextBox)(f, "TextBox1").Text.Trim)
        Cambio(f, "CAMBIADO " & a)
        ' The count shows the new description was written to the row with number a rather than
        ' added as another row.
        Assert.Equal(1, Contar(tabla & " WHERE " & numero & " = '" & a & "' AND " & descripcion & " = 'CAMBIADO " & a & "'"))
        ' Catalogs without a report check pass Nothing, as Segmento does.
        If informeNumero IsNot Nothing Then
            Dim nums As List(Of String) = Columna(Informe(f), informeNumero)
            Assert.Contains(a, nums)
            Assert.Contains(b, nums)
        End If
        ' Moving to the last record must land on b, so the delete removes the second row. The two
        ' counts below show b gone and a kept.
        Pulsar(f, "cmdUltimo")
        Baja(f)
        Assert.Equal("Registro Eliminado", Aviso())
        Assert.Equal(0, Contar(tabla & " WHERE " & numero & " = '" & b & "'"))
        Assert.Equal(1, Contar(tabla & " WHERE " & numero & " = '" & a & "'"))
        f.Close()
    End Sub
    ''' <summary>A row made for the test straight in the table, numbered MAX + 1, of company 1; its code.</summary>
    Private Shared Function Crear(ByVal tabla As String, ByVal codigo As String, ByVal columnas As String, ByVal valores As String) As Long
        ' INSERT with SELECT MAX and no GROUP BY yields exactly one row even on an empty table.
        ' The code is the highest plus one, or 1 when the table is empty; with 41 the new row gets
        ' 42. valores is pasted as SQL, so callers quote text values themselves. CODEMPRESA is
        ' always 1.
        BD.ABD.Ejecutar("INSERT INTO " & tabla & " (" & codigo & ", " & columnas & ", CODEMPRESA) SELECT ISNULL(MAX(" & codigo & "), 0) + 1, " & valores & ", 1 FROM " & tabla)
        ' The code is read back as the table's MAX, which is the row just inserted when nothing
        ' else has written to the table in between.
        Return CLng(Sesion.Consultar("SELECT MAX(" & codigo & ") FROM " & tabla))
    End Function

    Private Shared Sub Llamar(ByVal f As Form, ByVal metodo As String)
        ' Runs a form method by name, such as AgregarSalarios on HistoricoVendedor, for steps this
        ' class reaches without a button, then pauses as Pulsar does.
        Sesion.Llamar(f, metodo)
        Sesion.Esperar(30)
    End Sub
#End Region

#Region "Un recorrido por pantalla"
    <Fact>
    Public Sub EjecutivoCta_AltaCambioInformeBaja()
        Catalogo(Of Stock.EjecutivoCta)("EJECUTIVOCTA", "NUMEJECUTIVO", "DESEJECUTIVO", "NUMEJECUTIVO")
    End Sub

    <Fact>
    Public Sub TipoVendedor_AltaCambioInformeBaja()
        Catalogo(Of Stock.TipoVendedor)("TIPOVENDEDOR", "NUMTIPOVENDEDOR", "DESTIPOVENDEDOR", "NUMTIPOVENDEDOR")
    End Sub

    <Fact>
    Public Sub TipoCliente_AltaCambioInformeBaja()
        Catalogo(Of Stock.TipoCliente)("TIPOCLIENTE", "NUMTIPOCLIENTE", "DESTIPOCLIENTE", "NUMTIPOCLIENTE")
    End Sub

    <Fact>
    Public Sub Segmento_AltaCambioBaja()
        ' No report column is passed, so this walk-through skips the report check.
        Catalogo(Of Stock.Segmento)("SEGMENTO", "NUMSEGMENTO", "DESSEGMENTO")
    End Sub

    <Fact>
    Public Sub LineaNegocio_AltaCambioInformeBaja()
        ' In the report data the number column is NUMLINEA, not the table's NUMLINEANEGOCIO.
        Catalogo(Of Stock.LineaNegocio)("LINEANEGOCIO", "NUMLINEANEGOCIO", "DESLINEANEGOCIO", "NUMLINEA")
    End Sub

    <Fact>
    Public Sub LineaNegocioCliPro_AltaCambioInformeBaja()
        ' A second screen over the same LINEANEGOCIO table, checked with the same columns as
        ' LineaNegocio.
        Catalogo(Of Stock.LineaNegocioCliPro)("LINEANEGOCIO", "NUMLINEANEGOCIO", "DESLINEANEGOCIO", "NUMLINEA")
    End Sub

    <Fact>
    Public Sub TipoTransporte_AltaCambioInformeBaja()
        Catalogo(Of Stock.TipoTransporte)("TIPOTRANSPORTE", "NUMTRANSPORTE", "DESTRANSPORTE", "NUMTRANSPORTE")
    End Sub

    <Fact>
    Public Sub ResponsableCompra_AltaCambioInformeBaja()
        Catalogo(Of Stock.ResponsableCompra)("RESPONSABLE", "NUMRESPONSABLE", "DESRESPONSABLE", "NUMRESPONSABLE")
    End Sub

    <Fact>
    Public Sub Cobrador_GuardaUsuarioYRubros()
        Dim f = Sesion.Abrir(Of Stock.Cobrador)()
        Dim a As String = Unico()
        Alta(f, a, "COBRADOR " & a, Sub()
                                        ' The user is given only by code in Tag. After the save
                                        ' the box shows the name for code 1, ADMIN, as checked
                                        ' below.
                                        f.TextBox3.Tag = 1
                                        ' Unchecked here and stored as TIPO_MASIVO = 0. The test
                                        ' never sets TIPO_TELEFONIA, so the 1 checked below comes
                                        ' from the screen itself.
                                        f.CheckBox2.Checked = False
                                    End Sub)
        Assert.Equal(1, Contar("COBRADOR WHERE NUMCOBRADOR = '" & a & "' AND USUARIO = 1 AND TIPO_TELEFONIA = 1 AND TIPO_MASIVO = 0"))
        Assert.Equal("ADMIN", f.TextBox3.Text.Trim)
        Cambio(f, "OTRO " & a)
        ' The report is taken after the change, so its description column must already hold the
        ' new text.
        Dim t As DataTable = Informe(f)
        Assert.Contains("OTRO " & a, Columna(t, "DESCOBRADOR"))
        ' The delete removes the record still on screen, the one just changed.
        Baja(f)
        Assert.Equal(0, Contar("COBRADOR WHERE NUMCOBRADOR = '" & a & "'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Choferes_GuardaCedula()
        Dim f = Sesion.Abrir(Of Stock.Choferes)()
        Dim a As String = Unico()
        ' The identity number goes into TextBox3 within the New–Save sequence; the modify below
        ' replaces it.
        Alta(f, a, "CHOFER " & a, Sub() f.TextBox3.Text = "1234567")
        Pulsar(f, "cmdModificar")
        f.TextBox3.Text = "7654321"
        Pulsar(f, "cmdGrabar")
        ' Only the second value is searched for, so a count of 1 shows the first value was
        ' overwritten rather than kept beside it.
        Assert.Equal(1, Contar("CHOFERES WHERE NUMCHOFER = '" & a & "' AND NUMCEDULA = '7654321'"))
        Assert.Contains(a, Columna(Informe(f), "NUMCHOFER"))
        Baja(f)
        Assert.Equal(0, Contar("CHOFERES WHERE NUMCHOFER = '" & a & "'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub EscalaTarjetas_GuardaPorcentajesYTopes()
        Dim f = Sesion.Abrir(Of Stock.EscalaTarjetas)()
        Dim a As String = Unico()
        Alta(f, a, "ESCALA " & a, Sub()
                                      ' The amount boxes read comma as the decimal sign and dot as
                                      ' the thousands separator. "1,5" is stored as 1.5 and
                                      ' "1.000.000" as 1000000; a plain "9000000" is stored as is.
                                      f.TxtMoneda2.Text = "1,5"
                                      f.TxtMoneda1.Text = "1.000.000"
                                      f.TxtMoneda12.Text = "9000000"
                                  End Sub)
        ' PORCENTAJE3 was never typed, so an untouched amount box is stored as 0.
        Assert.Equal(1, Contar("ESCALATARJETAS WHERE NUMESCALA = '" & a & "' AND PORCENTAJE = 1.5 AND TOPEIMPORTE = 1000000 AND TOPEIMPORTE6 = 9000000 AND PORCENTAJE3 = 0"))
        Pulsar(f, "cmdModificar")
        ' The check below pairs TxtMoneda3 with PORCENTAJE2, so box numbers do not follow column
        ' numbers. PORCENTAJE must still be 1.5 after the modify.
        f.TxtMoneda3.Text = "2"
        Pulsar(f, "cmdGrabar")
        Assert.Equal(1, Contar("ESCALATARJETAS WHERE NUMESCALA = '" & a & "' AND PORCENTAJE2 = 2 AND PORCENTAJE = 1.5"))
        Baja(f)
        Assert.Equal(0, Contar("ESCALATARJETAS WHERE NUMESCALA = '" & a & "'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Supervisor_GuardaZonaSucursalYTopes()
        ' A zone of its own is created first, so the combo below gets a value that only this test
        ' uses.
        Dim z As Long = Crear("ZONA", "CODZONA", "NUMZONA, DESZONA", "'Z" & Unico() & "', 'ZONA SUPERVISOR'")
        Dim f = Sesion.Abrir(Of Stock.Supervisor)()
        Dim a As String = Unico()
        Alta(f, a, "SUPERVISOR " & a, Sub()
                                          f.TextBox4.Text = "021 555"
                                          ' Text carries the branch number and Tag its code; the
                                          ' stored CODSUCURSAL = 1 comes from the Tag.
                                          f.TextBox7.Text = "1"
                                          f.TextBox7.Tag = 1
                                          ' The code is passed as Integer. After the save it is
                                          ' read back and compared with z.
                                          f.FlatComboBox1.SelectedValue = CInt(z)
                                          f.TxtMoneda1.Text = "1.500.000"
                                      End Sub)
        Assert.Equal(1, Contar("SUPERVISORVENTA WHERE NUMSUPERVISOR = '" & a & "' AND DESCRIPCION = 'SUPERVISOR " & a & "' AND CODZONA = " & z & " AND CODSUCURSAL = 1 AND MAXIMO = 1500000 AND TELEFONO = '021 555'"))
        ' Once the record is saved, branch code 1 is shown by name.
        Assert.Equal("CASA CENTRAL", f.Label10.Text.Trim)
        Assert.Equal(z, CLng(f.FlatComboBox1.SelectedValue))
        Cambio(f, "JEFE " & a)
        Assert.Contains("JEFE " & a, Columna(Informe(f), "DESSUPERVISOR"))
        Baja(f)
        Assert.Equal(0, Contar("SUPERVISORVENTA WHERE NUMSUPERVISOR = '" & a & "'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Vendedor_GuardaTodoLoQueLlevaDelVendedor()
        Dim u As String = Unico()
        ' The type, zone and circuit rows share the suffix u and differ by the prefixes T, Z and
        ' C. The numbers typed below therefore match the rows made here.
        Dim tv As Long = Crear("TIPOVENDEDOR", "CODTIPOVENDEDOR", "NUMTIPOVENDEDOR, DESTIPOVENDEDOR", "'T" & u & "', 'TIPO " & u & "'")
        Dim z As Long = Crear("ZONA", "CODZONA", "NUMZONA, DESZONA", "'Z" & u & "', 'ZONA " & u & "'")
        Dim c As Long = Crear("CIRCUITO", "CODCIRCUITO", "NUMCIRCUITO, DESCIRCUITO", "'C" & u & "', 'CIRCUITO " & u & "'")
        Dim f = Sesion.Abrir(Of Stock.Vendedor)()
        Dim a As String = Unico()
        Alta(f, a, "VENDEDOR " & a, Sub()
                                        f.TextBox3.Text = "MCAL. LOPEZ 1"
                                        ' Text holds the number a user would see and Tag the code
                                        ' that is stored; CODTIPOVENDEDOR is checked against tv.
                                        f.TextBox6.Text = "T" & u : f.TextBox6.Tag = tv
                                        f.TextBox7.Text = "1" : f.TextBox7.Tag = 1
                                        f.TextBox8.Text = "1" : f.TextBox8.Tag = 1
                                        ' The user is given only by code; the box later shows
                                        ' ADMIN.
                                        f.TextBox9.Tag = 1
                                        f.TextBox12.Text = "Z" & u : f.TextBox12.Tag = z
                                        f.TextBox15.Text = "C" & u : f.TextBox15.Tag = c
                                        ' TextBox19 feeds CODCIRCUITO8 in the check below.
                                        ' CODCIRCUITO2, for which no box is filled, must stay
                                        ' NULL.
                                        f.TextBox19.Tag = c
                                        f.TxtMoneda1.Text = "2.000.000"
                                    End Sub)
        ' ESTADO = 1 and PUNTOEXPEDISION = '0' are not set by the test, so they are what the
        ' screen gives a new record.
        Assert.Equal(1, Contar("VENDEDOR WHERE NUMVENDEDOR = '" & a & "' AND DIRECCION = 'MCAL. LOPEZ 1' AND CODTIPOVENDEDOR = " & tv & " AND CODSUCURSALPERTENECE = 1 AND CODSUCURSALPRODUCTO = 1 " & _
            "AND USUARIO = 1 AND CODZONA = " & z & " AND CODCIRCUITO = " & c & " AND CODCIRCUITO8 = " & c & " AND CODCIRCUITO2 IS NULL AND MAXIMO = 2000000 AND ESTADO = 1 AND PUNTOEXPEDISION = '0'"))
        Assert.Equal(a, f.TextBox1.Text.Trim)
        ' The labels show descriptions looked up from the codes placed in Tag.
        Assert.Equal("TIPO " & u, f.Label9.Text.Trim)
        Assert.Equal("CIRCUITO " & u, f.Label31.Text.Trim)
        Assert.Equal("ADMIN", f.TextBox9.Text.Trim)
        Pulsar(f, "cmdModificar")
        ' Unchecking CheckBox1 is stored as ESTADO = 0. CODZONA is checked again to show the
        ' modify kept the untouched fields.
        f.CheckBox1.Checked = False
        f.TextBox4.Text = "0981 111"
        Pulsar(f, "cmdGrabar")
        Assert.Equal(1, Contar("VENDEDOR WHERE NUMVENDEDOR = '" & a & "' AND ESTADO = 0 AND TELEFONO = '0981 111' AND CODZONA = " & z))
        Dim t As DataTable = Informe(f)
        Assert.Contains(a, Columna(t, "NUMVENDEDOR"))
        ' The title is carried in the report data as a column; the first row's value is checked.
        Assert.Equal("Listado de Vendedores", CStr(t.Rows(0)("TITULO")))
        Baja(f)
        Assert.Equal(0, Contar("VENDEDOR WHERE NUMVENDEDOR = '" & a & "'"))
        f.Close()
    End Sub

    <Fact>
    Public Sub HistoricoVendedor_GuardaPeriodosYMarcaElVigente()
        Dim u As String = Unico()
        ' Two types, one for each period; the record starts with the first.
        Dim t1 As Long = Crear("TIPOVENDEDOR", "CODTIPOVENDEDOR", "NUMTIPOVENDEDOR, DESTIPOVENDEDOR", "'A" & u & "', 'MOSTRADOR'")
        Dim t2 As Long = Crear("TIPOVENDEDOR", "CODTIPOVENDEDOR", "NUMTIPOVENDEDOR, DESTIPOVENDEDOR", "'B" & u & "', 'CALLE'")
        ' Created last, so its code is the highest and cmdUltimo should land on it, as the next
        ' assertion confirms.
        Dim v As Long = Crear("VENDEDOR", "CODVENDEDOR", "NUMVENDEDOR, DESVENDEDOR, CODTIPOVENDEDOR", "'" & u & "', 'VENDEDOR " & u & "', " & t1)
        Dim f = Sesion.Abrir(Of Stock.HistoricoVendedor)()
        Pulsar(f, "cmdUltimo")
        Assert.Equal(u, f.TextBox1.Text.Trim)
        ' First period: type t1. Fecha1 is the start and Fecha3 the end, as FECHAVIGENCIAHASTA in
        ' the report shows later.
        f.TextBox2.Tag = t1 : f.TextBox2.Text = "A" & u : f.Label7.Text = "MOSTRADOR"
        f.Fecha1.Text = "01/01/2024" : f.Fecha3.Text = "31/12/2024"
        Llamar(f, "AgregarSalarios")
        f.TextBox2.Tag = t2 : f.TextBox2.Text = "B" & u
        f.Fecha1.Text = "01/01/2025"
        ' Checking FlatCheckBox1 makes this period the current one. Its row gets TIPO = 1 and no
        ' end date, even though Fecha3 still holds 31/12/2024, and VENDEDOR's CODTIPOVENDEDOR
        ' becomes t2.
        f.FlatCheckBox1.Checked = True
        Llamar(f, "AgregarSalarios")
        Assert.Equal(2, Contar("HISTORICOVENDEDOR WHERE CODVENDEDOR = " & v))
        Assert.Equal(1, Contar("HISTORICOVENDEDOR WHERE CODVENDEDOR = " & v & " AND TIPO = 1 AND CODTIPOVENDEDOR = " & t2 & " AND FECHAVIGENCIAHASTA IS NULL"))
        Assert.Equal(1, Contar("VENDEDOR WHERE CODVENDEDOR = " & v & " AND CODTIPOVENDEDOR = " & t2))
        Dim grilla As DataTable = CType(f.dgSalarios.DataSource, DataTable)
        Assert.Equal(2, grilla.Rows.Count)
        ' The grid lists the closed period first, with TIPO False, and the current one second.
        Assert.Equal({False, True}, grilla.Rows.Cast(Of DataRow).Select(Function(x) CBool(x("TIPO"))).ToArray)
        ' By number; the report's first row is then the closed period, with its end date as the
        ' text 31/12/2024.
        Orden(f, 1)
        Dim r As DataTable = Informe(f)
        Assert.Equal(2, r.Rows.Count)
        Assert.Equal("31/12/2024", CStr(r.Rows(0)("FECHAVIGENCIAHASTA")))
        ' One delete removes both history rows of the record, as the count shows.
        Baja(f)
        Assert.Equal(0, Contar("HISTORICOVENDEDOR WHERE CODVENDEDOR = " & v))
        f.Close()
    End Sub

    <Fact>
    Public Sub TraspasoDeClientes_PasaLosClientesAlOtroVendedor()
        Dim u As String = Unico()
        ' Origin and destination share u and are told apart by the O and D prefixes.
        Dim v1 As Long = Crear("VENDEDOR", "CODVENDEDOR", "NUMVENDEDOR, DESVENDEDOR", "'O" & u & "', 'ORIGEN'")
        Dim v2 As Long = Crear("VENDEDOR", "CODVENDEDOR", "NUMVENDEDOR, DESVENDEDOR", "'D" & u & "', 'DESTINO'")
        ' Both clients start with v1; the suffixes 1 and 2 keep their numbers apart.
        Crear("CLIENTES", "CODCLIENTE", "NUMCLIENTE, APELLIDO, CODVENDEDOR", "'" & u & "1', 'UNO', " & v1)
        Crear("CLIENTES", "CODCLIENTE", "NUMCLIENTE, APELLIDO, CODVENDEDOR", "'" & u & "2', 'DOS', " & v1)
        Dim f = Sesion.Abrir(Of Stock.TraspasoDeClientes)()
        f.txtOrigen.Text = "O" & u : f.txtOrigen.Tag = v1
        f.txtDestino.Text = "D" & u : f.txtDestino.Tag = v2
        ' The confirmation opens during the click, so its answer is registered first.
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        f.btnProcesar.PerformClick()
        Sesion.Esperar(30)
        Assert.Equal(2, Contar("CLIENTES WHERE CODVENDEDOR = " & v2))
        Assert.Equal(0, Contar("CLIENTES WHERE CODVENDEDOR = " & v1))
        Assert.Equal("Traspaso finalizado..", Aviso())
        ' After the transfer the origin box is cleared.
        Assert.Equal("", f.txtOrigen.Text)
        f.Close()
    End Sub
#End Region

#Region "Reglas"
    <Fact>
    Public Sub Traspaso_MismoVendedorNoHaceNada()
        Dim u As String = Unico()
        Dim v As Long = Crear("VENDEDOR", "CODVENDEDOR", "NUMVENDEDOR, DESVENDEDOR", "'M" & u & "', 'MISMO'")
        Crear("CLIENTES", "CODCLIENTE", "NUMCLIENTE, APELLIDO, CODVENDEDOR", "'" & u & "', 'UNO', " & v)
        Dim f = Sesion.Abrir(Of Stock.TraspasoDeClientes)()
        ' Only the Tags are set, and origin and destination carry the same code.
        f.txtOrigen.Tag = v : f.txtDestino.Tag = v
        f.btnProcesar.PerformClick()
        Sesion.Esperar(30)
        Assert.Equal(1, Contar("CLIENTES WHERE CODVENDEDOR = " & v))
        ' No handler answers frmMensaje here, so an open confirmation would still be found.
        ' Finding none shows the screen stopped before asking.
        Assert.False(Application.OpenForms.Cast(Of Form).Any(Function(x) TypeOf x Is Stock.frmMensaje))
        f.Close()
    End Sub

    <Fact>
    Public Sub TipoEnUso_NoSeBorra()
        Dim u As String = Unico()
        Dim f = Sesion.Abrir(Of Stock.TipoVendedor)()
        Alta(f, u, "EN USO")
        ' Alta returns nothing, so the type's code is read back by its number.
        Dim tv As Long = CLng(Sesion.Consultar("SELECT CODTIPOVENDEDOR FROM TIPOVENDEDOR WHERE NUMTIPOVENDEDOR = '" & u & "'"))
        ' A VENDEDOR row now refers to the type; this reference is what makes the delete refuse.
        Crear("VENDEDOR", "CODVENDEDOR", "NUMVENDEDOR, DESVENDEDOR, CODTIPOVENDEDOR", "'" & u & "', 'USA EL TIPO', " & tv)
        ' The screen still shows the type just saved, so the delete targets it.
        Baja(f)
        Assert.Equal("Registro no fue Eliminado", Aviso())
        Assert.Equal(1, Contar("TIPOVENDEDOR WHERE CODTIPOVENDEDOR = " & tv))
        f.Close()
    End Sub

    <Fact>
    Public Sub Vendedor_SinDepositoGeneraUno()
        Dim u As String = Unico()
        Dim f = Sesion.Abrir(Of Stock.Vendedor)()
        ' Yes answers the question shown while saving; the answer is set back to OK once the save
        ' is done.
        Sesion.Responder(DialogResult.Yes)
        Alta(f, u, "CON DEPOSITO " & u, Sub()
                                            ' Type, branch, zone and circuit get code 1. TextBox8,
                                            ' which fed CODSUCURSALPRODUCTO in the other vendor
                                            ' test, is left empty.
                                            f.TextBox6.Text = "1" : f.TextBox6.Tag = 1
                                            f.TextBox7.Text = "1" : f.TextBox7.Tag = 1
                                            f.TextBox12.Text = "1" : f.TextBox12.Tag = 1
                                            f.TextBox15.Text = "1" : f.TextBox15.Tag = 1
                                        End Sub)
        Sesion.Responder(DialogResult.OK)
        Dim dep As Long = CLng(Sesion.Consultar("SELECT CODSUCURSALPRODUCTO FROM VENDEDOR WHERE NUMVENDEDOR = '" & u & "'"))
        ' CODSUCURSALPRODUCTO points to a new SUCURSAL row named after the record's description,
        ' belonging to branch 1, with a number above 1000.
        Assert.Equal(1, Contar("SUCURSAL WHERE CODSUCURSAL = " & dep & " AND DESSUCURSAL = 'CON DEPOSITO " & u & "' AND CODSUCURSALPERTENECE = 1 AND CAST(NUMSUCURSAL AS INT) > 1000"))
        f.Close()
    End Sub

    <Fact>
    Public Sub HistoricoVendedor_SinFechaNoGuarda()
        Dim u As String = Unico()
        ' The type and the record exist and the record is the last one, but no date is typed.
        Dim tv As Long = Crear("TIPOVENDEDOR", "CODTIPOVENDEDOR", "NUMTIPOVENDEDOR, DESTIPOVENDEDOR", "'" & u & "', 'SIN FECHA'")
        Dim v As Long = Crear("VENDEDOR", "CODVENDEDOR", "NUMVENDEDOR, DESVENDEDOR", "'" & u & "', 'SIN FECHA'")
        Dim f = Sesion.Abrir(Of Stock.HistoricoVendedor)()
        Pulsar(f, "cmdUltimo")
        f.TextBox2.Tag = tv : f.TextBox2.Text = u
        Llamar(f, "AgregarSalarios")
        ' AgregarSalarios shows this message and writes no history row.
        Assert.Equal("Ingrese una Fecha de Vigencia", Aviso())
        Assert.Equal(0, Contar("HISTORICOVENDEDOR WHERE CODVENDEDOR = " & v))
        f.Close()
    End Sub

    <Fact>
    Public Sub LineaNegocio_BuscarMuestraLaLineaElegida()
        Dim f = Sesion.Abrir(Of Stock.LineaNegocio)()
        Dim a As String = Unico()
        Alta(f, a, "BUSCADA " & a)
        Alta(f, Unico(), "OTRA " & a)
        ' Registered before cmdBuscar, so the finder window is driven as soon as it opens.
        Sesion.AlAbrir("BuscadoresGrilla",
            Sub(b)
                Dim buscador = CType(b, Stock.BuscadoresGrilla)
                ' Searching by description: the OTRA row, saved last, is on screen before the
                ' search, so ending on a shows the search moved the screen.
                buscador.opDescripcion.Checked = True
                buscador.TxtBuscar.Text = "BUSCADA " & a
                ' Waits 1500 before Enter is sent, much longer than the 30 used after clicks.
                Sesion.Esperar(1500)
                Try
                    ' The key handler is private, so it is invoked through reflection with the
                    ' text box as sender and an Enter key.
                    buscador.GetType().GetMethod("TxtBuscar_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(buscador, New Object() {buscador.TxtBuscar, New KeyEventArgs(Keys.Enter)})
                Catch ex As Reflection.TargetInvocationException
                    ' Enter takes the row, then closes Form.ActiveForm, which is Nothing while no window has the focus.
                    buscador.Close()
                End Try
            End Sub)
        Pulsar(f, "cmdBuscar")
        Assert.Equal(a, f.TextBox1.Text.Trim)
        Assert.Equal("BUSCADA " & a, f.TextBox2.Text.Trim)
        f.Close()
    End Sub

    <Fact>
    Public Sub NumeroRepetido_NoSeGuarda()
        Dim f = Sesion.Abrir(Of Stock.TipoVendedor)()
        Dim a As String = Unico()
        Alta(f, a, "UNO")
        ' Same number again; the second save is refused and only one row exists.
        Alta(f, a, "OTRO")
        Assert.Equal("El registro no se ha guardado", Aviso())
        Assert.Equal(1, Contar("TIPOVENDEDOR WHERE NUMTIPOVENDEDOR = '" & a & "'"))
        ' Cancel leaves the record still being edited after the failed save before the form
        ' closes.
        Pulsar(f, "cmdCancelar")
        f.Close()
    End Sub

    <Fact>
    Public Sub DescripcionVacia_NoSeGuarda()
        Dim f = Sesion.Abrir(Of Stock.TipoCliente)()
        Dim a As String = Unico()
        ' A description of only blanks is treated as empty, and nothing is stored.
        Alta(f, a, "  ")
        Assert.Equal("Ingrese una Descripción", Aviso())
        Assert.Equal(0, Contar("TIPOCLIENTE WHERE NUMTIPOCLIENTE = '" & a & "'"))
        Pulsar(f, "cmdCancelar")
        f.Close()
    End Sub

    <Fact>
    Public Sub InformeNumerico_OrdenaPorNumero()
        Dim f = Sesion.Abrir(Of Stock.TipoTransporte)()
        Dim a As String = Unico()
        ' The descriptions run opposite to the numbers, ZZ for 9 and AA for 10, so ordering by
        ' description or by number text both put 10 first. For a = "123" the numbers are "1239"
        ' and "12310".
        Alta(f, a & "9", "ZZ " & a)
        Alta(f, a & "10", "AA " & a)
        Orden(f, 1)
        Dim nums As List(Of String) = Columna(Informe(f), "NUMTRANSPORTE")
        ' By number, 1239 comes before 12310.
        Assert.True(nums.IndexOf(a & "9") < nums.IndexOf(a & "10"))
        Orden(f, 0)
        nums = Columna(Informe(f), "NUMTRANSPORTE")
        ' Alphabetically, "12310" comes before "1239", because at the fourth character '1' sorts
        ' before '9'.
        Assert.True(nums.IndexOf(a & "10") < nums.IndexOf(a & "9"))
        f.Close()
    End Sub
#End Region

End Class
