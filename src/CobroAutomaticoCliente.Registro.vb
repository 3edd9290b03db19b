' Loads, navigates, saves and deletes automatic customer collection receipts on this form. Nuevo
' builds empty detail tables and grids. Grabar checks the header fields, the zero balance and the
' detail rows, and then inserts through SentCobranzas.Insertar_Recibo. The navigation methods
' first call VerificarDatos, which reloads the receipt code list into ds whenever CargarDatos is
' True. They then move the "Table" position and call AsignarDataBinds, which fetches the current
' receipt into myDataSet, binds the header controls and reloads the payment forms, invoices and
' totals. The cmdGrabar caption serves as the mode flag ("&Grabar" for new, "&Grabar Mod." for
' modify), and Grabar, Cancelar and Eliminar set CargarDatos so the next navigation works from
' fresh data.
Imports System.Data.SqlClient
Partial Public Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the form for a new receipt by rebuilding each detail table (payment forms, invoices,
    ''' cheques, cards, credit notes, defined) before any rows can be entered.
    ''' </summary>
    Public Sub Nuevo()
        Try
            Limpiar()
            crearTablaFormaCobro()
            MakeStyleFormaCobro()
            myDataSet = New DataSet("detFormaCobro")
            dgformas.DataSource = myDataSet.tables("detFormaCobro")

            MakeTableFacturas()
            MakeStyleFacturas()
            myDataSet2 = New DataSet("detFactura")
            dgFacturas.DataSource = myDataSet2.tables("detFactura")

            MakeTablaCheque()
            MakeStyleCheque()
            myDataSet = New DataSet("detCheque")

            MakeTablaTarjeta()

            MakeTablaNCredito()

            MakeTablaDefinido()
            DeshabilitarBotones()
            ' Grabar only runs the insert when the caption is exactly "&Grabar", so this caption
            ' switches the form into new-receipt mode.
            Me.cmdGrabar.Text = "&Grabar"

            ' The default currency is only filled when no currency code is shown yet, so a
            ' currency the user already entered is kept.
            If Me.TextBox6.Text.Length = 0 Then
                MonedaPredeterminada()
            End If

            Me.TextBox2.Focus()

        Catch ex As System.Exception

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Modify mode changes only the caption; Grabar still validates in this mode but skips the
    ''' insert, and Cancelar sets the caption back to "&amp;Grabar".
    ''' </summary>
    Public Sub Modificar()

        Try
            Me.TextBox2.Focus()
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar Mod."
        Catch ex As System.Exception

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Stops at the first failed check, shows a message and focuses the offending field. A receipt
    ''' is inserted only when every header field is present, the pending balance is exactly zero and
    ''' both the payment-form and invoice tables have rows.
    ''' </summary>
    Public Sub Grabar()
        Dim saldo As Decimal

        ' An empty balance box counts as zero. Any other value, positive or negative, blocks
        ' saving: "0" passes, while "5" or "-5" stops with the message.
        If Me.TxtMoneda15.TextLength = 0 Then Me.TxtMoneda15.Text = 0
        saldo = CType(Me.TxtMoneda15.Text.Trim(), Decimal)
        If saldo <> 0 Then
            Mensaje("Importe del Pago supera al Saldo Pendiente")
            Exit Sub
        End If
        ' The collection type is forced to "1" before saving and is sent to Insertar_Recibo.
        ' Eliminar treats type "0" differently.
        Me.TextBox12.Text = "1"
        If Me.TextBox2.Text.Length = 0 Then
            Mensaje("Ingrese código de Sucursal")
            Me.TextBox2.Focus()
            Exit Sub
        End If
        If Me.TextBox3.Text.Length = 0 Then
            Mensaje("Ingrese código de Cliente")
            Me.TextBox3.Focus()
            Exit Sub
        End If
        If Me.TextBox4.Text.Length = 0 Then
            Mensaje("Ingrese Tipo de Comprobante")
            Me.TextBox4.Focus()
            Exit Sub
        End If
        If Me.TextBox5.Text = "" Then
            Mensaje("Ingrese Número de Comprobante")
            Me.TextBox5.Focus()
            Exit Sub
        End If
        If Me.TextBox6.Text.Length = 0 Then
            Mensaje("Ingrese Código de Moneda")
            Me.TextBox6.Focus()
            Exit Sub
        End If
        If Me.TxtMoneda1.Text.Length = 0 Then
            Mensaje("Ingrese Importe")
            Me.TxtMoneda1.Focus()
            Exit Sub
        End If
        If Me.TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Cobro")
            Me.TextBox9.Focus()
            Exit Sub
        End If
        If Me.TextBox30.Text.Length = 0 Then
            Mensaje("Ingrese Fecha de Proceso")
            Me.TextBox30.Focus()
            Exit Sub
        End If
        If Me.TextBox10.Text.Length = 0 Then
            Mensaje("Ingrese Cobrador")
            Me.TextBox10.Focus()
            Exit Sub
        End If

        ' Defaults this amount to zero so that its base value can always be passed to
        ' Insertar_Recibo.
        If Me.TxtMoneda8.Text.Length = 0 Then
            Me.TxtMoneda8.Text = 0
        End If
        ' Each empty detail table opens the panel where it is entered: payment forms show PanelFP,
        ' invoices show PanelDebitos.
        If Me.detFormaCobro.Rows.Count() = 0 Then
            Mensaje("Ingrese la Forma de Cobro")
            Me.PanelFP.Visible = True
            Me.PanelDebitos.Visible = False
            Me.TextBox17.Focus()
            Exit Sub
        End If
        If Me.detFactura.Rows.Count() = 0 Then
            Mensaje("Ingrese las Facturas a Cobrar")
            Me.PanelFP.Visible = False
            Me.PanelDebitos.Visible = True
            Me.TextBox17.Focus()
            Exit Sub
        End If


        ' Checks for a duplicate code only in new mode when a receipt code is already shown. A new
        ' receipt gets its code from Insertar_Recibo.
        If Me.TextBox1.Text.Length <> 0 AndAlso Me.cmdGrabar.Text = "&Grabar" Then
            ' Validar_Tabla returns the matching code when that code is found for the company, so
            ' getting back the typed code means the receipt already exists.
            If Me.sentFuncion.Validar_Tabla("CODCOBRANZA", "COBRANZAS", "CODCOBRANZA", Me.TextBox1.Text, Principal.EmpCodigo) = Me.TextBox1.Text Then
                Mensaje("Comprobante ya Existe")
                Exit Sub
            End If
        End If

        If Me.cmdGrabar.Text = "&Grabar" Then
            ' Incorporo F.P y D.A  al grabar
            '******************************
            Me.TextBox1.Text = CStr(Me.SentCobranzas.Insertar_Recibo(Principal.UsuCodigo, CLng(Me.TextBox2.Tag), Principal.EmpCodigo, CLng(Me.TextBox4.Tag), Me.TextBox5.Text, Me.TextBox12.Text, Me.TextBox9.Text, CDec(Me.TxtMoneda2.TxtMonedaBase), CLng(Me.TextBox6.Tag), Me.TxtMoneda25.TxtMonedaBase, Me.TxtMoneda26.TxtMonedaBase, Me.TextBox3.Tag, Me.TextBox10.Tag, Me.detFormaCobro, Me.detFactura, Me.detCheque, Me.detTarjeta, Me.detNCredito, Me.detDefinido, cantdecimalRecibo, Me.TxtMoneda8.TxtMonedaBase, Me.TextBox30.Text, Me.TxtMoneda1.TxtMonedaBase))

            ' The returned code is compared as a number, so a returned zero or negative value
            ' reports the save as failed.
            If Me.TextBox1.Text > 0 Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
            End If

        End If

        ' Setting CargarDatos makes the next navigation reload ds, so the new receipt shows up in
        ' the list.
        HabilitarBotones()
        CargarDatos = True

    End Sub
    ''' <summary>
    ''' Leaves modify mode, clears the form and flags the list for reload, so nothing typed is kept.
    ''' </summary>
    Public Sub Cancelar()
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        End If
        Me.TextBox2.ReadOnly = False
        Limpiar()
        Me.cmdNuevo.Focus()
        HabilitarBotones()
        CargarDatos = True
    End Sub
    Public Sub Eliminar()

        ' A receipt of type "0" that has invoices applied cannot be deleted; any other receipt
        ' goes on to the confirmation step.
        If Me.TextBox12.Text = "0" Then
            If Me.detFactura.Rows.Count() > 0 Then
                Mensaje("Comprobante no se puede Eliminar-Pago en Avance Aplicado")
                Exit Sub
            End If
        End If

        ' Only a Yes answer deletes. The dialog is disposed whatever the answer.
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Esta seguro de eliminar?"
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' The invoice table is passed along with the receipt code. The form is cleared only
            ' when the delete reports success.
            If SentCobranzas.Eliminar(Me.TextBox1.Text, Me.detFactura) = True Then
                Mensaje("Registro Eliminado")
                Limpiar()
                CargarDatos = True
            Else
                Mensaje("Registro No fue Eliminado")
            End If
        End If
        frm.Dispose()

    End Sub
    ''' <summary>
    ''' Each navigation method calls VerificarDatos first so that positions apply to a current list.
    ''' The CurrencyManager clamps Position to the list bounds, so Anterior on the first row stays
    ''' on it.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext.Item(ds, "Table").Position = Me.BindingContext.Item(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    ''' <summary>
    ''' Searching only clears the form and focuses the branch field; it moves no binding position.
    ''' </summary>
    Public Sub Buscar()
        Limpiar()
        Me.TextBox2.Focus()
    End Sub
    ''' <summary>
    ''' Runs only when a save, cancel or delete has flagged the list as stale. It keeps the current
    ''' position (0 before the first load), refetches the codes and restores that position, which is
    ''' clamped if the list got shorter.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            Dim posicion As Integer = If(ds.Tables.Contains("Table"), Me.BindingContext.Item(ds, "Table").Position, 0)
            ds.Clear()
            ds = SentCobranzas.DsRecorrerCodigo(Principal.EmpCodigo, "1", "1")
            Me.BindingContext.Item(ds, "Table").Position = posicion
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Every binding is cleared first because WinForms refuses a second binding to the same
    ''' property. Without this, the second call would throw.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        ' Limpiando Bindings
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()

        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()

        Me.TextBox9.DataBindings.Clear()
        Me.TextBox30.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox12.DataBindings.Clear()

        Me.Label9.DataBindings.Clear()
        Me.Label10.DataBindings.Clear()
        Me.Label11.DataBindings.Clear()
        Me.Label12.DataBindings.Clear()
        Me.Label16.DataBindings.Clear()

        Me.TxtMoneda25.DataBindings.Clear()
        Me.TxtMoneda26.DataBindings.Clear()

        ' The code comes from the current row of the list in ds. With no code the method returns
        ' early, leaving every other control unbound.
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODCOBRANZA"))
        If Me.TextBox1.Text.Length = 0 Then Exit Sub

        myDataSet.Dispose()
        myDataSet.Clear()
        ' Val turns non-numeric text into 0 instead of throwing, and the full receipt row for that
        ' code is then loaded into myDataSet.
        myDataSet = SentCobranzas.DsRecorrerDescripcion(CLng(Val(Me.TextBox1.Text)), Principal.EmpCodigo)

        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Me.Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESSUCURSAL"))

        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCLIENTE"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCLIENTE"))
        Me.Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NOMBRECLIENTE"))

        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMTIPOCOMPRO"))
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOMPROBANTE"))
        Me.Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOMPROBANTE"))

        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOMPROBANTE"))

        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMMONEDARECIBO"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.MONEDARECIBO"))
        Me.TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION1MR"))
        Me.TxtMoneda26.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION2MR"))
        Me.Label12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESMONEDARECIBO"))
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.IMPORTERECIBONETO"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TOTALDESCUENTO"))
        Me.TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHACOBRO"))
        Me.TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOBRADOR"))
        Me.TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOBRADOR"))
        Me.Label16.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOBRADOR"))
        Me.TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TIPCOBRO"))
        Me.TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))
        Me.TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHAPROCESO"))

        ' Trims the padded database values that the bindings just placed into the controls.
        Me.TextBox1.Text = Me.TextBox1.Text.Trim
        Me.TextBox2.Text = Me.TextBox2.Text.Trim
        Me.TextBox3.Text = Me.TextBox3.Text.Trim
        Me.TextBox4.Text = Me.TextBox4.Text.Trim
        Me.TextBox5.Text = Me.TextBox5.Text.Trim
        Me.TextBox6.Text = Me.TextBox6.Text.Trim

        Me.TextBox9.Text = Me.TextBox9.Text.Trim
        Me.TextBox30.Text = Me.TextBox30.Text.Trim
        Me.TextBox10.Text = Me.TextBox10.Text.Trim
        Me.TextBox12.Text = Me.TextBox12.Text.Trim

        Me.Label9.Text = Me.Label9.Text.Trim
        Me.Label10.Text = Me.Label10.Text.Trim
        Me.Label11.Text = Me.Label11.Text.Trim
        Me.Label12.Text = Me.Label12.Text.Trim
        Me.Label16.Text = Me.Label16.Text.Trim

        ' The money boxes are unbound once their values are read, so that the TextoSQL formatting
        ' below is not replaced by the raw bound values. The other controls stay bound.
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda25.DataBindings.Clear()
        Me.TxtMoneda26.DataBindings.Clear()

        TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
        TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)
        TxtMoneda26.TextoSQL(Me.TxtMoneda26.Text)

        ' Must run after the currency Tag is bound, because the decimal count depends on the
        ' receipt currency code.
        cantdecimalRecibo = DecimalMoneda(CLng(Me.TextBox6.Tag))
        ' The grids are filled before the totals are computed, so TotalFP and TotalFacturas work
        ' from the loaded rows.
        CargarFormadePago()
        CargarFacturaAfectada()
        TotalFP()
        TotalFacturas()
    End Sub

    ''' <summary>
    ''' Works like AsignarDataBinds, except that the detail is fetched by the given code rather than
    ''' by TextBox1. TextBox1 is still bound to the current row of ds, and the early exit depends on
    ''' that row.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal CodCobranza As Long)
        ' Limpiando Bindings
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()

        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()

        Me.TextBox9.DataBindings.Clear()
        Me.TextBox30.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox12.DataBindings.Clear()

        Me.Label9.DataBindings.Clear()
        Me.Label10.DataBindings.Clear()
        Me.Label11.DataBindings.Clear()
        Me.Label12.DataBindings.Clear()
        Me.Label16.DataBindings.Clear()

        Me.TxtMoneda25.DataBindings.Clear()
        Me.TxtMoneda26.DataBindings.Clear()

        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CODCOBRANZA"))
        If Me.TextBox1.Text.Length = 0 Then Exit Sub

        myDataSet.Dispose()
        myDataSet.Clear()
        myDataSet = SentCobranzas.DsRecorrerDescripcion(CodCobranza, Principal.EmpCodigo)

        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMSUCURSAL"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("tag", myDataSet, "Table.CODSUCURSAL"))
        Me.Label9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESSUCURSAL"))

        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCLIENTE"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCLIENTE"))
        Me.Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NOMBRECLIENTE"))

        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMTIPOCOMPRO"))
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOMPROBANTE"))
        Me.Label11.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOMPROBANTE"))

        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOMPROBANTE"))

        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMMONEDARECIBO"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.MONEDARECIBO"))
        Me.TxtMoneda25.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION1MR"))
        Me.TxtMoneda26.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.COTIZACION2MR"))
        Me.Label12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESMONEDARECIBO"))
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.IMPORTERECIBONETO"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TOTALDESCUENTO"))
        Me.TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHACOBRO"))
        Me.TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.NUMCOBRADOR"))
        Me.TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", myDataSet, "Table.CODCOBRADOR"))
        Me.Label16.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.DESCOBRADOR"))
        Me.TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.TIPCOBRO"))
        Me.TxtMoneda3.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.SALDOMONEDARECIBO"))
        Me.TextBox30.DataBindings.Add(New System.Windows.Forms.Binding("Text", myDataSet, "Table.FECHAPROCESO"))

        Me.TextBox1.Text = Me.TextBox1.Text.Trim
        Me.TextBox2.Text = Me.TextBox2.Text.Trim
        Me.TextBox3.Text = Me.TextBox3.Text.Trim
        Me.TextBox4.Text = Me.TextBox4.Text.Trim
        Me.TextBox5.Text = Me.TextBox5.Text.Trim
        Me.TextBox6.Text = Me.TextBox6.Text.Trim

        Me.TextBox9.Text = Me.TextBox9.Text.Trim
        Me.TextBox30.Text = Me.TextBox30.Text.Trim
        Me.TextBox10.Text = Me.TextBox10.Text.Trim
        Me.TextBox12.Text = Me.TextBox12.Text.Trim

        Me.Label9.Text = Me.Label9.Text.Trim
        Me.Label10.Text = Me.Label10.Text.Trim
        Me.Label11.Text = Me.Label11.Text.Trim
        Me.Label12.Text = Me.Label12.Text.Trim
        Me.Label16.Text = Me.Label16.Text.Trim

        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda25.DataBindings.Clear()
        Me.TxtMoneda26.DataBindings.Clear()

        TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
        TxtMoneda25.TextoSQL(Me.TxtMoneda25.Text)
        TxtMoneda26.TextoSQL(Me.TxtMoneda26.Text)

        cantdecimalRecibo = DecimalMoneda(CLng(Me.TextBox6.Tag))
        CargarFormadePago()
        CargarFacturaAfectada()
        TotalFP()
        TotalFacturas()
    End Sub
    ''' <summary>
    ''' Rebuilds the payment-form grid from the stored receipt. Each reader row is copied into the
    ''' entry controls, handed to MakeDatasetFormaCobro, and then the entry controls are cleared for
    ''' the next row.
    ''' </summary>
    Public Sub CargarFormadePago()
        ' aqui vamos a llenar el datagrid de detalle de forma de pago
        '**************************************************************
        Dim consultasql As SqlClient.SqlDataReader

        ' Replacing myDataSet does not affect the header bindings made earlier, because each
        ' Binding keeps the DataSet it was created with.
        myDataSet = New DataSet
        ' The receipt code is read from TextBox1, so that box must already hold a numeric code or
        ' CLng throws.
        consultasql = Me.SentCobranzas.Cobranzas_FormaCobro(CLng(Me.TextBox1.Text), Principal.EmpCodigo)

        crearTablaFormaCobro()

        limpiarFP()
        Try
            While consultasql.Read
                Me.TextBox51.Text = CStr(consultasql.Item("NUMFORCOBRO"))
                Me.TextBox51.Tag = consultasql.Item("CODFORCOBRO")
                Me.TextBox24.Text = CStr(consultasql.Item("DESFORCOBRO"))
                Me.TextBox50.Text = CStr(consultasql.Item("NUMMONEDA"))
                Me.TextBox50.Tag = consultasql.Item("CODMONEDA")
                Me.TextBox25.Text = CStr(consultasql.Item("DESMONEDA"))
                Me.TxtMoneda5.Text = CStr(consultasql.Item("COTIZACION1"))
                Me.TxtMoneda6.Text = CStr(consultasql.Item("COTIZACION2"))
                Me.TxtMoneda4.Text = CStr(consultasql.Item("IMPORTECOBRO"))
                ' The raw values are set first and then reformatted through TextoText, so the
                ' amounts and exchange rates show in display format before the row is added.
                Me.TxtMoneda5.TextoText(Me.TxtMoneda5.Text)
                Me.TxtMoneda6.TextoText(Me.TxtMoneda6.Text)
                Me.TxtMoneda4.TextoText(Me.TxtMoneda4.Text)
                MakeDatasetFormaCobro()
                limpiarFP()
            End While

        Finally
            ' Runs even if CStr throws on a NULL column, so the reader is always closed and the
            ' grid is rebound to whatever rows were added before the failure.
            consultasql.Close()
            MakeStyleFormaCobro()
            Me.dgformas.DataSource = myDataSet.tables("detFormaCobro")
        End Try

    End Sub
End Class
