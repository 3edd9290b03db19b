' Partial form class that prepares and resets the sales entry screen and paints its background as
' a diagonal gradient taken from two color pickers. Ventas_Load runs setup in a fixed order: it
' assigns events and turns on browse-mode buttons, then Texto sets captions, decimal places, fonts
' and tables and attaches the key handlers, and then limpiar blanks every field, grid, table and
' state flag. HabilitarBotones and DeshabilitarBotones switch between browse mode and edit mode.
' The enabled state of cmdGrabar, which they set, is what Salir reads to decide whether Escape
' asks for confirmation before closing.
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

#Region "SUB"

    ''' <summary>
    ''' Attached to KeyPress by Texto. Only Escape (character code 27) does anything. cmdGrabar is
    ''' enabled only in edit mode (DeshabilitarBotones), so an entry in progress needs a Yes before
    ''' the form closes, while in browse mode the form closes at once.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            If Me.cmdGrabar.Enabled = True Then
                ' Answering No leaves the form open with everything entered so far untouched.
                Dim resp = MsgBox("¿Desea Cancelar la carga de este Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ventas")
                If resp = MsgBoxResult.Yes Then Me.Close()
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refresh forces a repaint, so OnPaintBackground redraws with the new pair of colors.
    ''' Color.Name gives the known color name for named colors and a hex ARGB string for others;
    ''' that string is what is stored in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background paint with a gradient over the whole client area. If the
    ''' client area has zero width or height, as when the form is minimized, the LinearGradientBrush
    ''' constructor throws. The empty Catch then skips painting for that pass. The base method is
    ''' not called, so nothing else paints the background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
             TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' brush stays Nothing when the constructor threw, so this check keeps Dispose from
            ' being called on Nothing.
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to a blank voucher. limpiarDetalle runs first to reset the detail-line
    ''' inputs and toolbar images. Next come the state flags, the text boxes, the grids and their
    ''' tables, and the totals. After that, nine of the MakeTable methods run again.
    ''' DesBloquearControles is called last, followed by a few read-only overrides. Several fields
    ''' are reset to "0" rather than emptied.
    ''' </summary>
    Public Sub limpiar()
        limpiarDetalle()
        actualizaDetalle = True
        MostrarPanel = False
        YaMostroPrimerPanel = False
        CondicionGrabar = False
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""

        Fecha1.ResetText()
        Fecha1.Refresh()

        ' The short date string is converted back to a Date, so the value becomes today at
        ' 00:00:00. Ventas_Load sets this picker to show time with up/down arrows, so it shows
        ' midnight.
        DateTimePicker1.Value = Now.ToShortDateString
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox35.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = "0"
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox23.Text = ""
        TextBox24.Text = ""
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox29.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        TextBox32.Text = ""
        TextBox31.Text = ""
        TextBox33.Text = ""
        TextBox34.Text = ""
        TxtMoneda34.Text = ""
        TextBox34.Enabled = True
        TextBox35.Enabled = True
        CodigoLinea.Text = ""
        TextBox36.Text = ""
        TextBox5.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""
        TextBox19.Text = ""
        TextBox37.Text = ""
        TextBox39.Text = ""
        ' Tag is reset together with Text for TextBox39 and TextBox40, so code reading either Tag
        ' sees 0 rather than a stale value.
        TextBox39.Tag = 0
        TextBox40.Text = ""
        TextBox40.Tag = 0
        TextBox41.Text = ""
        TextBox43.Text = ""
        TextBox44.Text = ""
        TextBox47.Text = ""
        CmdImprimir.Enabled = True

        ' Rows are removed from each backing table and the grid is unbound. The table objects
        ' themselves stay the same instances.
        detTarjeta.Rows.Clear()
        dgtarjetas.DataSource = Nothing

        ' TableStyles are cleared along with the DataSource, so any later binding of dgDetalle or
        ' DgCuotas has to add its styles again.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing

        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
        detTpy.Rows.Clear()
        dgTpy.DataSource = Nothing

        detRango.Rows.Clear()
        dgRangosGenerados.DataSource = Nothing

        detDsn.Rows.Clear()
        dgDsn.DataSource = Nothing
        dgEsn.DataSource = Nothing


        detSimcard.Rows.Clear()
        dgSimcard.DataSource = Nothing

        ' These tables are emptied in place. Unlike Texto, limpiar does not rerun MakeTable or
        ' MakeTableTipoIngresoAux, so detVentas and dtTipoIngreso_Aux are only cleared of rows
        ' here.
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        detRemision.Rows.Clear()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtTipoIngreso.Rows.Clear()
        dtTipoIngreso_Aux.Rows.Clear()

        TextBox8.Text = 0
        Estado = 0

        ' These two are replaced by new empty DataTables with no columns, not cleared. Any other
        ' reference still held to the old objects keeps the old rows.
        detallePedido = New DataTable("detallePedido")
        detPedidoNo = New DataTable("detPedidoNo")

        TextBox42.Text = 0
        CheckBox2.Enabled = False
        CheckBox2.Text = "Habilitado para reimpresión"

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda13.Text = ""
        TxtMoneda14.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda16.Text = ""
        TxtMoneda17.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtMoneda22.Text = "0"
        TxtMoneda23.Text = "0"

        TxtMoneda25.Text = "0"
        TxtMoneda26.Text = ""
        TxtMoneda27.Text = "0"
        TextBox24.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""
        TxtMoneda31.Text = ""
        TxtMoneda32.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda35.Text = ""

        ' The NumericUpDown and cuentacuota are zeroed together here.
        NumericUpDown1.Value = 0
        cuentacuota = 0

        TextBox22.Text = ""
        TextBox25.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label37.Text = "0"
        Label48.Text = ""
        Label45.Text = ""
        Label55.Text = ""
        Label51.Text = ""
        Label56.Text = ""
        Label61.Text = ""
        Label87.Text = ""
        Label90.Text = ""
        Label93.Text = ""

        ' The label text returns to its F6 prompt, and the Tag that may have held an order is
        ' cleared. LimpiarDatabinds separately removes this label's bindings.
        lblPedido.Text = "F6 - FACTURAR PEDIDO"
        lblPedido.Tag = Nothing

        rbCotizacion1Venta.Checked = True
        rbCotizacion2Venta.Checked = True

        RadioButton1.Checked = True

        cmdGrabar.Text = ""
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True

        TextBox6.Enabled = True

        ' Panel1 and Panel3 through Panel12 are hidden. Panel2 is not touched here.
        Panel1.Visible = False

        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        Panel6.Visible = False
        Panel7.Visible = False
        Panel8.Visible = False
        Panel9.Visible = False
        Panel10.Visible = False
        Panel11.Visible = False
        Panel12.Visible = False

        Label86.Text = ""

        ' MostrarPaneles ends True, while MostrarPanel and YaMostroPrimerPanel were set False at
        ' the start; these are separate flags.
        MostrarPaneles = True

        cotizacion.Text = "0"
        cotizacion1.Text = "0"
        cotizacion2.Text = "0"

        importeFactura.Text = "0"
        importeFormaCobro.Text = "0"


        importeAuxiliar = 0
        importeIngresado = 0
        importeTotal = 0
        vuelto = 0

        CargarFormaPago = 3
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle3 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        ' The table builders run after the Rows.Clear calls above, so whatever they set up is in
        ' place before the next voucher is entered.
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        MakeTableTipoIngreso()
        MakeTableTpy()
        MakeTableTarjetas()
        MakeTableDsn()
        MakeTableSimcard()

        ' Each new voucher starts with TipoImpresion set to "Ticket" and CantidadAux set to 0.
        TipoImpresion = "Ticket"
        CantidadAux = 0

        VectorProductoCodigo.Clear()
        VectorProductoBarra.Clear()
        VectorProductoCantidad.Clear()

        ' Order matters: the ReadOnly settings below come after DesBloquearControles. Whatever it
        ' does, TextBox35 ends read-only and TextBox7 and TextBox2 end editable.
        DesBloquearControles()

        TextBox35.ReadOnly = True

        TextBox7.ReadOnly = False
        TextBox2.ReadOnly = False

    End Sub


    ''' <summary>
    ''' Removes every binding from these currency boxes. WinForms throws ArgumentException when a
    ''' second binding is added for a property that is already bound, so this must run before the
    ''' boxes are bound to another source. TxtMoneda24, 28 to 30 and 33 to 35 are not included.
    ''' Values already shown are not cleared.
    ''' </summary>
    Public Sub LimpiarDatabindsMoneda()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        TxtMoneda11.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda13.DataBindings.Clear()
        TxtMoneda14.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda16.DataBindings.Clear()
        TxtMoneda17.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
        TxtMoneda20.DataBindings.Clear()
        TxtMoneda21.DataBindings.Clear()
        TxtMoneda22.DataBindings.Clear()
        TxtMoneda23.DataBindings.Clear()
        TxtMoneda25.DataBindings.Clear()
        TxtMoneda26.DataBindings.Clear()
        TxtMoneda27.DataBindings.Clear()
        TxtMoneda31.DataBindings.Clear()
        TxtMoneda32.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Same unbinding for the header text boxes, the date control and the labels. Clearing bindings
    ''' does not empty the text, so limpiar is still needed for a blank form. Fecha1 is refreshed
    ''' straight after so the control redraws without its bound value.
    ''' </summary>
    Public Sub LimpiarDatabinds()

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox42.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox35.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TextBox47.DataBindings.Clear()
        CodigoLinea.DataBindings.Clear()
        TextBox41.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label61.DataBindings.Clear()

        Label87.DataBindings.Clear()
        Label93.DataBindings.Clear()
        lblPedido.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Each toolbar image pair is stacked so that the "1" image is on top and the "2" image is
    ''' behind. After that, only the detail-line inputs (code, quantity, price and similar) are
    ''' emptied, leaving header and totals alone. limpiar calls this first.
    ''' </summary>
    Private Sub limpiarDetalle()
        Nuevo1.BringToFront()
        Nuevo2.SendToBack()

        Copiar1.BringToFront()
        Copiar2.SendToBack()

        Zoom1.BringToFront()
        Zoom2.SendToBack()

        Volcar1.BringToFront()
        Volcar2.SendToBack()

        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox35.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda33.Text = ""
        TextBox38.Text = ""
        TxtMoneda35.Text = ""
        TextBox35.Enabled = True
        Fecha3.ResetText()
        TextBox45.Text = ""
    End Sub
    ''' <summary>
    ''' One-time setup, called from Ventas_Load before limpiar. It creates dtCodigo and
    ''' dtDescripcion, sets captions, decimal places, hidden fields and fonts, builds the tables and
    ''' attaches the key handlers.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Cliente*"
        Label2.Text = "Tipo de Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha*"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotizacion 1"
        Label7.Text = "Cotizacion 2"
        Label8.Text = "Código*"
        Label91.Text = "Lote"
        Label9.Text = "Vencimiento"
        Label70.Text = "Origen"
        Label10.Text = "Cantidad"
        Label11.Text = "Precio"
        Label12.Text = "Exenta"
        Label13.Text = "Gravada"
        Label14.Text = "SubTotal"
        Label15.Text = "Total"
        Label16.Text = "Descuento"
        Label17.Text = "Iva"
        Label18.Text = "Total Factura"
        Label24.Text = "Cuota"
        Label25.Text = "Importe"
        Label26.Text = "Vencimiento"
        Label27.Text = "Total"
        Label28.Text = "Vendedor*"
        Label30.Text = "% Descuento"
        Label32.Text = "Sucursal*"
        Label89.Text = "Centro de Costo*"
        Label92.Text = "Pre-Ventista"
        ' Tag is compared late-bound. A Tag of 3 gives the reference/operation caption, and any
        ' other value gives the shipping-address caption. Ventas_Load uses the same Tag test for
        ' cmdimpgiros.
        If Me.Tag <> 3 Then
            Label34.Text = "Dirección de envío"
        Else
            Label34.Text = "Nºde Referencia/operacion"
        End If
        Label35.Text = "Importe Cobrado"
        Label36.Text = "Vuelto"
        Label71.Text = "% Desc."
        Label72.Text = "Lista Pre."
        Label88.Text = "Priori."
        Label38.Text = "Caja"
        Label39.Text = "Cajero"
        Label47.Text = "Tipo"
        Label46.Text = "Moneda"
        Label44.Text = "Cotizacion1"
        Label43.Text = "Cotizacion2"
        Label42.Text = "Importe"
        Label54.Text = "Banco"
        Label53.Text = "Número"
        Label52.Text = "Estado"
        Label50.Text = "Librador"
        Label49.Text = "Vencimiento"
        Label58.Text = "Tipo"
        Label57.Text = "Número"
        Label59.Text = "Número"
        Label84.Text = "O.T."
        RadioButton1.Text = "Contado"
        RadioButton2.Text = "Crédito"
        RadioButton3.Text = "Incluido"
        RadioButton4.Text = "Desglosado"

        ' TxtMoneda3 gets a fixed 5 decimals and TxtMoneda16 gets none. The others take the global
        ' quantity or amount precision from Principal, so changing those constants changes these
        ' boxes.
        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda26.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        TxtMoneda33.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TxtMoneda16.TxtMonedaDecimales = 0
        ' Visible = 0 converts to False. This hides internal holder fields, including CodigoLinea,
        ' which Ventas_Load made visible just before calling Texto, so here it ends hidden.
        TextBox1.Visible = 0
        TextBox8.Visible = 0
        TextBox42.Visible = 0
        TextBox11.Visible = 0
        TextBox12.Visible = 0
        TextBox13.Visible = 0
        TextBox14.Visible = 0
        TextBox15.Visible = 0
        TextBox16.Visible = 0
        TxtMoneda15.Visible = 0
        TxtMoneda18.Visible = 0
        TxtMoneda19.Visible = 0
        TxtMoneda20.Visible = 0
        TxtMoneda21.Visible = 0
        TxtMoneda22.Visible = 0
        TxtMoneda23.Visible = 0
        TxtMoneda24.Visible = 0
        TxtMoneda27.Visible = 0
        CodigoLinea.Visible = 0
        TxtMoneda31.Visible = 0
        TxtMoneda32.Visible = 0
        TxtMoneda35.Visible = 0
        TextBox40.Visible = 0

        Label3.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        Label61.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        lblPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 14, Drawing.FontStyle.Bold)
        lblPedido.ForeColor = Color.IndianRed
        lblPedido.TextAlign = ContentAlignment.MiddleLeft

        RadioButton1.Font = New Drawing.Font("Microsoft Sans Serif", 14, Drawing.FontStyle.Bold)
        RadioButton2.Font = New Drawing.Font("Microsoft Sans Serif", 14, Drawing.FontStyle.Bold)
        RadioButton1.ForeColor = Color.Blue
        RadioButton2.ForeColor = Color.Blue

        Label78.Font = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        Label79.Font = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        Label81.Font = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        Label82.Font = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        Label78.ForeColor = Color.Purple
        Label79.ForeColor = Color.Purple
        Label81.ForeColor = Color.Purple
        Label82.ForeColor = Color.Purple

        Label15.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label16.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label17.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label18.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label35.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label36.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label37.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)

        Label37.ForeColor = Color.IndianRed

        TxtMoneda9.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda9.ForeColor = Color.IndianRed
        TxtMoneda10.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda10.ForeColor = Color.IndianRed
        TxtMoneda11.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda11.ForeColor = Color.IndianRed
        TxtMoneda12.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda12.ForeColor = Color.IndianRed
        TxtMoneda25.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TxtMoneda25.ForeColor = Color.IndianRed

        Label84.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label84.ForeColor = Color.Black

        TextBox39.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TextBox39.ForeColor = Color.Black

        Label80.Font = New Drawing.Font("Microsoft Sans Serif", 10, Drawing.FontStyle.Bold)
        Label80.ForeColor = Color.Black

        TextBox40.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TextBox40.ForeColor = Color.Black

        TextBox41.Font = New Drawing.Font("Microsoft Sans Serif", 12, Drawing.FontStyle.Bold)
        TextBox41.ForeColor = Color.Black

        ' Unlike limpiar, this also runs MakeTable and MakeTableTipoIngresoAux.
        MakeTable()
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        MakeTableTipoIngreso()
        MakeTableTipoIngresoAux()
        MakeTableTpy()
        MakeTableTarjetas()
        MakeTableDsn()
        MakeTableSimcard()
        ' These handlers are added rather than declared with Handles. If Texto ran a second time,
        ' Opciones and Salir would each be attached twice and every key would be handled twice.
        AddHandler Me.KeyDown, AddressOf Opciones
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Builds today's date as day, month and four-digit year joined with "/". The separator is
    ''' concatenated rather than formatted, so it does not depend on culture; day 5 of month 3 gives
    ''' "05/03/" followed by the year.
    ''' </summary>
    Private Function funFecha() As String
        Dim FechaFactura As String

        FechaFactura = Format(Now, "dd")
        FechaFactura = FechaFactura & "/" & Format(Now, "MM")
        FechaFactura = FechaFactura & "/" & Format(Now, "yyyy")

        Return FechaFactura
    End Function

    ''' <summary>
    ''' Browse mode. Navigation, search, new, edit, void, delete and payment buttons are enabled.
    ''' Save, cancel and the payment-method accept/delete buttons are disabled, which also makes
    ''' Escape close without asking. The paired toolbar images are hidden. cmdMostrarTPY,
    ''' CmdMostrarESN and cmdMostrarSimcard, which DeshabilitarBotones disables, are not re-enabled
    ''' here.
    ''' </summary>
    Public Sub HabilitarBotones()

        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdAnular.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        cmdCobro.Enabled = True
        cmdAceptaFormaCobro.Enabled = False
        cmdEliminaFormaCobro.Enabled = False

        Nuevo1.Visible = 0
        Nuevo2.Visible = 0
        Volcar1.Visible = 0
        Volcar2.Visible = 0
        Zoom1.Visible = 0
        Zoom2.Visible = 0
        Copiar1.Visible = 0
        Copiar2.Visible = 0
        Borrar1.Visible = 0
        Borrar2.Visible = 0
    End Sub

    ''' <summary>
    ''' Edit mode, the mirror of HabilitarBotones. Save and cancel are enabled and everything that
    ''' would move away from the current voucher is disabled. Once cmdGrabar is enabled, Escape asks
    ''' for confirmation before closing. Visible = 1 converts to True and shows the toolbar image
    ''' pairs.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdAnular.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        cmdCobro.Enabled = False
        cmdMostrarTPY.Enabled = False
        CmdMostrarESN.Enabled = False
        cmdMostrarSimcard.Enabled = False

        Nuevo1.Visible = 1
        Nuevo2.Visible = 1
        Volcar1.Visible = 1
        Volcar2.Visible = 1
        Zoom1.Visible = 1
        Zoom2.Visible = 1
        Copiar1.Visible = 1
        Copiar2.Visible = 1
        Borrar1.Visible = 1
        Borrar2.Visible = 1
    End Sub

#End Region

    Private Sub Ventas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Shared event wiring from Principal is applied to the form and to Panel1 separately,
        ' before any other setup.
        Principal.AsignarEventos(Me)
        Principal.AsignarEventos(Panel1)

        CodigoLinea.Visible = True
        Me.HabilitarBotones()

        DateTimePicker1.Format = DateTimePickerFormat.Time
        DateTimePicker1.ShowUpDown = True

        ' Texto runs before limpiar, so limpiar's clearing and its table rebuilds act on a form
        ' Texto has already set up, and the key handlers exist before the first voucher.
        Me.Texto()

        Me.limpiar()
        ' MoverLinea, Configuraciones and OrdenPrioridad run after the form is blank, so their
        ' settings are not wiped by limpiar.
        MoverLinea(Me, False)
        Configuraciones()
        ' Only the Tag 3 variant keeps cmdimpgiros visible, matching the Label34 caption chosen in
        ' Texto.
        If Me.Tag <> 3 Then cmdimpgiros.Visible = False
        OrdenPrioridad()
        ' IvaPredeterminado runs only when CALCIVA is 1, and comes last so it applies on top of
        ' the cleared fields.
        If CALCIVA = 1 Then IvaPredeterminado()
        Me.cmdNuevo.Focus()

    End Sub

End Class
