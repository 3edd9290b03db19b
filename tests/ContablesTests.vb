Imports Xunit
Imports System.Windows.Forms
Imports H = Tests.CatalogoProductoTests

''' <summary>
''' The accounting and voucher catalogues (IVA, adjustment concepts, voucher types, cost centres,
''' purchase expenses, expense groups and their accounts, payment forms, price list types, the
''' stock configuration), worked through their screens as a user would.
''' </summary>
Public Class ContablesTests

#Region "Ayudas"
    ''' <summary>A postable account of the company: {code, number}.</summary>
    Private Shared Function Cuenta(ByVal descripcion As String, Optional ByVal empresa As Integer = 1) As String()
        ' The account number is "9" followed by H.Unico(). It is the only key used to read the new
        ' row back, so the lookup on the last line depends on that number being present just once
        ' in PLANCUENTAS.
        Dim numero As String = "9" & H.Unico()
        ' The code is computed inside the INSERT itself as MAX + 1. ISNULL turns the max of an
        ' empty table into 0, so the first account gets code 1. The description is pasted between
        ' quotes as it stands, so it must contain no single quote. ASENTABLE = 1 makes the account
        ' postable, and the row belongs to the given company (1 unless stated).
        BD.ABD.Ejecutar("INSERT INTO PLANCUENTAS (CODPLANCUENTA, NUMPLANCUENTA, DESPLANCUENTA, SUBCUENTA, ASENTABLE, CODEMPRESA) SELECT ISNULL(MAX(CODPLANCUENTA), 0) + 1, '" & numero & "', '" & descripcion & "', 'PRUEBAS', 1, " & empresa & " FROM PLANCUENTAS")
        ' Element 0 is the internal code, used in SQL checks against the screens' saved columns.
        ' Element 1 is the number, typed into the account boxes.
        Return New String() {CStr(Sesion.Consultar("SELECT CODPLANCUENTA FROM PLANCUENTAS WHERE NUMPLANCUENTA = '" & numero & "'")), numero}
    End Function

    ''' <summary>A row of a catalogue with the next code, its number and description; the code.</summary>
    Private Shared Function Fila(ByVal tabla As String, ByVal codigo As String, ByVal campos As String, ByVal valores As String, Optional ByVal empresa As Integer = 1) As String
        ' This uses the same MAX + 1 scheme as Cuenta. For example, if a table's highest code is
        ' 7, the new row gets 8. The valores argument must already be SQL literals, quoted where
        ' needed and in the same order as campos; CODEMPRESA is always appended last.
        BD.ABD.Ejecutar("INSERT INTO " & tabla & " (" & codigo & ", " & campos & ", CODEMPRESA) SELECT ISNULL(MAX(" & codigo & "), 0) + 1, " & valores & ", " & empresa & " FROM " & tabla)
        ' The code is read back as the table's MAX, not by looking up the new row. It therefore
        ' equals the inserted code only as long as no other insert reaches that table between
        ' these two statements.
        Return CStr(Sesion.Consultar("SELECT MAX(" & codigo & ") FROM " & tabla))
    End Function

    ''' <summary>An account typed in an account box and the box left.</summary>
    Private Shared Sub CuentaEn(ByVal f As Form, ByVal caja As String, ByVal numero As String)
        ' The named control must be a TextConta.TxtConta, or the cast throws. Setting the number
        ' alone does not check it.
        CType(H.Ctl(Of Control)(f, caja), TextConta.TxtConta).SetText(numero)
        ' Raising the box's Validated handler does what leaving the box would: it runs the account
        ' check.
        H.Evento(f, caja & "_Validated")
    End Sub

    ''' <summary>Nuevo, number and description typed (the rest by llenar), Grabar.</summary>
    Private Shared Sub Alta(ByVal f As Form, ByVal numero As String, ByVal descripcion As String, Optional ByVal llenar As Action = Nothing)
        ' Nuevo comes first so the following boxes are typed into a new record.
        H.Pulsar(f, "cmdNuevo")
        H.Ctl(Of Control)(f, "TextBox1").Text = numero
        H.Ctl(Of Control)(f, "TextBox2").Text = descripcion
        ' The extra fields are filled after number and description, and before Grabar, so they are
        ' saved with the row.
        If llenar IsNot Nothing Then llenar()
        H.Pulsar(f, "cmdGrabar")
    End Sub

    ''' <summary>
    ''' One job on a plain catalogue: two rows added, browsing back, the first changed, found with
    ''' the search, the report in both orders, the last deleted.
    ''' </summary>
    Private Shared Sub Recorrido(Of T As {Form, New})(ByVal tabla As String, ByVal numero As String, ByVal descripcion As String, Optional ByVal llenar As Action(Of Form) = Nothing, Optional ByVal alFin As Action(Of Form, String) = Nothing)
        ' The New constraint lets any catalogue form be opened by type; every step below then
        ' drives it through the same buttons and box names.
        Dim f As T = Sesion.Abrir(Of T)()
        ' a is given a "ZZ" description and b an "AA" one, so ordering by description puts b
        ' before a. Both report checks at the end rely on that crossing.
        Dim a As String = H.Unico(), b As String = H.Unico()
        ' This wraps the optional Action(Of Form) into the parameterless Action that Alta expects,
        ' closing over the open form; Nothing stays Nothing.
        Alta(f, a, "ZZ " & a, If(llenar Is Nothing, Nothing, Sub() llenar(f)))
        Assert.Equal("Registro guardado correctamente", H.Aviso())
        ' Only the first save's notice is checked. After this save the form shows b, which is what
        ' the next assertion reads.
        Alta(f, b, "AA " & b, If(llenar Is Nothing, Nothing, Sub() llenar(f)))
        Assert.Equal(b, H.Texto(f, "TextBox1"))
        ' From b, a single step back must land on a, so a and b are neighbours in the screen's
        ' browsing order.
        H.Pulsar(f, "cmdAnterior")
        Assert.Equal(a, H.Texto(f, "TextBox1"))
        H.Pulsar(f, "cmdModificar")
        H.Ctl(Of Control)(f, "TextBox2").Text = "ZZ CAMBIADO " & a
        H.Pulsar(f, "cmdGrabar")
        Assert.Equal("Registro Modificado", H.Aviso())
        ' Both the number and the new description are matched, so the change must have reached the
        ' table and not only the box.
        Assert.Equal(1, Contar(tabla & " WHERE " & numero & " = '" & a & "' AND " & descripcion & " = 'ZZ CAMBIADO " & a & "'"))
        ' The search is started from the last record, b, so finding a proves that the search moved
        ' the form.
        H.Pulsar(f, "cmdUltimo")
        H.Buscar(f, "ZZ CAMBIADO " & a)
        Assert.Equal(a, H.Texto(f, "TextBox1"))
        ' The caller's extra checks run while a is on screen, so they read a's boxes and labels.
        If alFin IsNot Nothing Then alFin(f, a)
        ' An IndexOf of -1 for a fails the first test. A missing b also fails, because a's index
        ' cannot be below -1.
        Dim nums As List(Of String) = H.Columna(H.Informe(f, 1), numero)
        Assert.True(nums.IndexOf(a) >= 0 AndAlso nums.IndexOf(a) < nums.IndexOf(b))
        nums = H.Columna(H.Informe(f, 0), numero)
        Assert.True(nums.IndexOf(b) >= 0 AndAlso nums.IndexOf(b) < nums.IndexOf(a))
        ' b was added last, so it is the one deleted; a stays in the table.
        H.Pulsar(f, "cmdUltimo")
        Assert.Equal(b, H.Texto(f, "TextBox1"))
        H.Baja(f)
        Assert.Equal("Registro Eliminado", H.Aviso())
        Assert.Equal(0, Contar(tabla & " WHERE " & numero & " = '" & b & "'"))
        f.Close()
    End Sub
#End Region

#Region "Catálogos"
    ' The rate's coefficient is computed on leaving the percentage; the accounts are checked on
    ' leaving their boxes; only one rate is the default.
    <Fact>
    Public Sub IVA_PorcentajeCuentasYPrioridad()
        ' Two postable accounts, one per side of the rate, are returned as {code, number}.
        Dim debe = Cuenta("IVA DEBITO"), haber = Cuenta("IVA CREDITO")
        Recorrido(Of Stock.IVA)("IVA", "NUMIVA", "DESIVA",
            Sub(f)
                H.Ctl(Of Control)(f, "TxtMoneda1").Text = "10"
                ' Leaving the percentage box computes the coefficient. With 10 typed, the row is
                ' expected with COHEFICIENTE = 1 + 10 / 100 = 1.1.
                H.Evento(f, "TxtMoneda1_Validated")
                CuentaEn(f, "TxtConta1", debe(1))
                CuentaEn(f, "TxtConta2", haber(1))
                ' Both rows get the same choice. The end checks expect a with PRIORIDAD = 0 and
                ' exactly one row of company 1 with PRIORIDAD = 1.
                H.Ctl(Of RadioButton)(f, "RadioButton1").Checked = True
            End Sub,
            Sub(f, a)
                ' When the record is loaded back, the labels show each account's description, not
                ' its number.
                Assert.Equal("IVA DEBITO", H.Texto(f, "Label8"))
                Assert.Equal("IVA CREDITO", H.Texto(f, "Label9"))
                ' CUENTADEBE and CUENTAHABER hold the accounts' codes (element 0), although
                ' numbers (element 1) were typed.
                Assert.Equal(1, Contar("IVA WHERE NUMIVA = '" & a & "' AND PORCENTAJEIVA = 10 AND COHEFICIENTE = 1.1 AND CUENTADEBE = " & debe(0) & " AND CUENTAHABER = " & haber(0) & " AND PRIORIDAD = 0"))
                Assert.Equal(1, Contar("IVA WHERE PRIORIDAD = 1 AND CODEMPRESA = 1"))
            End Sub)
    End Sub

    ' An account that does not exist is refused on leaving its box.
    <Fact>
    Public Sub IVA_CuentaInexistente_SeBorra()
        Dim f = Sesion.Abrir(Of Stock.IVA)()
        H.Pulsar(f, "cmdNuevo")
        ' Cuenta always prefixes "9", so a number starting with "8" cannot be one of the accounts
        ' these tests create.
        CuentaEn(f, "TxtConta1", "8" & H.Unico())
        Assert.Equal("La cuenta contable no existe, ingrese otra", H.Aviso())
        ' The refused account is cleared from its box.
        Assert.Equal("", H.Texto(f, "TxtConta1"))
        ' Cancelar ends the unsaved new record before the form is closed.
        H.Pulsar(f, "cmdCancelar")
        f.Close()
    End Sub

    ' Mono validates every box of a closing window and writes it back into the row it was once
    ' bound to: with Nuevo's empty percentage the window must still close.
    <Fact>
    Public Sub IVA_SeCierraConUnAltaAMedias()
        ' This gives the screen a saved rate to show before Nuevo. Its coefficient follows the
        ' same rule: 5 % gives 1.05.
        Fila("IVA", "CODIVA", "NUMIVA, DESIVA, PORCENTAJEIVA, COHEFICIENTE", "'" & H.Unico() & "', 'CINCO', 5, 1.05")
        Dim f = Sesion.Abrir(Of Stock.IVA)()
        H.Pulsar(f, "cmdUltimo")
        H.Pulsar(f, "cmdNuevo")
        ' Nuevo leaves the percentage box empty; this is the state the window must be able to
        ' close from.
        Assert.Equal("", H.Texto(f, "TxtMoneda1"))
        f.Close()
        ' Waiting lets the close be processed. IsDisposed then shows that the empty box did not
        ' stop it.
        Sesion.Esperar()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub Concepto_AltaNavegarCambioBuscarInformeBaja()
        ' This is a plain catalogue with no extra fields, so neither llenar nor alFin is passed.
        Recorrido(Of Stock.Concepto)("CONCEPTO", "NUMCONCEPTO", "DESCONCEPTO")
    End Sub

    <Fact>
    Public Sub GastoCompra_AltaNavegarCambioBuscarInformeBaja()
        ' This runs the same plain walk-through as the concept catalogue, on the purchase expenses
        ' table.
        Recorrido(Of Stock.GastoCompra)("GASTOCOMPRA", "NUMGASTO", "DESGASTO")
    End Sub

    <Fact>
    Public Sub TipoComprobante_UsosYCuenta()
        ' This account is picked for the voucher type, and its description must come back in
        ' Label4.
        Dim cta = Cuenta("VENTAS CONTADO")
        Recorrido(Of Stock.TipoComprobante)("TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "DESCOMPROBANTE",
            Sub(f)
                ' Only CheckBox2 and CheckBox9 are ticked; the saved row is expected with VENTAS =
                ' 1, COMPRAS = 0 and CONTROLTIMBRADO = 1.
                H.Ctl(Of CheckBox)(f, "CheckBox2").Checked = True
                H.Ctl(Of CheckBox)(f, "CheckBox9").Checked = True
                CuentaEn(f, "TxtConta1", cta(1))
            End Sub,
            Sub(f, a)
                Assert.True(H.Ctl(Of CheckBox)(f, "CheckBox2").Checked)
                Assert.False(H.Ctl(Of CheckBox)(f, "CheckBox1").Checked)
                Assert.Equal("VENTAS CONTADO", H.Texto(f, "Label4"))
                ' CODPLANCUENTA holds the account's code, not the number typed.
                Assert.Equal(1, Contar("TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO = '" & a & "' AND VENTAS = 1 AND COMPRAS = 0 AND CONTROLTIMBRADO = 1 AND CODPLANCUENTA = " & cta(0)))
            End Sub)
    End Sub

    ' Leaving the code box with a number in use warns.
    <Fact>
    Public Sub TipoComprobanteRepetido_AvisaAlSalir()
        Dim a As String = H.Unico()
        ' The voucher type is inserted straight into the table, so its number is already taken
        ' when the screen checks it.
        Fila("TIPOCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO, DESCOMPROBANTE", "'" & a & "', 'REPETIDO'")
        Dim f = Sesion.Abrir(Of Stock.TipoComprobante)()
        H.Pulsar(f, "cmdNuevo")
        H.Ctl(Of Control)(f, "TextBox1").Text = a
        ' The warning comes from the box's Validated handler, before any Grabar.
        H.Evento(f, "TextBox1_Validated")
        Assert.Equal("El código " & a & " ya existe", H.Aviso())
        H.Pulsar(f, "cmdCancelar")
        f.Close()
    End Sub

    <Fact>
    Public Sub CentroCosto_ConSucursal()
        Dim suc As String = H.Unico()
        ' The branch exists only in the table; the cost centre screen must find it by number and
        ' show its description in Label4.
        Fila("SUCURSAL", "CODSUCURSAL", "NUMSUCURSAL, DESSUCURSAL", "'" & suc & "', 'SUCURSAL " & suc & "'")
        Recorrido(Of Stock.CentroCosto)("CENTROCOSTO", "NUMCENTRO", "DESCENTRO",
            Sub(f)
                H.Ctl(Of Control)(f, "TextBox3").Text = suc
                ' Leaving the branch box looks the number up.
                H.Evento(f, "TextBox3_Validated")
            End Sub,
            Sub(f, a)
                Assert.Equal(suc, H.Texto(f, "TextBox3"))
                Assert.Equal("SUCURSAL " & suc, H.Texto(f, "Label4"))
            End Sub)
    End Sub

    ' A branch number that does not exist empties the box and is not saved.
    <Fact>
    Public Sub CentroCosto_SucursalInexistente()
        Dim f = Sesion.Abrir(Of Stock.CentroCosto)()
        Dim a As String = H.Unico()
        Alta(f, a, "CENTRO " & a, Sub()
                                      ' The "X" prefix makes a number that no branch inserted by
                                      ' these tests has.
                                      H.Ctl(Of Control)(f, "TextBox3").Text = "X" & a
                                      H.Evento(f, "TextBox3_Validated")
                                      ' This check runs inside llenar, so the warning is seen
                                      ' before Grabar saves the row.
                                      Assert.Equal("Código no existe", H.Aviso())
                                  End Sub)
        ' The centre is still saved, but with no branch.
        Assert.Equal(1, Contar("CENTROCOSTO WHERE NUMCENTRO = '" & a & "' AND CODSUCURSAL IS NULL"))
        f.Close()
    End Sub

    <Fact>
    Public Sub TipoListaPrecio_MonedaYListaBase()
        Dim f = Sesion.Abrir(Of Stock.TipoListaPrecio)()
        Dim a As String = H.Unico(), b As String = H.Unico()
        Alta(f, a, "LISTA " & a, Sub()
                                     ' List a uses currency 1.
                                     H.Ctl(Of Control)(f, "TextBox3").Text = "1"
                                     H.Evento(f, "TextBox3_Validated")
                                 End Sub)
        Alta(f, b, "LISTA " & b, Sub()
                                     H.Ctl(Of Control)(f, "TextBox3").Text = "2"
                                     H.Evento(f, "TextBox3_Validated")
                                     ' List b uses currency 2 and is based on list a, typed by
                                     ' number.
                                     H.Ctl(Of Control)(f, "TextBox4").Text = a
                                     H.Evento(f, "TextBox4_Validated")
                                     H.Ctl(Of Control)(f, "TxtMoneda1").Text = "100"
                                     ' The percentage is typed with a decimal comma; "15,5" must
                                     ' be stored as 15.5.
                                     H.Ctl(Of Control)(f, "TxtMoneda2").Text = "15,5"
                                 End Sub)
        Assert.Equal("Registro guardado correctamente", H.Aviso())
        ' CODLISTABASE holds the base list's code, so a's code is read back to match it.
        Dim codA As String = CStr(Sesion.Consultar("SELECT CODLISTA FROM TIPOLISTA WHERE NUMLISTA = '" & a & "'"))
        Assert.Equal(1, Contar("TIPOLISTA WHERE NUMLISTA = '" & b & "' AND CODMONEDA = 2 AND CODLISTABASE = " & codA & " AND REDONDEO = 100 AND PORCENTAJE = 15.5"))
        ' The screen still shows b; its base box holds a's number, and Label6 holds a's
        ' description.
        Assert.Equal(a, H.Texto(f, "TextBox4"))
        Assert.Equal("LISTA " & a, H.Texto(f, "Label6"))
        Dim t As DataTable = H.Informe(f, 1)
        ' In report 1, b's row must name a as its base. Both values are compared trimmed.
        Assert.Contains(t.Rows.Cast(Of DataRow), Function(r) CStr(r("NUMLISTA")).Trim = b AndAlso CStr(r("NUMLISTABASE")).Trim = a)
        ' A list that another derives from is kept.
        H.Pulsar(f, "cmdAnterior")
        Assert.Equal(a, H.Texto(f, "TextBox1"))
        H.Baja(f)
        ' List a is a base for b, so its deletion is refused.
        Assert.Equal("Registro no fue Eliminado", H.Aviso())
        H.Pulsar(f, "cmdUltimo")
        ' List b has no list derived from it, so it can be deleted; list a remains in the table.
        H.Baja(f)
        Assert.Equal("Registro Eliminado", H.Aviso())
        f.Close()
    End Sub
#End Region

#Region "Gasto contable"
    ' A group with its types, each type's account picked with BuscarCuenta ("*" in the box).
    <Fact>
    Public Sub TipoGasto_GrupoTiposYCuentaBuscada()
        Dim cta = Cuenta("FLETES PAGADOS")
        Dim f = Sesion.Abrir(Of Stock.TipoGasto)()
        Dim g As String = H.Unico(), d As String = H.Unico()
        H.Pulsar(f, "cmdNuevo")
        ' TextBox2 and TextBox3 take the group's number and description; TextBox1 is not typed
        ' into.
        H.Ctl(Of Control)(f, "TextBox2").Text = g
        H.Ctl(Of Control)(f, "TextBox3").Text = "GASTOS " & g
        H.Pulsar(f, "cmdGrabar")
        ' This screen's save notice reads "grabado", not the "guardado" of the other catalogues.
        Assert.Equal("Registro grabado correctamente", H.Aviso())
        Dim cod As String = H.Texto(f, "TextBox1")
        ' The code shown in TextBox1 must be the one assigned to the group in the table.
        Assert.Equal(cod, CStr(Sesion.Consultar("SELECT CODTIPOGASTO FROM TIPOGASTO WHERE NUMTIPOGASTO = '" & g & "'")))

        H.Ctl(Of Control)(f, "TextBox5").Text = d
        H.Ctl(Of Control)(f, "TextBox6").Text = "FLETE " & d
        ' The handler is set up before the key press that opens the search window, so it is
        ' already in place when BuscarCuenta appears.
        Sesion.AlAbrir("BuscarCuenta",
            Sub(b)
                Dim buscar = CType(b, Stock.BuscarCuenta)
                ' The account's description is typed into the search box; after the short wait the
                ' window is closed, and the found account is taken into the box.
                buscar.txtBuscarCodigo.Text = "FLETES PAGADOS"
                Sesion.Esperar(50)
                b.Close()
            End Sub)
        ' A "*" typed in the account box opens BuscarCuenta.
        H.Evento(f, "TxtConta1_KeyPress", New KeyPressEventArgs("*"c))
        ' The box's Tag carries the chosen account's code (element 0).
        Assert.Equal(cta(0), CStr(H.Ctl(Of Control)(f, "TxtConta1").Tag))
        ' Ticking CheckBox2 is expected to save the type with ESTADO = 1.
        H.Ctl(Of CheckBox)(f, "CheckBox2").Checked = True
        ' CmdGrabar1 saves the type line under the group now shown.
        H.Evento(f, "CmdGrabar1_Click")
        Assert.Equal(1, Contar("TIPOGASTODET WHERE NUMTIPOGASTODET = '" & d & "' AND CODTIPOGASTO = " & cod & " AND CODPLANCUENTA = " & cta(0) & " AND ESTADO = 1"))

        ' Browsing back to the group shows its types.
        H.Pulsar(f, "cmdPrimero")
        ' Going to the first record and back to the last reloads the group and its grid.
        H.Pulsar(f, "cmdUltimo")
        Dim grilla = H.Ctl(Of DataGrid)(f, "DataGrid1")
        Dim tipos = CType(grilla.DataSource, DataTable)
        Assert.Equal(1, tipos.Rows.Count)
        ' The grid's "Plan de Cuentas" column shows the account number (element 1), not its code.
        Assert.Equal(cta(1), CStr(tipos.Rows(0)("Plan de Cuentas")))

        ' A group with types is kept; without them it goes.
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        H.Pulsar(f, "cmdEliminar")
        ' The group still has a type, so it is kept.
        Assert.Equal("El registro no se ha eliminado para proteger datos relacionados", H.Aviso())
        ' The row picked in the grid (Linea, and its number in the box) as a click on it leaves them;
        ' Mono's DataGrid does not lay out its rows for a hit test in a window nobody looks at.
        f.GetType().GetField("Linea", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, 1D)
        ' Cell (0, 0) of the grid is the first type's number, which must be d.
        H.Ctl(Of Control)(f, "TextBox5").Text = CStr(grilla.Item(0, 0))
        Assert.Equal(d, H.Texto(f, "TextBox5"))
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        ' CmdBorrar1 deletes the selected type line.
        H.Evento(f, "CmdBorrar1_Click")
        Assert.Equal("Registro eliminado correctamente", H.Aviso())
        Assert.Equal(0, Contar("TIPOGASTODET WHERE NUMTIPOGASTODET = '" & d & "'"))
        Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
        ' The group now has no types, so its deletion goes through.
        H.Pulsar(f, "cmdEliminar")
        Assert.Equal("Registro eliminado correctamente", H.Aviso())
        Assert.Equal(0, Contar("TIPOGASTO WHERE NUMTIPOGASTO = '" & g & "'"))
        f.Close()
    End Sub

    ' The expense split of a purchase, opened as a purchase opens it: the supplier's account on the
    ' credit side and the expense type's account on the debit side take the whole invoice.
    <Fact>
    Public Sub ComprasTipoGasto_RepartoDeUnaCompra()
        Sesion.Iniciar()
        Dim proveedor = Cuenta("PROVEEDOR PRUEBA"), gasto = Cuenta("SERVICIOS")
        Dim n As String = H.Unico()
        ' The supplier carries the credit-side account; Fila returns its code, which the screen
        ' receives below.
        Dim codProv As String = Fila("PROVEEDOR", "CODPROVEEDOR", "NUMPROVEEDOR, APELLIDO, CODPLANCUENTA", "'" & n & "', 'PROVEEDOR " & n & "', " & proveedor(0))
        ' The group, its one type (with the expense account) and a cost centre in branch 1 all use
        ' the number n.
        Dim grupo As String = Fila("TIPOGASTO", "CODTIPOGASTO", "NUMTIPOGASTO, DESTIPOGASTO", "'" & n & "', 'GRUPO'")
        Fila("TIPOGASTODET", "CODTIPOGASTODET", "CODTIPOGASTO, NUMTIPOGASTODET, DESTIPOGASTODET, CODPLANCUENTA", grupo & ", '" & n & "', 'SERVICIO " & n & "', " & gasto(0))
        Fila("CENTROCOSTO", "CODCENTRO", "NUMCENTRO, DESCENTRO, CODSUCURSAL", "'" & n & "', 'CENTRO " & n & "', 1")

        Dim f As New Stock.ComprasTipoGasto
        ' All these fields are set before Show, so the form has them when it loads.
        f.modificar = 1
        f.canDecimales = 0
        f.codProveedor = CLng(codProv)
        ' The invoice totals are 200 exempt and 1100 taxed on each side.
        f.TotalExentaDebe = 200 : f.TotalGravadaDebe = 1100
        f.TotalExentaHaber = 200 : f.TotalGravadaHaber = 1100
        f.TextBox17.Text = "1"
        f.TextBox2.Text = n
        f.TextBox1.Text = n
        f.Show()
        Sesion.Esperar()
        ' Two lines are built. The supplier line comes first, with MOVIMIENTO = 1 (credit). The
        ' expense type's line comes second.
        Assert.Equal(2, f.dtDetalle.Rows.Count)
        Assert.Equal(proveedor(0), CStr(f.dtDetalle.Rows(0)("CODPLANCUENTA")))
        Assert.Equal(1, CInt(f.dtDetalle.Rows(0)("MOVIMIENTO")))
        Assert.Equal(gasto(0), CStr(f.dtDetalle.Rows(1)("CODPLANCUENTA")))
        Assert.Equal("SERVICIO " & n, CStr(f.dtDetalle.Rows(1)("DESTIPOGASTO")))
        Assert.Equal("CENTRO " & n, CStr(f.dtDetalle.Rows(1)("DESCENTRO")))
        ' The expense line takes the whole taxed debit total, 1100, so nothing is left to split.
        Assert.Equal(1100D, CDec(f.dtDetalle.Rows(1)("IMPORTEGRAVADA")))

        ' Nothing is left to split: a further debit line is refused.
        f.TextBox17.Text = "1" : f.TextBox1.Text = n
        H.Evento(f, "TextBox1_Validated")
        ' This asks for a further debit line of 0 exempt and 5 taxed.
        f.TxtMoneda1.Text = "0" : f.TxtMoneda2.Text = "5"
        H.Evento(f, "LinkLabel1_Click")
        ' The difference left is 1100 − 1100 = 0, so 5 is refused, and the detail keeps its two
        ' lines.
        Assert.Equal("El importe Gravado del Debe no puede ser mayor a la diferencia", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(2, f.dtDetalle.Rows.Count)
        ' Aceptar now closes with OK, since debit and credit both hold the invoice's totals.
        f.cmdAceptar.PerformClick()
        Assert.Equal(DialogResult.OK, f.DialogResult)
    End Sub

    ' The income split of a sale, built as Ventas builds it: the customer's account on the debit
    ' side and, per income type of the sale (here two), its account on the credit side.
    <Fact>
    Public Sub VentasTipoIngreso_RepartoDeUnaVenta()
        Sesion.Iniciar()
        Dim cliente = Cuenta("CLIENTE PRUEBA"), ingreso = Cuenta("VENTAS GRAVADAS"), servicio = Cuenta("SERVICIOS GRAVADOS")
        Dim n As String = H.Unico()
        Dim codCli As String = Fila("CLIENTES", "CODCLIENTE", "NUMCLIENTE, APELLIDO, CODPLANCUENTA", "'" & n & "', 'CLIENTE " & n & "', " & cliente(0))
        Dim grupo As String = Fila("TIPOGASTO", "CODTIPOGASTO", "NUMTIPOGASTO, DESTIPOGASTO", "'" & n & "', 'INGRESOS'")
        Fila("TIPOGASTODET", "CODTIPOGASTODET", "CODTIPOGASTO, NUMTIPOGASTODET, DESTIPOGASTODET, CODPLANCUENTA", grupo & ", '" & n & "', 'INGRESO " & n & "', " & ingreso(0))
        Fila("TIPOGASTODET", "CODTIPOGASTODET", "CODTIPOGASTO, NUMTIPOGASTODET, DESTIPOGASTODET, CODPLANCUENTA", grupo & ", 'S" & n & "', 'SERVICIO " & n & "', " & servicio(0))
        Fila("CENTROCOSTO", "CODCENTRO", "NUMCENTRO, DESCENTRO, CODSUCURSAL", "'" & n & "', 'CENTRO " & n & "', 1")

        Dim f As New Stock.VentasTipoIngreso
        f.canDecimales = 0
        ' The caller's data is handed over as fields before Show, as with the purchase split.
        f.Codigo = 0
        f.DtDatos = New DataTable("DETALLE")
        f.TotalExentaDebe = 0 : f.TotalExentaHaber = 0
        f.TotalGravadaDebe = 5500 : f.TotalGravadaHaber = 5500
        f.TextBox17.Text = "1"
        f.TextBox2.Text = n
        f.TextBox1.Text = n
        ' All columns are strings, as Ventas would hand over its detail; rows are matched to types
        ' and centres by number.
        Dim aux As New DataTable("dtDetalle")
        For Each c As String In New String() {"NUMTIPOGASTO", "NUMCENTRO", "IMPORTEEXENTA", "IMPORTEGRAVADA"}
            aux.Columns.Add(c)
        Next
        aux.Rows.Add(n, n, "0", "3000")
        ' The two taxed lines add up to 3000 + 2500 = 5500, the taxed total on each side.
        aux.Rows.Add("S" & n, n, "0", "2500")
        f.dtDetalleAux = aux
        ' The customer's code goes into codProveedor.
        f.codProveedor = CLng(codCli)
        f.modificar = 1
        f.Show()
        Sesion.Esperar()
        ' One customer line plus one line per income type makes three.
        Assert.Equal(3, f.dtDetalle.Rows.Count)
        Assert.Equal(cliente(0), CStr(f.dtDetalle.Rows(0)("CODPLANCUENTA")))
        ' The customer line has MOVIMIENTO = 0, the debit side, which is the opposite of the
        ' supplier line in a purchase.
        Assert.Equal(0, CInt(f.dtDetalle.Rows(0)("MOVIMIENTO")))
        Assert.Equal(ingreso(0), CStr(f.dtDetalle.Rows(1)("CODPLANCUENTA")))
        Assert.Equal(1, CInt(f.dtDetalle.Rows(1)("MOVIMIENTO")))
        Assert.Equal("INGRESO " & n, CStr(f.dtDetalle.Rows(1)("DESTIPOGASTO")))
        Assert.Equal(servicio(0), CStr(f.dtDetalle.Rows(2)("CODPLANCUENTA")))
        ' The second type's line carries the 2500 of its row in dtDetalleAux.
        Assert.Equal(2500D, CDec(f.dtDetalle.Rows(2)("IMPORTEGRAVADA")))
        f.cmdAceptar.PerformClick()
        Assert.Equal(DialogResult.OK, f.DialogResult)
    End Sub
#End Region

#Region "Formas de pago"
    ''' <summary>The payment screen of a purchase of importe, shown, with a new cost concept (n) and a dollar rate.</summary>
    Private Shared Function FormaPagoAbierta(ByVal importe As Decimal, ByRef n As String) As Stock.ComprasFormaPago
        Sesion.Iniciar()
        n = H.Unico()
        ' This is a new expense concept; n is ByRef so the caller can type the same number into
        ' the cash line.
        Fila("TIPOEGRESO", "CODTIPOEGRESO", "NUMTIPOEGRESO, DESTIPOEGRESO", "'" & n & "', 'EGRESO " & n & "'")
        ' A rate of 7000 for currency 2 is dated 31/12/2099 (style 103 is dd/mm/yyyy), the same
        ' day typed into Fecha3 below.
        BD.ABD.Ejecutar("INSERT INTO COTIZACION (CODCOTIZACION, CODMONEDA, FECHAMOVIMIENTO, VENTA, COBRO, CODEMPRESA) SELECT ISNULL(MAX(CODCOTIZACION), 0) + 1, 2, CONVERT(DATETIME, '31/12/2099', 103), 7000, 7000, 1 FROM COTIZACION")
        Dim f As New Stock.ComprasFormaPago
        f.modificar = 1
        f.NumMoneda = "1"
        ' Every payment added later is measured against this invoice total.
        f.importeTotal = importe
        f.Fecha3.Text = "31/12/2099"
        f.Show()
        Sesion.Esperar()
        Return f
    End Function

    ' A purchase paid in cash and with a credit note: each form with its currency and amount (cash
    ' with its cash desk and concept, taken once); Aceptar once the payments add up to the invoice.
    <Fact>
    Public Sub ComprasFormaPago_EfectivoYNotaDeCredito()
        Dim n As String = ""
        ' The invoice is 150000, to be paid as 100000 in cash plus 50000 by credit note.
        Dim f = FormaPagoAbierta(150000, n)
        Pago(f, "EFE", "100.000", Sub()
                                     f.TextBox1.Text = "1"
                                     H.Evento(f, "TextBox1_Validated")
                                     f.TextBox2.Text = n
                                     H.Evento(f, "TextBox2_Validated")
                                     ' Leaving the concept box shows the concept's description.
                                     Assert.Equal("EGRESO " & n, f.Label2.Text.Trim)
                                 End Sub)
        Assert.Equal(1, f.detFormaPago.Rows.Count)
        Assert.Equal("1", CStr(f.detFormaPago.Rows(0)("NUMEROCAJA")))
        ' The amount was typed as "100.000", with a dot as thousands separator, and is stored as
        ' 100000.
        Assert.Equal(100000D, CDec(f.detFormaPago.Rows(0)("IMPORTE")))
        ' A second cash line is refused whatever its amount, and the detail keeps one row.
        Pago(f, "EFE", "10", Sub()
                                 f.TextBox1.Text = "1"
                                 f.TextBox2.Text = n
                             End Sub)
        Assert.Equal("Vefique la forma de Pago Efectivo ya fue ingresado en el detalle", f.WinPopup1.WinPopupMensaje)
        Assert.Equal(1, f.detFormaPago.Rows.Count)
        ' The invoice is not fully paid yet.
        f.Fecha2.Text = "31/12/2099"
        ' Only 100000 of 150000 is paid, so Aceptar is refused.
        f.cmdAceptar.PerformClick()
        Assert.Equal("El Total de Forma de Pago debe ser igual al Total de Factura", f.WinPopup1.WinPopupMensaje)
        ' The credit note needs its voucher number; the amount 50.000 brings the total to 150000.
        Pago(f, "NC", "50.000", Sub() f.TextBox33.Text = "001-001-" & n)
        Assert.Equal(2, f.detFormaPago.Rows.Count)
        Assert.Equal("NC", CStr(f.detFormaPago.Rows(1)("NUMTIPOPAGO")))
        ' The credit note is also kept in its own table.
        Assert.Equal(1, f.dtNotaCredito.Rows.Count)
        f.cmdAceptar.PerformClick()
        ' The popup and the two labels are included in the failure message, so a refusal shows the
        ' screen's own reason.
        Assert.True(f.DialogResult = DialogResult.OK, f.WinPopup1.WinPopupMensaje & " " & f.Label74.Text & "/" & f.Label75.Text)
    End Sub

    ' A payment line loaded back into the entry boxes (CargarLineaFormaPago) shows its form of payment's name.
    <Fact>
    Public Sub ComprasFormaPago_LineaCargadaMuestraLaFormaDePago()
        Dim n As String = ""
        Dim f = FormaPagoAbierta(100000, n)
        Pago(f, "EFE", "100.000", Sub()
                                     f.TextBox1.Text = "1"
                                     H.Evento(f, "TextBox1_Validated")
                                     f.TextBox2.Text = n
                                     H.Evento(f, "TextBox2_Validated")
                                 End Sub)
        ' linea_6 is a private Long field, hence 1L.
        f.GetType().GetField("linea_6", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, 1L)
        Llamar(f, "CargarLineaFormaPago")
        ' The expected name is read from TIPOPAGO for "EFE" in company 1, and both sides are
        ' trimmed.
        Assert.Equal(CStr(Sesion.Consultar("SELECT DESTIPOPAGO FROM TIPOPAGO WHERE NUMTIPOPAGO = 'EFE' AND CODEMPRESA = 1")).Trim, f.Label60.Text.Trim)
        f.Close()
    End Sub

    ' A form of payment typed in the Tipo box, the main currency, the amount, Aceptar of the line.
    Private Shared Sub Pago(ByVal f As Stock.ComprasFormaPago, ByVal tipo As String, ByVal importe As String, ByVal llenar As Action)
        f.TextBox5.Text = tipo
        ' Leaving the Tipo box applies the form of payment before the extra fields are filled.
        H.Evento(f, "TextBox5_Validated")
        llenar()
        f.TextBox24.Text = "1"
        H.Evento(f, "TextBox24_Validated")
        ' The main currency, 1, must bring a rate of 1.
        Assert.Equal(1D, CDec(f.TxtMoneda36.Text))
        f.TxtMoneda32.Text = importe
        f.cmdAceptaFormaPago.PerformClick()
        ' The wait lets the line's Aceptar finish before the caller reads the detail.
        Sesion.Esperar()
    End Sub
