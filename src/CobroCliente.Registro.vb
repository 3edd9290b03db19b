' Registers customer collection receipts. The form's controls hold one receipt header, and six
' DataTables hold its payment forms, cheques, cards, credit notes, defined items and the invoices
' it settles. Navigation walks the receipt list in ds through the form's BindingContext. Each move
' rebinds the header controls from a per-receipt DataSet returned by SentCobranzas, then reloads
' the detail grids and totals. The caption of cmdGrabar acts as the mode flag, "&Grabar" for a new
' receipt and "&Grabar Mod." for modification, and Grabar and Cancelar both read it. CargarDatos
' marks ds as stale after a save, cancel or delete, so the next navigation call refetches it while
' keeping the current position.
Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Supplies Validar_Tabla, which Grabar uses to look up whether a receipt code is already
    ''' stored.
    ''' </summary>
    Private sentFuncion As Funcion.Funcion
    ''' <summary>
    ''' Reads the receipt list and a receipt's detail, inserts new receipts and deletes them; every
    ''' database step of this form goes through it.
    ''' </summary>
    Private SentCobranzas As SentCobranzas.Cobranzas
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TxtMoneda25 and TxtMoneda26 show the two exchange rates of the receipt currency
    ''' (COTIZACION1MR and COTIZACION2MR), and Grabar sends their base values to Insertar_Recibo.
    ''' </summary>
    Friend WithEvents TxtMoneda26 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda25 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda1 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' Holds the collection type as "1" or "0". Grabar fills it from CheckedListBox1, and it is
    ''' bound to TIPCOBRO when a receipt is shown. Type "1" requires invoices before saving, and
    ''' type "0" with invoices blocks deletion.
    ''' </summary>
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents dgformas As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda8 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda2 As TxtMoneda.TxtMoneda
    Friend WithEvents cmdGrabar As System.Windows.Forms.Button
    Friend WithEvents PanelFP As System.Windows.Forms.Panel
    Friend WithEvents Panelcheque As System.Windows.Forms.Panel
    Friend WithEvents DgCheque As System.Windows.Forms.DataGrid
    Friend WithEvents PanelDebitos As System.Windows.Forms.Panel
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox

#End Region
    ''' <summary>
    ''' The navigation buttons only delegate; the methods they call refresh ds first when
    ''' CargarDatos is set.
    ''' </summary>
    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Public Sub Nuevo()
        ' Any exception in these steps is caught and dropped, so the remaining steps are skipped
        ' without a message.
        Try
            Limpiar()
            crearTablaFormaCobro()
            MakeStyleFormaCobro()
            myDataSet = New System.Data.DataSet("detFormaCobro")
            dgformas.DataSource = myDataSet.tables("detFormaCobro")
            MakeTableFacturas()
            MakeStyleFacturas()
            myDataSet2 = New System.Data.DataSet("detFactura")
            dgFacturas.DataSource = myDataSet2.tables("detFactura")
            MakeTablaCheque()
            MakeStyleCheque()
            myDataSet = New System.Data.DataSet("detCheque")
            DgCheque.DataSource = myDataSet.tables("detCheque")
            MakeTablaTarjeta()
            MakeTablaNCredito()
            MakeTablaDefinido()
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar"
            ' Only an empty currency code receives the default, so a currency code still present
            ' is kept.
            If TextBox6.Text.Length = 0 Then
                MonedaPredeterminada()
            End If
            TextBox2.Focus()
        Catch
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Switches to modification mode by caption only; nothing is reloaded, so the fields keep
    ''' whatever receipt is currently shown.
    ''' </summary>
    Public Sub Modificar()
        Try
            TextBox2.Focus()
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
        Catch
        Finally
        End Try
    End Sub
    Public Sub Grabar()
        ' The first entry of CheckedListBox1 maps to type "1", and any other selection, including
        ' none (index -1), maps to "0". AsignarDataBinds applies the reverse mapping.
        If CheckedListBox1.SelectedIndex = 0 Then
            TextBox12.Text = "1"
        Else
            TextBox12.Text = "0"
        End If
        ' Fields are checked in form order, and the first empty one shows its message, takes focus
        ' and ends the method. HabilitarBotones is then skipped, so the buttons stay as Nuevo or
        ' Modificar left them and the user remains in edit mode.
        If TextBox2.Text.Length = 0 Then
            Mensaje("Ingrese código de Sucursal")
            TextBox2.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Length = 0 Then
            Mensaje("Ingrese código de Cliente")
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text.Length = 0 Then
            Mensaje("Ingrese Tipo de Comprobante")
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox5.Text = "" Then
            Mensaje("Ingrese Número de Comprobante")
            TextBox5.Focus()
            Exit Sub
        End If

        If TextBox6.Text.Length = 0 Then
            Mensaje("Ingrese Código de Moneda")
            TextBox6.Focus()
            Exit Sub
        End If
        If TxtMoneda1.Text.Length = 0 Then
            Mensaje("Ingrese Importe")
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Cobro")
            TextBox9.Focus()
            Exit Sub
        End If

        If TextBox30.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Proceso")
            TextBox30.Focus()
            Exit Sub
        End If

        If TextBox10.Text.Length = 0 Then
            Mensaje("Ingrese Cobrador")
            TextBox10.Focus()
            Exit Sub
        End If

        ' An empty TxtMoneda8 is set to 0 rather than rejected, so this amount is optional.
        If TxtMoneda8.Text.Length = 0 Then
            TxtMoneda8.Text = 0
        End If

        ' At least one payment-form row is required, and the matching panel is shown so the user
        ' can enter it.
        If detFormaCobro.Rows.Count = 0 Then
            Mensaje("Ingrese la Forma de Cobro")
            PanelFP.Visible = True
            Panelcheque.Visible = False
            PanelDebitos.Visible = False
            TextBox17.Focus()
            Exit Sub
        End If
        ' Invoices are required only for type "1"; a type "0" receipt may be saved without settled
        ' invoices.
        If TextBox12.Text = "1" Then
            If detFactura.Rows.Count = 0 Then
                Mensaje("Ingrese las Facturas a Cobrar")
                PanelFP.Visible = False
                Panelcheque.Visible = False
                PanelDebitos.Visible = True
                TextBox17.Focus()
                Exit Sub
            End If
        End If
        ' The duplicate check runs only in new mode when a code is already shown. Validar_Tabla's result is
        ' compared with the typed code, so an equal value means the code is taken.
        If TextBox1.Text.Length <> 0 AndAlso Me.cmdGrabar.Text = "&Grabar" Then
            If sentFuncion.Validar_Tabla("CODCOBRANZA", "COBRANZAS", "CODCOBRANZA", TextBox1.Text, Principal.EmpCodigo) = TextBox1.Text Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If
        ' Only the new-receipt caption inserts. Tag properties carry the internal codes for
        ' branch, voucher type, currency, customer and collector, while Text carries the numbers
        ' the user sees. Amounts go as TxtMonedaBase values, and cantdecimalRecibo is the decimal
        ' count set by AsignarDataBinds.
        If Me.cmdGrabar.Text = "&Grabar" Then
            TextBox1.Text = SentCobranzas.Insertar_Recibo(Principal.UsuCodigo, TextBox2.Tag, Principal.EmpCodigo, _
            TextBox4.Tag, TextBox5.Text, TextBox12.Text, TextBox9.Text, TxtMoneda2.TxtMonedaBase, TextBox6.Tag, TxtMoneda25.TxtMonedaBase, _
            TxtMoneda26.TxtMonedaBase, TextBox3.Tag, TextBox10.Tag, detFormaCobro, detFactura, detCheque, detTarjeta, detNCredito, detDefinido, _
            cantdecimalRecibo, TxtMoneda8.TxtMonedaBase, TextBox30.Text, TxtMoneda1.TxtMonedaBase)
            ' The returned code is compared as a number, so "0" or a negative value reports a
            ' failed save; a result such as "1234" reports success and stays in TextBox1.
            If TextBox1.Text > 0 Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
            End If
        End If
        ' Setting CargarDatos makes the next navigation refetch ds, so the list includes the saved
        ' receipt.
        HabilitarBotones()
        CargarDatos = True
    End Sub
    ''' <summary>
    ''' Leaves either mode: it restores the new-receipt caption, unlocks the branch field, clears
    ''' the form and marks ds for reload.
    ''' </summary>
    Public Sub Cancelar()
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        End If
        TextBox2.ReadOnly = False
        Limpiar()
        Me.cmdNuevo.Focus()
        HabilitarBotones()
        CargarDatos = True
    End Sub
    Public Sub Eliminar()
        ' A type "0" receipt with applied invoices cannot be deleted; every other receipt goes on
        ' to the confirmation.
        If TextBox12.Text = "0" Then
            If detFactura.Rows.Count > 0 Then
                Mensaje("Comprobante no se puede Eliminar-Pago en Avance Aplicado")
                Exit Sub
            End If
        End If
        Dim m As frmMensaje
        m = New frmMensaje
        m.lblMensaje.Text = "Esta seguro de eliminar?"
        m.ShowDialog()
        ' Only an explicit Yes deletes, and detFactura is passed along with the code. After
        ' success the form is cleared and ds is flagged for reload.
        If m.DialogResult = Windows.Forms.DialogResult.Yes Then
            If SentCobranzas.Eliminar(TextBox1.Text, detFactura) = True Then
                Mensaje("Registro Eliminado")
                Limpiar()
                CargarDatos = True
            Else
                Mensaje("Registro No fue Eliminado")
            End If
        End If
        ' The dialog is disposed on every path once it has been shown.
        m.Dispose()
    End Sub
    ''' <summary>
    ''' Each navigation method first lets VerificarDatos refetch ds if it is stale, then moves the
    ''' CurrencyManager of ds's "Table" and rebinds the controls.
    ''' </summary>
    Public Overloads Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Overloads Sub Anterior()
        VerificarDatos()
        ' The CurrencyManager clamps Position to the list, so Anterior on the first receipt stays
        ' there, and Siguiente on the last receipt stays on the last.
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Public Overloads Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Public Overloads Sub Ultimo()
        VerificarDatos()
        ' The last index is Count - 1, so 40 receipts give position 39.
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    ''' <summary>
    ''' Clears the form and puts focus on the branch field to start a search; no query runs here.
    ''' </summary>
    Public Overloads Sub Buscar()
        Limpiar()
        TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Refetches the receipt list only when CargarDatos is set. The position is read before the
    ''' reload (0 if ds has no "Table" yet) and restored on the new DataSet, so position 7 stays 7
    ''' unless the shorter list clamps it. ds must already reference a DataSet, because Clear is
    ''' called on it.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            Dim posicion As Integer = If(ds.Tables.Contains("Table"), Me.BindingContext(ds, "Table").Position, 0)
            ds.Clear()
            ds = SentCobranzas.DsRecorrerCodigo(Principal.EmpCodigo, 0, 1)
            Me.BindingContext(ds, "Table").Position = posicion
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Fills the header from ds's current row. TextBox1 binds to the receipt code, that code loads
    ''' the receipt's detail DataSet, and the other controls bind to that DataSet.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As System.Data.DataSet)
        ' Every binding is removed first, because adding a second binding to the same property of
        ' a control raises an exception.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox30.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label12.DataBindings.Clear()
        Label16.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODCOBRANZA"))
        ' With no current row the code is empty and the method stops here; the other controls keep
        ' their text but are no longer bound.
        If TextBox1.Text.Length = 0 Then
            Exit Sub

        End If

        myDataSet.Dispose()
        myDataSet.Clear()
        ' Val turns the bound code text into a number, so "125" becomes 125, and the returned
        ' DataSet replaces the previous receipt's one.
        myDataSet = SentCobranzas.DsRecorrerDescripcion(Val(TextBox1.Text), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        ' Text shows the number the user knows, and Tag keeps the internal code. Grabar sends the
        ' Tag values, and DecimalMoneda reads TextBox6.Tag.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCLIENTE"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCLIENTE"))
        Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NOMBRECLIENTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMTIPOCOMPRO"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOMPROBANTE"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOMPROBANTE"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMMONEDARECIBO"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.MONEDARECIBO"))
        TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION1MR"))
        TxtMoneda26.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION2MR"))
        Label12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESMONEDARECIBO"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.IMPORTERECIBONETO"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TOTALDESCUENTO"))
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHACOBRO"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOBRADOR"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOBRADOR"))
        Label16.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOBRADOR"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TIPCOBRO"))
        TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))

        TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHAPROCESO"))

        ' Surrounding blanks are removed from the loaded values, so length checks and comparisons
        ' such as TextBox12.Text = "1" see the plain value.
        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
        TextBox4.Text = TextBox4.Text.Trim
        TextBox5.Text = TextBox5.Text.Trim
        TextBox6.Text = TextBox6.Text.Trim
        TextBox9.Text = TextBox9.Text.Trim
        TextBox30.Text = TextBox30.Text.Trim
        TextBox10.Text = TextBox10.Text.Trim
        TextBox12.Text = TextBox12.Text.Trim
        Label9.Text = Label9.Text.Trim
        Label10.Text = Label10.Text.Trim
        Label11.Text = Label11.Text.Trim
        Label12.Text = Label12.Text.Trim
        Label16.Text = Label16.Text.Trim
        ' The money controls are unbound once their value has arrived, and their text is then
        ' passed to TextoSQL; the plain text controls stay bound.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        ' The decimal count comes from the currency code now held in TextBox6.Tag, and Grabar
        ' passes it to Insertar_Recibo.
        cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)
        CargarFormadePago()
        CargarFacturaAfectada()
        TotalFP()
        TotalFacturas()
        ' CheckedListBox1 is set back from the type, the reverse of the mapping in Grabar.
        If TextBox12.Text = "1" Then
            CheckedListBox1.SelectedIndex = 0
        Else
            CheckedListBox1.SelectedIndex = 1
        End If

    End Sub
    ''' <summary>
    ''' Works like AsignarDataBinds, except that the detail DataSet is loaded for the given
    ''' CodCobranza instead of the code in TextBox1. TextBox1 is still bound to ds's current row and
    ''' only decides whether anything is loaded.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal CodCobranza As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox30.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label11.DataBindings.Clear()
        Label12.DataBindings.Clear()
        Label16.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODCOBRANZA"))
        If TextBox1.Text.Length = 0 Then
            Exit Sub

        End If

        myDataSet.Dispose()
        myDataSet.Clear()
        myDataSet = SentCobranzas.DsRecorrerDescripcion(CodCobranza, Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESSUCURSAL"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCLIENTE"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCLIENTE"))
        Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NOMBRECLIENTE"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMTIPOCOMPRO"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOMPROBANTE"))
        Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOMPROBANTE"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOMPROBANTE"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMMONEDARECIBO"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.MONEDARECIBO"))
        TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION1MR"))
        TxtMoneda26.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION2MR"))
        Label12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESMONEDARECIBO"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.IMPORTERECIBONETO"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TOTALDESCUENTO"))
        TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHACOBRO"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOBRADOR"))
        TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOBRADOR"))
        Label16.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOBRADOR"))
        TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TIPCOBRO"))
        TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))

        TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHAPROCESO"))

        TextBox1.Text = TextBox1.Text.Trim
        TextBox2.Text = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
        TextBox4.Text = TextBox4.Text.Trim
        TextBox5.Text = TextBox5.Text.Trim
        TextBox6.Text = TextBox6.Text.Trim
        TextBox9.Text = TextBox9.Text.Trim
        TextBox30.Text = TextBox30.Text.Trim
        TextBox10.Text = TextBox10.Text.Trim
        TextBox12.Text = TextBox12.Text.Trim
        Label9.Text = Label9.Text.Trim
        Label10.Text = Label10.Text.Trim
        Label11.Text = Label11.Text.Trim
        Label12.Text = Label12.Text.Trim
        Label16.Text = Label16.Text.Trim
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)
        CargarFormadePago()
        CargarFacturaAfectada()
        TotalFP()
        TotalFacturas()
        If TextBox12.Text = "1" Then
            CheckedListBox1.SelectedIndex = 0
        Else
            CheckedListBox1.SelectedIndex = 1
        End If

    End Sub


    ''' <summary>
    ''' Grabar, Cancelar and Eliminar set this flag to mark ds as stale; VerificarDatos refetches
    ''' the list and clears the flag.
    ''' </summary>
    Private CargarDatos As Boolean
    ''' <summary>
    ''' The receipt list walked by navigation; its table "Table" supplies CODCOBRANZA to TextBox1.
    ''' </summary>
    Private ds As System.Data.DataSet
    ''' <summary>
    ''' Declared as Object, so members such as tables and Dispose are resolved at run time.
    ''' myDataSet holds the current receipt's detail DataSet that the header controls bind to.
    ''' </summary>
    Private myDataSet, myDataSet2 As Object
    ''' <summary>
    ''' Detail rows of the receipt being edited. Grabar hands all six to Insertar_Recibo, and both
    ''' Grabar and Eliminar also check detFactura.
    ''' </summary>
    Private detFormaCobro, detCheque, detFactura, detTarjeta, detNCredito, detDefinido As System.Data.DataTable
    ''' <summary>
    ''' Decimal places of the receipt currency, set from DecimalMoneda each time a receipt is shown.
    ''' </summary>
    Private cantdecimalRecibo As Integer

End Class
