' Runs the setup, clearing and detail-line logic of a returns (devolución) entry form with a
' gradient background. On load the form sets its buttons to browse mode, sets captions and builds
' the in-memory detail tables in Texto, resets every field in Limpiar, and loads defaults from the
' database. HabilitarBotones and DeshabilitarBotones switch between browse mode and edit mode, and
' Salir uses that mode to decide whether Esc asks before closing. MakeDataSet turns the hidden
' tax, discount and cost boxes into one row of detDevolucion, either appending it or overwriting
' the row picked by Linea when EstadoDetalle is 2. MakeDataStyle then controls which of that
' table's columns dgDetalle shows.
Imports System.Math
Imports System.Data
Imports System.Data.SQLClient

Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

    Private Sub ColorChanged(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                             Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints the form, so OnPaintBackground redraws the gradient with the colour
        ' just picked before the names are stored.
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub 'ColorChanged

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient running from TopLeftColor in the
    ''' top-left corner to BottomRightColor in the bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim lgBrush As Brush
        ' LinearGradientBrush throws when the rectangle has zero width or height, as when the form
        ' is minimised; the empty Catch then leaves the background unpainted instead of failing
        ' the paint.
        Try
            ' Draws gradient color in background
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally so the GDI+ resource is released even when drawing
            ' throws.
            If Not lgBrush Is Nothing Then
                lgBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form on Esc. It is wired to the form's KeyPress event in Texto, so it only sees
    ''' keys that reach the form itself.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        ' Character code 27 is Escape; any other key passes through untouched.
        If tecla = 27 Then
            ' cmdGrabar is enabled only in edit mode (DeshabilitarBotones), so a voucher still
            ' being entered needs a Yes before it is thrown away; in browse mode the form closes
            ' at once.
            If cmdGrabar.Enabled = True Then
                If MsgBox("¿Desea Cancelar la carga de este Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ventas") = MsgBoxResult.Yes Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to an empty voucher: it clears header and total fields, empties the detail
    ''' tables and grids, resets the edit state flags and rebuilds the detail tables. Texto must
    ''' already have run so that detDevolucion exists.
    ''' </summary>
    Public Sub Limpiar()
        ' Makes the name and payment boxes editable again, since other code may have locked them
        ' while a voucher was loaded.
        TextBox2.ReadOnly = False
        TextBox8.ReadOnly = False
        TextBox1.Text = "" ' codigo 
        TextBox2.Text = "" ' nombre
        TextBox3.Text = "" ' numero del comprobante(devolucion)
        TextBox4.Text = "" ' Fecha
        Fecha1.ResetText()
        TextBox6.Text = "" ' Tipo de Comprobante(Venta a Devolver)
        TextBox7.Text = "" ' Numero
        TextBox8.Text = "" ' Pago contado o credito
        TextBox11.Text = "" ' Sucursal del cliente
        TextBox12.Text = "" ' Codigo de IVA
        TextBox14.Text = "" ' Prioridad 
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox13.Text = "" ' codigo del deposito 
        TextBox5.Text = "" ' Código del vendedor
        TextBox17.Text = "" ' codigo de banco
        TextBox18.Text = ""
        TextBox21.Text = "" ' Observacion
        TextBox20.Text = ""

        ' Styles and data sources are dropped before the rows are cleared, so the grids are no
        ' longer bound while their tables are emptied.
        dgDetalle.TableStyles.Clear()

        dgDetalle.DataSource = Nothing
        detDevolucion.Rows.Clear()
        detVentas.Rows.Clear()

        detDsn.Rows.Clear()
        dgDsn.DataSource = Nothing

        detSimcard.Rows.Clear()
        dgSimcard.DataSource = Nothing

        detTarjetas.Rows.Clear()
        dgTarjeta.DataSource = Nothing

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
        TxtMoneda15.Text = ""
        ' These hidden boxes get "0" rather than empty text because MakeDataSet reads them with
        ' CDec, and CDec of an empty string throws.
        TxtMoneda17.Text = "0"
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = "0"
        TxtMoneda20.Text = "0"
        TxtMoneda21.Text = "0"
        TxtMoneda22.Text = "0"
        TxtMoneda23.Text = "0"
        TxtMoneda26.Text = ""
        TxtMoneda13.Text = ""
        CodigoLinea.Text = ""

        Label19.Text = "" ' descripcion del codigo del cliente
        Label20.Text = "" ' descripcion del tipo de comprobante
        Label21.Text = ""
        Label23.Text = "" ' Descripcion de la Sucursal del Cliente
        Label30.Text = "" ' Descripcion del Deposito
        Label29.Text = "" ' Descripcion del Vendedor
        Label61.Text = ""

        rbCotizacion1Venta.Checked = True
        rbCotizacion2Venta.Checked = True
        GroupBox2.Enabled = True

        cmdGrabar.Text = ""
        TxtMoneda4.ReadOnly = False
        CargarFormaPago = 3

        Panel1.Visible = False
        Panel8.Visible = False
        Panel9.Visible = False
        ' Zero in the EstadoDetalle flags means no detail line is being edited. MakeDataSet only
        ' overwrites an existing row when EstadoDetalle is 2.
        EstadoDetalle = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        LimpiarDetalle()
        ' MakeTable replaces detDevolucion with a brand-new empty table, so any earlier binding to
        ' the old table no longer sees new rows.
        MakeTable()
        MakeTableTarjetas()
        MakeTableSimcard()
        MakeTableDsn()
    End Sub

    ''' <summary>
    ''' Resets only the line-entry area: it clears product code, description, quantity, price and
    ''' the exenta/gravada boxes, and puts the "1" variant of each stacked pair of toolbar buttons
    ''' on top. Header fields are left alone.
    ''' </summary>
    Private Sub LimpiarDetalle()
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
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
    End Sub

    ''' <summary>
    ''' Runs once at load: it creates the lookup tables, sets captions and fonts, builds the detail
    ''' tables, sets quantity precision on the numeric boxes, hides the helper boxes and hooks Esc
    ''' handling.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Cliente*"
        Label2.Text = "Tipo de Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotizacion"
        Label7.Text = "Cotizacion2"

        Label8.Text = "Codigo*"
        Label9.Text = "Descripción"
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
        Label24.Text = "Tipo de Comprobante*"
        Label22.Text = "Numero*"
        Label31.Text = "Sucursal*"
        Label28.Text = "Vendedor*"
        Label25.Text = "Total Costo"
        Label32.Text = "Timbrado: "

        Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.6, System.Drawing.FontStyle.Bold)
        Me.Label32.ForeColor = System.Drawing.Color.Black

        ' Building the tables here, before Limpiar runs, is what lets Limpiar clear
        ' detDevolucion's rows without a null reference.
        MakeTable()
        MakeTableTarjetas()
        MakeTableSimcard()
        MakeTableDsn()

        ' CANDECIMALESCANTIDAD is given to the quantity box and to the hidden boxes holding
        ' percentages and coefficients, which MakeDataSet later reads.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' These boxes and the TxtMoneda ones below are never shown; they carry codes, rates and
        ' coefficients between lookups and MakeDataSet.
        TextBox1.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TextBox19.Visible = False
        CodigoLinea.Visible = False ' codigo de la linea
        TxtMoneda15.Visible = False
        TxtMoneda17.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMoneda20.Visible = False
        TxtMoneda21.Visible = False
        TxtMoneda22.Visible = False
        TxtMoneda23.Visible = False
        TxtMoneda24.Visible = False
        TxtMonedaTemp.Visible = False
        TxtMonedaTemp2.Visible = False
        TxtMonedaTemp3.Visible = False
        TxtMoneda14.Visible = False
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = System.Drawing.Color.IndianRed
        ' AddHandler attaches Salir each time Texto runs, so Texto must not be called more than
        ' once per form.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete and search are on, and save and cancel are off.
    ''' The line-editing buttons are hidden so no detail can be changed.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True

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
    ''' Edit mode is the exact mirror of HabilitarBotones. Salir reads cmdGrabar.Enabled to tell the
    ''' two modes apart.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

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
    ''''''''''''''''''''''''''''''''''''''''
    ' Load
    ''''''''''''''''''''''''''''''''''''''''
    Private Sub Devolucion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: buttons go to browse mode first, Texto builds the tables that Limpiar
        ' then clears, and only then are settings and the price priority loaded.
        Principal.AsignarEventos(Me)
        HabilitarBotones()
        Texto()
        Limpiar()
        MoverLinea(Me, False)
        CargarDatos = True
        Configuraciones()
        OrdenPrioridad()
        ' The same form serves two return flows, chosen by the Tag string set by its caller; only
        ' the caption differs in this code.
        If Me.Tag = "AplicaciónFactura" Then
            Me.Text = "Devolución con Aplicación por Factura"
        Else
            Me.Text = "Devolución con Aplicación Automática"
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Loads the default VAT. It reads the code through a binding, looks up that code's percentage
    ''' and coefficient, and copies them into TxtMoneda22 and TxtMoneda23, where MakeDataSet reads
    ''' them as PorIvaPredeterminado and CohefPredeterminado.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Dim Sentencia As New DataSet
        Dim Registro As New DataTable
        Try
            ' Old bindings are cleared first, because adding a second binding to the same property
            ' throws.
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            Sentencia = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            ' Binding to "Table.CODIVA" copies that column of the dataset's current (first) row
            ' into the Text box. The next line reads it back from there.
            TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", Sentencia, "Table.CODIVA"))
            ' Val turns an empty or non-numeric code into 0 instead of throwing, so a missing
            ' default just finds no matching VAT row.
            Registro = sentIva.DsRecorrerDescripcion(Val(TextBox12.Text))
            TxtMoneda22.DataBindings.Add(New System.Windows.Forms.Binding("Text", Registro, "PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New System.Windows.Forms.Binding("Text", Registro, "COHEFICIENTE"))

            ' The bindings are removed once the values have been copied, so the boxes keep the
            ' text but no longer follow the lookup table. TextoSQL is then applied to the copied
            ' text.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlException
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensajes("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the company's price-priority order and binds TextBox14.Tag to the CODPRIORIDAD of the
    ''' current row. Unlike in IvaPredeterminado, this binding stays in place.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Dim dt As New DataTable
        Try
            TextBox14.DataBindings.Clear()
            dt = sentVentas.OrdenPrioridad("CODPRIORIDAD", _
            "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("TAG", dt, "CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' With no binding, Tag is Nothing, which compares equal to 0, so the warning also
            ' appears when loading failed. The Catch shows the error itself first.
            If TextBox14.Tag = 0 Then
                Mensajes("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new, empty detDevolucion with the detail-line schema. Amounts and quantities are
    ''' String columns, so callers store box text and values are converted when read.
    ''' </summary>
    Private Sub MakeTable()
        Dim Col0 As New DataColumn("Lin", System.Type.GetType("System.Int64"))
        Dim Col1 As New DataColumn("Codigo", System.Type.GetType("System.String"))
        Dim Col8 As New DataColumn("CodProducto", System.Type.GetType("System.Int64"))
        Dim Col4 As New DataColumn("CodLinea", System.Type.GetType("System.Int64"))
        Dim Col2 As New DataColumn("Descripcion", System.Type.GetType("System.String"))
        Dim Col3 As New DataColumn("Cantidad", System.Type.GetType("System.String"))
        Dim Col6 As New DataColumn("Exenta", System.Type.GetType("System.String"))
        Dim Col7 As New DataColumn("Gravada", System.Type.GetType("System.String"))
        Dim Col9 As New DataColumn("Iva", System.Type.GetType("System.String"))
        Dim Col10 As New DataColumn("PorIva", System.Type.GetType("System.String"))
        Dim Col12 As New DataColumn("PorDesc", System.Type.GetType("System.String"))
        Dim Col5 As New DataColumn("Descuento", System.Type.GetType("System.String"))
        Dim Col13 As New DataColumn("Eliminado", System.Type.GetType("System.Int16"))
        Dim Col11 As New DataColumn("UltimoCosto", System.Type.GetType("System.String"))
        Dim Col14 As New DataColumn("CodMoneda", System.Type.GetType("System.Int64"))
        Dim Col15 As New DataColumn("Precioventabruto", System.Type.GetType("System.String"))
        Dim Col16 As New DataColumn("Precioventaneto", System.Type.GetType("System.String"))
        Dim Col17 As New DataColumn("Precioventalista", System.Type.GetType("System.String"))
        Dim Col18 As New DataColumn("Costopromedio", System.Type.GetType("System.String"))
        Dim Col19 As New DataColumn("Porcencomi", System.Type.GetType("System.String"))
        ' The table name must stay "detDevolucion", because MakeDataStyle maps its grid style by
        ' that name.
        detDevolucion = New DataTable("detDevolucion")
        ' Columns are added in a different order from their declaration; code here always reaches
        ' them by name, so the order only affects a grid that has no style.
        detDevolucion.Columns.Add(Col0)
        detDevolucion.Columns.Add(Col1)
        detDevolucion.Columns.Add(Col2)
        detDevolucion.Columns.Add(Col3)
        detDevolucion.Columns.Add(Col15)
        detDevolucion.Columns.Add(Col16)
        detDevolucion.Columns.Add(Col17)
        detDevolucion.Columns.Add(Col6)
        detDevolucion.Columns.Add(Col7)
        detDevolucion.Columns.Add(Col13)
        detDevolucion.Columns.Add(Col8)
        detDevolucion.Columns.Add(Col4)
        detDevolucion.Columns.Add(Col9)
        detDevolucion.Columns.Add(Col10)
        detDevolucion.Columns.Add(Col12)
        detDevolucion.Columns.Add(Col18)
        detDevolucion.Columns.Add(Col11)
        detDevolucion.Columns.Add(Col5)
        detDevolucion.Columns.Add(Col14)
        detDevolucion.Columns.Add(Col19)
    End Sub

    ''' <summary>
    ''' Turns the line-entry boxes into one detail row. It picks the VAT rate and coefficient, works
    ''' out the discount and net price, splits the amount into exenta or gravada, and then appends a
    ''' row or overwrites the one being edited.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim precioventaneto As Decimal
        Dim PorIva, PorDesc, Cantidad, Descuento, Exenta, Gravada, Iva, Costo, coheficiente, CostoSIva, totalCostoSIva As Decimal
        Dim ImporteIva As Decimal
        Dim TotalFilaProducto, totalCostoCIva As Decimal
        ' CDec throws on empty or non-numeric text, so every box read below must hold a number.
        ' Limpiar puts "0" in the hidden rate boxes for this reason.
        Cantidad = CDec(TxtMoneda3.Text)
        TotalFilaProducto = CDec(TxtMoneda4.Text)
        Costo = CDec(TxtMoneda4.Text)
        Gravada = CDec(TxtMoneda6.Text)
        Exenta = CDec(TxtMoneda5.Text)
        Dim CodIVA As Integer
        Dim coheficiente1 As Decimal = CDec(TxtMoneda18.Text) ' coheficiente del iva gravado
        Dim preciosiniva As Decimal = CDec(TxtMoneda14.Text)
        Dim Cohef As Decimal
        Dim PrecioIva As Decimal = CDec(TxtMoneda19.Text)
        Dim CohefIva As Decimal = CDec(TxtMoneda20.Text)
        Dim PorDe As Decimal = CDec(TxtMoneda17.Text)
        Dim PorIv As Decimal = CDec(TxtMoneda21.Text)
        Dim PorIvaPredeterminado As Decimal = CDec(TxtMoneda22.Text)
        Dim CohefPredeterminado As Decimal = CDec(TxtMoneda23.Text)

        ' Exempt clients (ClienteExento = 1) get a zero rate and coefficient. For others, when
        ' CALCIVA is 1 the line's own rate is used on untaxed lines and the predeterminado rate on
        ' taxed ones. Any other CALCIVA always uses the line's own rate.
        If ClienteExento <> 1 Then
            If CALCIVA = 1 Then
                If TxtMoneda6.Text = 0 Then 'si el monto del iva es cero
                    Cohef = CohefIva
                    PorIva = PrecioIva 'porcentaje de iva
                Else
                    Cohef = CohefPredeterminado
                    PorIva = PorIvaPredeterminado 'porcentaje de iva  
                End If
            Else
                Cohef = CohefIva 'sino va el coheficiente del iva defautl
                PorIva = PrecioIva 'poner el iva predeterminado
            End If
        Else
            Cohef = 0
            PorIva = 0

        End If

        ' CALCDESC picks which hidden box supplies the discount percentage: TxtMoneda17 when it is
        ' 1, TxtMoneda21 otherwise.
        If CALCDESC = 1 Then
            PorDesc = PorDe 'porcentaje de descuento
        Else
            PorDesc = PorIv 'porcentaje de descuento
        End If

        ' Discount per unit and for the whole line, each rounded to Candecimales. Example: Costo
        ' 100, PorDesc 10, Cantidad 3 give CostoSIva 10 and totalCostoSIva 30; the total is stored
        ' as Descuento.
        CostoSIva = (Costo * PorDesc / 100)
        CostoSIva = Round(CostoSIva, Candecimales)
        totalCostoSIva = (Cantidad * Costo * PorDesc / 100)
        totalCostoSIva = Round(totalCostoSIva, Candecimales)

        ' A zero gravada amount marks the line as exempt, so the whole quantity times price goes
        ' to Exenta and no VAT is computed.
        If TxtMoneda6.Text = 0 Then
            Exenta = Cantidad * Costo
            Gravada = 0
            Iva = 0
            ' precioventaneto is a fresh local still at 0 here, so the net price is always price
            ' minus the per-unit discount.
            If precioventaneto = 0 Then
                precioventaneto = Costo - CostoSIva
            End If
        Else
            Exenta = 0
            Gravada = Cantidad * Costo
            If precioventaneto = 0 Then
                precioventaneto = Costo - CostoSIva
            End If

            If ClienteExento <> 1 Then
                ' Dividing by the coefficient takes the VAT out of the net price. Continuing the
                ' example with Cohef 1.1 and two decimals: 90 / 1.1 = 81.82, and with PorIva 10
                ' the Iva is 3 × 81.82 × 10 / 100 = 24.546, left unrounded.
                precioventaneto = Round(CDec(precioventaneto / Cohef), Candecimales)
            Else
                precioventaneto = precioventaneto
            End If

            Iva = ((Cantidad * precioventaneto * PorIva) / 100)

        End If
        ' Exenta and Gravada are written back to their boxes before the row is filled, because the
        ' row's Exenta and Gravada columns are read from these boxes.
        TxtMoneda18.TextoSQL(coheficiente1)
        TxtMoneda5.TextoSQL(Exenta)
        TxtMoneda6.TextoSQL(Gravada)
        TxtMoneda14.TextoSQL(preciosiniva)

        ' EstadoDetalle 2 means an existing line is being edited. Linea is its 1-based number, so
        ' row Linea - 1 is overwritten in place and both flags are then reset to zero.
        If EstadoDetalle = 2 Then
            detDevolucion.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detDevolucion.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detDevolucion.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(Linea - 1)("precioventaneto") = precioventaneto
            detDevolucion.Rows(Linea - 1)("precioventalista") = precioventalista
            detDevolucion.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(Linea - 1)("Iva") = Iva
            detDevolucion.Rows(Linea - 1)("PorIva") = PorIva
            detDevolucion.Rows(Linea - 1)("PorDesc") = PorDesc
            detDevolucion.Rows(Linea - 1)("Descuento") = totalCostoSIva
            detDevolucion.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(Linea - 1)("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(Linea - 1)("Eliminado") = 0
            ' The commission percentage is looked up in PRODUCTOS by the barcode typed in
            ' TextBox9, once for each line saved.
            detDevolucion.Rows(Linea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            ' The product and currency codes travel in the Tag of the code and description boxes,
            ' not in their text.
            detDevolucion.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detDevolucion.Rows(Linea - 1)("CodMoneda") = TextBox10.Tag
            detDevolucion.Rows(Linea - 1)("CodLinea") = CodigoLinea.Text
            Linea = 0
            EstadoDetalle = 0
        Else
            ' This local Linea hides the class-level Linea. The new line number is the current row
            ' count plus one, so lines stay numbered 1, 2, 3 in append order.
            Dim Linea As Integer = detDevolucion.Rows.Count + 1
            Dim fila As DataRow = detDevolucion.NewRow()
            fila("Lin") = Linea
            ' The row is added before its fields are set, so the assignments below reach it
            ' through its index, Linea - 1.
            detDevolucion.Rows.Add(fila)
            detDevolucion.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detDevolucion.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detDevolucion.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(Linea - 1)("precioventaneto") = precioventaneto
            detDevolucion.Rows(Linea - 1)("precioventalista") = precioventalista
            detDevolucion.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(Linea - 1)("Iva") = Iva
            detDevolucion.Rows(Linea - 1)("PorIva") = PorIva
            detDevolucion.Rows(Linea - 1)("PorDesc") = PorDesc
            detDevolucion.Rows(Linea - 1)("Descuento") = totalCostoSIva
            detDevolucion.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(Linea - 1)("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(Linea - 1)("Eliminado") = 0
            detDevolucion.Rows(Linea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detDevolucion.Rows(Linea - 1)("CodMoneda") = TextBox10.Tag
            detDevolucion.Rows(Linea - 1)("CodLinea") = CodigoLinea.Text
        End If
        ' MakeTotales runs after every add or edit, so totals always reflect the table as changed.
        MakeTotales()

    End Sub

    ''' <summary>
    ''' Shows only seven columns of detDevolucion in dgDetalle. A table style lists only the columns
    ''' it defines, so the codes, VAT and cost fields stay in the table but are hidden.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim tsDetalle As New DataGridTableStyle
        ' MappingName has to equal the DataTable name set in MakeTable, or the grid ignores this
        ' style.
        tsDetalle.MappingName = "detDevolucion"
        tsDetalle.AlternatingBackColor = Color.LightGray
        tsDetalle.AllowSorting = False
        Dim ColumnaLN As New DataGridTextBoxColumn
        ColumnaLN.MappingName = "Lin"
        ColumnaLN.HeaderText = ""
        ColumnaLN.Width = 20
        tsDetalle.GridColumnStyles.Add(ColumnaLN)
        Dim ColumnaCodigo As New DataGridTextBoxColumn
        ColumnaCodigo.MappingName = "Codigo"
        ColumnaCodigo.HeaderText = "Codigo"
        ColumnaCodigo.Width = 90
        tsDetalle.GridColumnStyles.Add(ColumnaCodigo)
        Dim ColumnaDescripcion As New DataGridTextBoxColumn
        ColumnaDescripcion.MappingName = "Descripcion"
        ColumnaDescripcion.HeaderText = "Descripción"
        ' The description column takes whatever width the fixed-width columns leave, so it grows
        ' with the form and shrinks to nothing on narrow windows.
        ColumnaDescripcion.Width = Me.Width - 530
        tsDetalle.GridColumnStyles.Add(ColumnaDescripcion)
        Dim ColumnaCantidad As New DataGridTextBoxColumn
        ColumnaCantidad.MappingName = "Cantidad"
        ColumnaCantidad.HeaderText = "Cantidad"
        ColumnaCantidad.Width = 70
        tsDetalle.GridColumnStyles.Add(ColumnaCantidad)
        Dim ColumnaCosto As New DataGridTextBoxColumn
        ColumnaCosto.MappingName = "Precioventabruto"
        ColumnaCosto.HeaderText = "Precio"
        ColumnaCosto.Width = 70
        tsDetalle.GridColumnStyles.Add(ColumnaCosto)
        Dim ColumnaExentas As New DataGridTextBoxColumn
        ColumnaExentas.MappingName = "Exenta"
        ColumnaExentas.HeaderText = "Exenta"
        ColumnaExentas.Width = 90
        tsDetalle.GridColumnStyles.Add(ColumnaExentas)
        Dim ColumnaGravadas As New DataGridTextBoxColumn
        ColumnaGravadas.MappingName = "Gravada"
        ColumnaGravadas.HeaderText = "Gravada"
        ColumnaGravadas.Width = 90
        tsDetalle.GridColumnStyles.Add(ColumnaGravadas)
        tsDetalle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so lines are changed only through the entry boxes and
        ' MakeDataSet.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tsDetalle)
    End Sub

    ''' <summary>
    ''' Starts a new detail line: with Linea and EstadoDetalle at zero, the next MakeDataSet appends
    ''' a row instead of overwriting one. The entry boxes are cleared and the cursor goes to the
    ''' product code.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Linea = 0
        EstadoDetalle = 0
        LimpiarDetalle()
        TextBox9.Focus()
    End Sub

End Class