#End Region

#Region "Configuración de Stock"
    ' The configuration of a company that has none: created, changed, reported and deleted; what
    ' is saved is what the start loads (Principal.CargarVentasConfig). Company 2, so that the
    ' seeded configuration of company 1 stays as it is.
    <Fact>
    Public Sub VentasConfig_CrearModificarInformeEliminar()
        Sesion.Iniciar()
        Dim n As String = H.Unico()
        ' Three lines of company 2 are created, numbered n1 to n3, and their codes are kept in
        ' order.
        Dim lineas As String() = (From i In Enumerable.Range(1, 3) Select Fila("LINEA", "CODLINEA", "NUMLINEA, DESLINEA", "'" & n & i & "', 'LINEA " & i & "'", 2)).ToArray
        ' Products are given by bar code: C for the charge product and M for labour.
        Dim carga As String = Fila("PRODUCTOS", "CODPRODUCTO", "CODIGOBARRA, DESPRODUCTO", "'C" & n & "', 'CARGA EXPRESS'", 2)
        Fila("PRODUCTOS", "CODPRODUCTO", "CODIGOBARRA, DESPRODUCTO", "'M" & n & "', 'MANO DE OBRA'", 2)
        Dim factura As String = Fila("TIPOCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO, DESCOMPROBANTE", "'F" & n & "', 'FACTURA'", 2)
        Fila("TIPOCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO, DESCOMPROBANTE", "'T" & n & "', 'TICKET'", 2)
        ' Both the main screen and its report object are switched to company 2; Finally switches
        ' both back.
        Stock.Principal.EmpCodigo = 2
        Stock.Principal.informe.empCodigo = 2
        Try
            Dim f = Sesion.Abrir(Of Stock.VentasConfig)()
            ' Company 2 has no configuration, so Nuevo is enabled.
            Assert.True(f.cmdNuevo.Enabled)
            H.Pulsar(f, "cmdNuevo")
            ' Boxes and values are paired by index, and each box's Validated handler runs after
            ' its value is typed.
            Dim cajas As String() = {"TextBox1", "TextBox2", "TextBox3", "TextBox9", "TextBox10", "TextBox11", "TextBox12"}
            Dim valores As String() = {n & "1", n & "2", n & "3", "C" & n, "M" & n, "F" & n, "T" & n}
            For i As Integer = 0 To cajas.Length - 1
                H.Ctl(Of Control)(f, cajas(i)).Text = valores(i)
                H.Evento(f, cajas(i) & "_Validated")
            Next
            ' Leaving TextBox9 shows the charge product's description.
            Assert.Equal("CARGA EXPRESS", H.Texto(f, "Label13"))
            H.Ctl(Of Control)(f, "TextBox4").Text = "45"
            H.Ctl(Of Control)(f, "TxtMoneda1").Text = "5"
            H.Ctl(Of Control)(f, "TextBox13").Text = "12345678"
            H.Ctl(Of Control)(f, "Fecha1").Text = "31/12/2031"
            H.Ctl(Of Control)(f, "Fecha2").Text = "01/01/2025"
            H.Ctl(Of Control)(f, "Fecha3").Text = "31/12/2025"
            H.Ctl(Of RadioButton)(f, "RadioButton1").Checked = True
            H.Ctl(Of CheckBox)(f, "CheckBox2").Checked = True
            H.Pulsar(f, "cmdGrabar")
            Assert.Equal("Registro guardado correctamente", H.Aviso())
            ' The typed numbers and bar codes are saved as codes; for example, SIMCARD holds the
            ' code of line n1 (lineas(0)).
            Assert.Equal(1, Contar("VENTASCONFIG WHERE CODEMPRESA = 2 AND VENCIMIENTOFACTURA = 45 AND SIMCARD = " & lineas(0) & " AND CARGA = " & carga & " AND RANGOCOMPROBANTE = " & factura & " AND CONTROLLIMITE = 1 AND STOCKNEGATIVO = 1 AND NROTIMBRADO = '12345678'"))
            ' Saving also refreshes the shared configuration values on Principal.
            Assert.Equal(45L, Stock.Principal.VENCIMIENTOFACTURA)
            Assert.Equal(CLng(lineas(0)), Stock.Principal.SIMCARD)
            ' With a configuration saved, Nuevo is disabled.
            Assert.False(f.cmdNuevo.Enabled)
            Assert.Equal(n & "1", H.Texto(f, "TextBox1"))
            Assert.Equal("31/12/2031", H.Texto(f, "Fecha1"))

            H.Pulsar(f, "cmdModificar")
            H.Ctl(Of Control)(f, "TextBox4").Text = "60"
            H.Ctl(Of CheckBox)(f, "CheckBox1").Checked = True
            H.Pulsar(f, "cmdGrabar")
            ' Ticking CheckBox1 requires a price modifier to be chosen, so the first Grabar is
            ' refused.
            Assert.Equal("Seleccione un modificador de precio", H.Aviso())
            f.FlatComboBox1.SelectedIndex = 0
            H.Pulsar(f, "cmdGrabar")
            Assert.Equal("Registro Modificado", H.Aviso())
            ' Choosing index 0 of FlatComboBox1 is expected to save MODIFICAPRECIO = 1.
            Assert.Equal(1, Contar("VENTASCONFIG WHERE CODEMPRESA = 2 AND VENCIMIENTOFACTURA = 60 AND MODIFICAPRECIO = 1 AND STOCKNEGATIVO = 1"))
            Assert.Equal(60L, Stock.Principal.VENCIMIENTOFACTURA)

            Dim t As DataTable = H.Informe(f, 0)
            ' The report holds the single row of company 2, with descriptions in place of codes;
            ' TICKET comes from the voucher type typed in TextBox12.
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal("CARGA EXPRESS", CStr(t.Rows(0)("DESCARGA")))
            Assert.Equal("TICKET", CStr(t.Rows(0)("DESRANGOTICKET")))

            Sesion.AlAbrir("frmMensaje", Sub(m) m.DialogResult = DialogResult.Yes)
            H.Pulsar(f, "cmdEliminar")
            Assert.Equal("Registro Eliminado", H.Aviso())
            Assert.Equal(0, Contar("VENTASCONFIG WHERE CODEMPRESA = 2"))
            ' With the configuration deleted, Nuevo is enabled again.
            Assert.True(f.cmdNuevo.Enabled)
            f.Close()
        Finally
            Stock.Principal.EmpCodigo = 1
            Stock.Principal.informe.empCodigo = 1
            ' Reloading after the switch back puts company 1's configuration back into Principal's
            ' shared values for the tests that follow.
            Stock.Principal.CargarVentasConfig()
        End Try
    End Sub

    ' A configuration without the labour product is not saved.
    <Fact>
    Public Sub VentasConfig_SinManoDeObra_NoSeGraba()
        Stock.Principal.EmpCodigo = 2
        Try
            Dim f = Sesion.Abrir(Of Stock.VentasConfig)()
            H.Pulsar(f, "cmdNuevo")
            ' Only the Text is set, with no Validated raised; TextBox10, the labour product box,
            ' is left empty, so Grabar itself must refuse.
            For Each c As String In New String() {"TextBox1", "TextBox2", "TextBox3", "TextBox9", "TextBox4", "TxtMoneda1"}
                H.Ctl(Of Control)(f, c).Text = "1"
            Next
            H.Pulsar(f, "cmdGrabar")
            Assert.Equal("Especifique Codigo para la Mano de Obra en la Facturación..", H.Aviso())
            ' Company 2 must still have no configuration row.
            Assert.Equal(0, Contar("VENTASCONFIG WHERE CODEMPRESA = 2"))
            H.Pulsar(f, "cmdCancelar")
            f.Close()
        Finally
            ' Only EmpCodigo was changed here, so only EmpCodigo is restored.
            Stock.Principal.EmpCodigo = 1
        End Try
    End Sub
#End Region
End Class
