' Holds the clearing and setup code for the sales voucher form. Ventas_Load calls Texto, which
' sets captions, decimal places, visibility and fonts and builds detVentas and the other working
' tables. It then calls limpiar, which blanks every field, grid and in-memory table, resets the
' shared totals and state counters, and rebuilds the payment and serial tables. HabilitarBotones
' and DeshabilitarBotones switch the toolbar between browsing and editing. Salir reads
' cmdGrabar.Enabled, which those two set, to decide whether Escape asks before closing. The form
' background is painted as a diagonal gradient between the two color pickers.
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Texto attaches this KeyPress handler. Asc of the key gives 27 for Escape, and every other
    ''' key falls through the Select untouched. In editing mode DeshabilitarBotones has enabled
    ''' cmdGrabar, so the user must confirm before unsaved data is dropped. In browsing mode
    ''' HabilitarBotones has disabled it, so the form closes at once.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim c As Short = Asc(e.KeyChar)
        Select Case c
            Case 27
                If Me.cmdGrabar.Enabled = True Then
                    If MsgBox("¿Desea Cancelar la carga de este Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ventas") = MsgBoxResult.Yes Then
                        Me.Close()
                    End If
                Else
                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Refresh repaints at once. OnPaintBackground reads the pickers' colors directly, not Color1
    ''' or Color2, so storing the names after the refresh does not change the gradient. Color.Name
    ''' gives the known-color name, or a hex ARGB string for a custom color.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill without calling the base method, so only the gradient
    ''' is drawn. It runs from TopLeftColor at the upper-left corner to BottomRightColor at the
    ''' lower-right corner of the client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush = Nothing
        Try
            ' LinearGradientBrush throws on a rectangle with zero width or height, as when the
            ' form is minimized. The empty Catch then skips painting for that pass instead of
            ' raising the error.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' If the constructor threw, b is still Nothing, so the check keeps Finally from
            ' failing while it disposes the brush.
            If (Not b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the whole form to an empty voucher. Ventas_Load calls it after Texto, which matters
    ''' because it clears rows of tables such as detVentas that Texto's MakeTable calls create.
    ''' Fields get either "" or "0" depending on whether a blank value is acceptable to later
    ''' numeric code.
    ''' </summary>
    Public Sub limpiar()
        ' Runs first, so the detail entry line and its overlapping button pairs are reset before
        ' the header fields. Some detail fields it blanks are blanked again below with the same
        ' result.
        limpiarDetalle()
        actualizaDetalle = True
        Me.MostrarPanel = False
        Me.YaMostroPrimerPanel = False
        Me.CondicionGrabar = False
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        Fecha1.Refresh()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox35.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        ' Seeded with "0" instead of empty, like TextBox8 and several TxtMoneda boxes below.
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
        ' TextBox39 and TextBox40 also carry a value in Tag, so both Text and Tag are reset to
        ' keep them matching.
        TextBox39.Tag = 0
        TextBox40.Text = ""
        TextBox40.Tag = 0
        TextBox41.Text = ""
        TextBox42.Text = ""
        TextBox4.Visible = False
        CmdImprimir.Enabled = True

        ' Grids with TableStyles have the styles cleared as well as the source, so the next
        ' binding builds its columns from fresh styles.
        detTarjeta.Rows.Clear()
        dgtarjetas.DataSource = Nothing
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

        ' Rows.Clear keeps each table's columns, so detVentas keeps the schema MakeTable gave it.
        ' Only the tables rebuilt further down get a new instance.
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        detRemision.Rows.Clear()
        dtFormaCobro.Rows.Clear()
        dtCheque.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtNotaCredito.Rows.Clear()

        Me.TextBox8.Text = CStr(0)
        Me.Estado = 0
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

        ' NumericUpDown1 and cuentacuota are reset together, so the cuota count and its counter
        ' both start from zero.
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

        ' Setting Checked to True unchecks any other radio button in the same container. This
        ' leaves RadioButton1, captioned "Contado" by Texto, as the default payment condition.
        rbCotizacion1Venta.Checked = True
        rbCotizacion2Venta.Checked = True
        RadioButton1.Checked = True

        Me.cmdGrabar.Text = ""
        GroupBox2.Enabled = True
        GroupBox7.Enabled = True
        TextBox6.Enabled = True
        ' Every detail panel is hidden. MostrarPaneles is set to True further down, while
        ' MostrarPanel and YaMostroPrimerPanel were set to False at the top.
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

        MostrarPaneles = True
        cotizacion.Text = "0"
        cotizacion1.Text = "0"
        cotizacion2.Text = "0"
        importeFactura.Text = "0"
        importeFormaCobro.Text = "0"
        ' The running amounts used for payment and change all restart at zero, so nothing carries
        ' over from the previous voucher. CargarFormaPago starts again at 3.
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
        ' The same eight table builders that Texto calls are run again. MakeTable for detVentas is
        ' not among them, since detVentas was only emptied.
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        MakeTableTpy()
        MakeTableTarjetas()
        MakeTableDsn()
        MakeTableSimcard()
        ' Every cleared voucher defaults to the "Ticket" print type.
        Me.TipoImpresion = "Ticket"

        CantidadAux = 0

        'precios por cantidad
        VectorProductoCodigo.Clear()
        ' The three lists are cleared together, so none of them keeps entries from the previous
        ' voucher.
        VectorProductoBarra.Clear()
        VectorProductoCantidad.Clear()

        DesBloquearControles()

        ASR = 0
        ' TextBox35 was enabled above, but it ends up read-only, so it can take focus but not be
        ' typed into.
        Me.TextBox35.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Removes the data bindings from the listed TxtMoneda controls. WinForms throws if a second
    ''' binding is added for the same property, so bindings must be cleared before rebinding a
    ''' control. TxtMoneda24, 28, 29, 30 and 33 are not in the list and keep any bindings they have.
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
    ''' Same job as LimpiarDatabindsMoneda for the text boxes, date picker and labels bound to
    ''' voucher fields. TextBox14 is not in this list.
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
        CodigoLinea.DataBindings.Clear()
        TextBox41.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label61.DataBindings.Clear()
        TextBox42.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Each detail button comes in an overlapping pair. Bringing the "1" control to the front and
    ''' sending the "2" control back makes the "1" variant the one shown. The Borrar pair is not
    ''' reordered here.
    ''' </summary>
    Private Sub limpiarDetalle()
        'También controla los botones que van en el detalle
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
        TextBox36.Text = ""
        TextBox38.Text = ""

        ' Re-enabled because TextBox35 can be disabled while a detail line is in progress. limpiar
        ' later leaves it read-only.
        TextBox35.Enabled = True

    End Sub

    ''' <summary>
    ''' Called once from Ventas_Load to do one-time setup. A second call would attach Salir to
    ''' KeyPress again, so each key press would run it twice.
    ''' </summary>
    Private Sub Texto()

        ' Both tables are created empty with no columns here.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        'lblsLabel
        Label1.Text = "Cliente*"
        Label2.Text = "Tipo de Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha*"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotizacion 1"
        Label7.Text = "Cotizacion 2"
        Label8.Text = "Código*"
        Label9.Text = "Descripción"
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
        Label34.Text = "Dirección de envío"
        Label35.Text = "Importe Cobrado"
        Label36.Text = "Vuelto"
        Label71.Text = "% Desc."
        Label72.Text = "Prioridad"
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

        'RadioButtons
        Me.RadioButton1.Text = "Contado"
        Me.RadioButton2.Text = "Crédito"
        Me.RadioButton3.Text = "Incluido"
        Me.RadioButton4.Text = "Desglosado"

        ' TxtMonedaDecimales takes a string. TxtMoneda3 gets five decimals and TxtMoneda16 none,
        ' while quantity and amount fields take their counts from CANDECIMALESCANTIDAD and
        ' CANDECIMALESIMPORTE.
        TxtMoneda3.TxtMonedaDecimales = CStr(5)
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda33.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda16.TxtMonedaDecimales = CStr(0)
        'la funcion que formatea se usa SOLO en los textbox linkeados a un campo numerico
        ' de la tabla en la base de datos, los que no tienen campo usan funcFormatoDecimal()

        'desactivo los Txt que no deben ser modificados por el usuario
        TextBox1.Visible = False
        ' These boxes stay hidden but still hold values that the rest of the form reads and
        ' writes. CodigoLinea is made visible in Ventas_Load only to be hidden again here.
        TextBox8.Visible = False
        TextBox11.Visible = False
        TextBox12.Visible = False
        TextBox13.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMoneda27.Visible = False
        CodigoLinea.Visible = False
        TxtMoneda31.Visible = False
        TxtMoneda32.Visible = False
        TextBox40.Visible = False

        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = System.Drawing.Color.IndianRed
        TextBox42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        TextBox42.ForeColor = System.Drawing.Color.IndianRed
        RadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        RadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        RadioButton1.ForeColor = System.Drawing.Color.Blue
        RadioButton2.ForeColor = System.Drawing.Color.Blue
        Label78.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Label81.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Label82.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        Label78.ForeColor = System.Drawing.Color.Purple
        Label79.ForeColor = System.Drawing.Color.Purple
        Label81.ForeColor = System.Drawing.Color.Purple
        Label82.ForeColor = System.Drawing.Color.Purple
        Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Label37.ForeColor = System.Drawing.Color.IndianRed
        TxtMoneda9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TxtMoneda9.ForeColor = System.Drawing.Color.IndianRed
        TxtMoneda10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TxtMoneda10.ForeColor = System.Drawing.Color.IndianRed
        TxtMoneda11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TxtMoneda11.ForeColor = System.Drawing.Color.IndianRed
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TxtMoneda12.ForeColor = System.Drawing.Color.IndianRed
        TxtMoneda25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TxtMoneda25.ForeColor = System.Drawing.Color.IndianRed
        Label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Label84.ForeColor = System.Drawing.Color.Black
        TextBox39.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox39.ForeColor = System.Drawing.Color.Black
        Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Label80.ForeColor = System.Drawing.Color.Black
        TextBox40.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox40.ForeColor = System.Drawing.Color.Black
        TextBox41.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox41.ForeColor = System.Drawing.Color.Black

        ' MakeTable must run before limpiar, because limpiar clears detVentas rows but never
        ' recreates that table.
        MakeTable()
        MakeTableFormaCobro()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        MakeTableTpy()
        MakeTableTarjetas()
        MakeTableDsn()
        MakeTableSimcard()
        AddHandler KeyPress, AddressOf Salir 'establece y asigna la tecla a presionar para cerrar el formulario
        Dim colorIni As Color
    End Sub

    ''' <summary>
    ''' Builds today's date as two-digit day, two-digit month and four-digit year. The slash is
    ''' joined as plain text, so it stays a slash whatever date separator the culture uses.
    ''' </summary>
    Private Function funFecha() As String
        Dim cad As String
        cad = Format(Now, "dd")
        cad = cad & "/" & Format(Now, "MM")
        cad = cad & "/" & Format(Now, "yyyy")
        funFecha = cad
    End Function

    ''' <summary>
    ''' Browsing mode: record navigation, search and edit commands are on, and save and cancel are
    ''' off. With cmdGrabar disabled, Salir closes without asking. The detail button pairs are
    ''' hidden. cmdNuevo stays disabled in both modes.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = True
        Me.cmdAnular.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.cmdCobro.Enabled = True
        ' Payment-form accept and delete are only switched off here. DeshabilitarBotones leaves
        ' them as they are.
        Me.cmdAceptaFormaCobro.Enabled = False
        Me.cmdEliminaFormaCobro.Enabled = False

        Nuevo1.Visible = False
        Nuevo2.Visible = False
        Volcar1.Visible = False
        Volcar2.Visible = False
        Zoom1.Visible = False
        Zoom2.Visible = False
        Copiar1.Visible = False
        Copiar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Editing mode: only save and cancel stay active, and navigation, search and cobro are off, so
    ''' the user cannot move to another record mid-edit. The TPY, ESN and Simcard buttons are
    ''' disabled here, and HabilitarBotones does not switch them back on.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdAnular.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.cmdCobro.Enabled = False
        Me.cmdMostrarTPY.Enabled = False
        Me.CmdMostrarESN.Enabled = False
        Me.cmdMostrarSimcard.Enabled = False

        ' Both controls of every detail button pair are shown. limpiarDetalle decides which one of
        ' each pair sits on top.
        Nuevo1.Visible = True
        Nuevo2.Visible = True
        Volcar1.Visible = True
        Volcar2.Visible = True
        Zoom1.Visible = True
        Zoom2.Visible = True
        Copiar1.Visible = True
        Copiar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub

    ''' <summary>
    ''' The order matters. Events are assigned first, then the buttons are put in browsing mode.
    ''' Texto builds tables and captions before limpiar clears them, and Configuraciones and
    ''' OrdenPrioridad run on the cleared form.
    ''' </summary>
    Private Sub Ventas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(Panel1)
        CodigoLinea.Visible = True
        HabilitarPaneles()
        HabilitarBotones()
        ' Shows DateTimePicker1 as a time with a spin control instead of a calendar drop-down.
        DateTimePicker1.Format = DateTimePickerFormat.Time
        DateTimePicker1.ShowUpDown = True
        Texto()
        limpiar()
        MoverLinea(Me, False)
        Configuraciones()
        OrdenPrioridad()
        ' The default VAT is applied only when CALCIVA is 1. Any other value leaves whatever the
        ' earlier calls set.
        If CALCIVA = 1 Then IvaPredeterminado()
        cmdModificar.Focus()
    End Sub

    ''' <summary>
    ''' Replaces detVentas with a new 25-column table. Only Lin, CodLinea and CodPrioridad are
    ''' Int64. Quantities, prices, costs, percentages and amounts are all string columns, so code
    ''' that sums them must convert the values first. A grid still bound to the old instance keeps
    ''' showing that old table.
    ''' </summary>
    Private Sub MakeTable()
        detVentas = New DataTable("detVentas")

        Dim Id As New DataColumn("Lin", GetType(Int64))
        Dim CodProducto As New DataColumn("CodProducto", GetType(String))
        Dim CodLinea As New DataColumn("CodLinea", GetType(Int64))
        Dim CodPrioridad As New DataColumn("CodPrioridad", GetType(Int64))
        Dim CodigoBarra As New DataColumn("CodigoBarra", GetType(String))
        Dim NumPrioridad As New DataColumn("NumPrioridad", GetType(String))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim CodMonedaProducto As New DataColumn("CodMonedaProducto", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(String))
        Dim Precioventalista As New DataColumn("Precioventalista", GetType(String))
        Dim Costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim Porcencomi As New DataColumn("Porcencomi", GetType(String))
        Dim Descuento As New DataColumn("Descuento", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))
        Dim CodSucursal As New DataColumn("CodSucursal", GetType(String))
        Dim DesSucursal As New DataColumn("DesSucursal", GetType(String))
        Dim Rangos As New DataColumn("Rangos", GetType(String))
        Dim NumCelular As New DataColumn("NumCelular", GetType(String))

        ' Columns are added in this order, and that order gives each column its index in the
        ' table.
        detVentas.Columns.Add(Id)
        detVentas.Columns.Add(CodProducto)
        detVentas.Columns.Add(CodLinea)
        detVentas.Columns.Add(CodPrioridad)
        detVentas.Columns.Add(CodigoBarra)
        detVentas.Columns.Add(NumPrioridad)
        detVentas.Columns.Add(Descripcion)
        detVentas.Columns.Add(CodMonedaProducto)
        detVentas.Columns.Add(Cantidad)
        detVentas.Columns.Add(Precioventabruto)
        detVentas.Columns.Add(Precioventaneto)
        detVentas.Columns.Add(Precioventalista)
        detVentas.Columns.Add(Costopromedio)
        detVentas.Columns.Add(UltimoCosto)
        detVentas.Columns.Add(PorIva)
        detVentas.Columns.Add(PorDesc)
        detVentas.Columns.Add(Porcencomi)
        detVentas.Columns.Add(Descuento)
        detVentas.Columns.Add(Exenta)
        detVentas.Columns.Add(Gravada)
        detVentas.Columns.Add(Iva)
        detVentas.Columns.Add(CodSucursal)
        detVentas.Columns.Add(DesSucursal)
        detVentas.Columns.Add(Rangos)
        detVentas.Columns.Add(NumCelular)

    End Sub

End Class
