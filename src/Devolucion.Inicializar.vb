' Code-behind for the return-voucher (Devolucion) form: it paints the gradient background, handles
' Escape, switches the toolbar between browsing and editing, and clears and rebuilds the detail
' DataTables. On load the order is events, browse mode, Texto (labels and tables), Limpiar, then
' the configuration and default lookups. Detail lines reach detDevolucion through MakeDataSet,
' which reads the entry fields, works out discount, exempt and taxed amounts and IVA, and then
' appends a row or overwrites the one being edited. EstadoDetalle and Linea are the shared state
' that tells MakeDataSet which of those two it does.
Imports Stock.Funcion
Imports Stock.Principal
Imports Stock.BD
Imports System.Data.SqlClient
Imports Stock.TextConta

Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Refresh makes OnPaintBackground run again with the picker colours it reads directly, and
    ''' Color1 and Color2 keep the chosen colours as name strings.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Me.Color1 = TopLeftColor.Color.Name.ToString()
        Me.Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right, instead of the default flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gr As Drawing.Brush
        Try
            gr = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gr, ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally, so it is released even when FillRectangle fails;
            ' the empty Catch swallows any painting error so the form keeps drawing.
            If Not gr Is Nothing Then
                gr.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Hooked to the form's KeyPress in Texto and reacts only to Escape (character code 27).
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            ' cmdGrabar is enabled only in editing mode (DeshabilitarBotones), so Escape asks for
            ' confirmation before discarding a voucher being entered and closes at once while
            ' browsing.
            If Me.cmdGrabar.Enabled = True Then
                If MsgBox("¿Desea Cancelar la carga de este Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ventas") = MsgBoxResult.Yes Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to an empty voucher: header and detail fields, grids, detail tables,
    ''' labels, the currency radio buttons and the detail state counters, and finally builds fresh
    ''' detail tables.
    ''' </summary>
    Sub Limpiar()
        TextBox2.ReadOnly = False
        TextBox8.ReadOnly = False
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox13.Text = ""
        TextBox5.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox21.Text = ""
        TextBox20.Text = ""

        ' The grids are unbound before their tables are emptied and replaced, so none of them
        ' keeps pointing at a table that is about to be discarded.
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
        ' These hidden quantity fields are reset to "0" rather than empty because MakeDataSet
        ' parses TxtMoneda17 and TxtMoneda19 to 23 with CDec, which throws on an empty string.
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

        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label23.Text = ""
        Label30.Text = ""
        Label29.Text = ""
        Label61.Text = ""

        rbCotizacion1Venta.Checked = True
        rbCotizacion2Venta.Checked = True
        GroupBox2.Enabled = True

        Me.cmdGrabar.Text = ""
        TxtMoneda4.ReadOnly = False
        CargarFormaPago = 3
        Panel1.Visible = False

        Panel8.Visible = False
        Panel9.Visible = False
        ' Zero puts MakeDataSet back into append mode; only 2 (or 9) makes it overwrite an
        ' existing line.
        EstadoDetalle = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle8 = 0
        Call LimpiarDetalle()

        ' Each MakeTable call creates a new DataTable object, so after Limpiar the detail tables
        ' are new instances and any binding to the old ones does not carry over.
        MakeTable()
        MakeTableTarjetas()
        MakeTableSimcard()
        MakeTableDsn()
    End Sub

    ''' <summary>
    ''' Clears only the detail-entry fields that MakeDataSet reads (code, description, quantity,
    ''' price, exempt, taxed, expiry date and lot) and leaves the header untouched, so the next line
    ''' can be typed.
    ''' </summary>
    Private Sub LimpiarDetalle()
        ' Each button comes as an overlapping pair, and bringing the "1" control to the front
        ' while sending the "2" control back shows the first variant of every pair.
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
        Fecha3.ResetText()
        TextBox45.Text = ""
    End Sub

    ''' <summary>
    ''' One-time setup run from Devolucion_Load: it creates the lookup tables, sets label captions
    ''' and fonts, builds the detail tables, sets decimal places on the quantity fields, hides the
    ''' helper fields and registers the Escape handler.
    ''' </summary>
    Private Sub Texto()
        ' Only the table names are set here; columns and rows come from code outside this method.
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
        Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.6!, System.Drawing.FontStyle.Bold)
        Label32.ForeColor = Color.Black

        cmdImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        cmdImprimir.ForeColor = Color.Red

        ' Building the tables here means detDevolucion already exists when Limpiar calls
        ' Rows.Clear on it later in the load sequence.
        Call MakeTable()
        Call MakeTableTarjetas()
        Call MakeTableSimcard()
        Call MakeTableDsn()

        ' These fields hold quantities and internal factors, so they use the quantity decimal
        ' setting rather than the currency one.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda20.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda21.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda22.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda23.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda17.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda26.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        ' The hidden fields stay in use as carriers for codes, IVA percentage and coefficient,
        ' discount and cost values that MakeDataSet and the lookups read and write.
        TextBox1.Visible = False
        TextBox12.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        TextBox19.Visible = False
        CodigoLinea.Visible = False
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


        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label61.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)

        TextBox4.ForeColor = Color.IndianRed

        ' AddHandler adds another subscription on every call, so Texto must run only once per
        ' form; a second call would make each Escape run Salir twice.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Browse mode: the navigation, new, edit, delete, search and print commands are enabled, Save
    ''' and Cancel are disabled, and the detail-line button pairs are hidden.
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
        cmdImprimir.Enabled = True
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
    ''' Editing mode, the exact inverse of HabilitarBotones; Salir relies on the cmdGrabar.Enabled
    ''' value set here.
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
        cmdImprimir.Enabled = False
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
    ''' The calls run in a fixed order: buttons go to browse mode, Texto builds the tables and
    ''' labels, Limpiar then clears and rebuilds them, and only after that are the configuration and
    ''' price-priority lookups loaded.
    ''' </summary>
    Private Sub Devolucion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Call HabilitarBotones()
        Call Texto()
        Call Limpiar()
        Call MoverLinea(Me, False)
        CargarDatos = True
        Call Configuraciones()
        Call OrdenPrioridad()
        ' The Tag assigned by whoever opens the form picks the title: "AplicaciónFactura" means
        ' application against an invoice, and any other value means automatic application.
        If Me.Tag = "AplicaciónFactura" Then
            Me.Text = "Devolución con Aplicación por Factura"
        Else
            Me.Text = "Devolución con Aplicación Automática"
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Loads the company's default IVA code into TextBox12, then fetches that code's percentage
    ''' into TxtMoneda22 and its coefficient into TxtMoneda23, which are the values MakeDataSet
    ''' later uses as ivaporcenta and divisor.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim dscodiva As New DataSet
            Dim dtcodiva As New DataTable
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            dscodiva = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            ' The binding to the "Table" member copies the first row's CODIVA into TextBox12, and
            ' this binding is not cleared afterwards.
            TextBox12.DataBindings.Add(New Binding("Text", dscodiva, "Table.CODIVA"))
            ' Val turns an empty or non-numeric code into 0, so a missing default code becomes a
            ' lookup of code 0.
            dtcodiva = sentIva.DsRecorrerDescripcion(Val(TextBox12.Text))
            TxtMoneda22.DataBindings.Add(New Binding("Text", dtcodiva, "PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", dtcodiva, "COHEFICIENTE"))

            ' The bindings exist only to copy the first row's values into the two boxes; clearing
            ' them leaves the copied text in place, and TextoSQL then reformats it.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As System.Data.SqlClient.SqlException
            MsgBox(ex.ToString)
        Finally
            ' Only SqlException is caught here, and whether or not one occurs this check warns
            ' when no percentage was loaded.
            If TxtMoneda22.Text = "" Then
                Mensajes("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Binds the CODPRIORIDAD value of the price-priority table to TextBox14.Tag so that code
    ''' elsewhere can read the configured priority from there.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim dtPrioridad As New DataTable
            TextBox14.DataBindings.Clear()
            dtPrioridad = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            ' The binding targets Tag rather than Text, so the code stays invisible even though
            ' TextBox14 is hidden anyway.
            TextBox14.DataBindings.Add(New Binding("TAG", dtPrioridad, "CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Any exception in the Try is shown above, and this check also flags a missing
            ' priority order.
            If TextBox14.Tag = 0 Then
                Mensajes("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Replaces detDevolucion with a new, empty table; every amount column is typed String and
    ''' holds the formatted text copied from the entry fields.
    ''' </summary>
    Private Sub MakeTable()
        detDevolucion = New DataTable("detDevolucion")
        Dim lin As New DataColumn("Lin", GetType(Long))
        Dim cod As New DataColumn("Codigo", GetType(String))
        Dim codp As New DataColumn("CodProducto", GetType(Long))
        Dim codl As New DataColumn("CodLinea", GetType(Long))
        Dim des As New DataColumn("Descripcion", GetType(String))
        Dim fvc As New DataColumn("Fechavcto", GetType(String))
        Dim lot As New DataColumn("Lote", GetType(String))
        ' Quantity, prices, IVA and discount are stored as strings, so code that sums them must
        ' convert them back to numbers.
        Dim can As New DataColumn("Cantidad", GetType(String))
        Dim exe As New DataColumn("Exenta", GetType(String))
        Dim gra As New DataColumn("Gravada", GetType(String))
        Dim ivau As New DataColumn("Iva", GetType(String))
        Dim ivap As New DataColumn("PorIva", GetType(String))
        Dim des2 As New DataColumn("PorDesc", GetType(String))
        Dim descu As New DataColumn("Descuento", GetType(String))
        Dim elim As New DataColumn("Eliminado", GetType(Int16))
        Dim ucos As New DataColumn("UltimoCosto", GetType(String))
        Dim cmon As New DataColumn("CodMoneda", GetType(Long))
        Dim pvb As New DataColumn("Precioventabruto", GetType(String))
        Dim pvn As New DataColumn("Precioventaneto", GetType(String))
        Dim pvl As New DataColumn("Precioventalista", GetType(String))
        Dim cop As New DataColumn("Costopromedio", GetType(String))
        Dim porc As New DataColumn("Porcencomi", GetType(String))

        ' Columns are added in a different order from their declaration, and this added order is
        ' the positional order a grid or index-based reader sees.
        detDevolucion.Columns.Add(lin)
        detDevolucion.Columns.Add(cod)
        detDevolucion.Columns.Add(des)
        detDevolucion.Columns.Add(fvc)
        detDevolucion.Columns.Add(lot)
        detDevolucion.Columns.Add(can)
        detDevolucion.Columns.Add(pvb)
        detDevolucion.Columns.Add(pvn)
        detDevolucion.Columns.Add(pvl)
        detDevolucion.Columns.Add(exe)
        detDevolucion.Columns.Add(gra)
        detDevolucion.Columns.Add(elim)
        detDevolucion.Columns.Add(codp)
        detDevolucion.Columns.Add(codl)
        detDevolucion.Columns.Add(ivau)
        detDevolucion.Columns.Add(ivap)
        detDevolucion.Columns.Add(des2)
        detDevolucion.Columns.Add(cop)
        detDevolucion.Columns.Add(ucos)
        detDevolucion.Columns.Add(descu)
        detDevolucion.Columns.Add(cmon)
        detDevolucion.Columns.Add(porc)

    End Sub

    ''' <summary>
    ''' Turns the detail-entry fields into one detDevolucion line: it works out the discount, the
    ''' exempt or taxed amount, the net unit price and the IVA, writes the amounts back to the
    ''' fields, stores the row and then calls MakeTotales.
    ''' </summary>
    Private Sub MakeDataSet()
        ' Every field read below must hold numeric text, because CDec throws on empty or
        ' non-numeric input.
        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim precioneto As Decimal = CDec(TxtMoneda4.Text)
        Dim precio As Decimal = CDec(TxtMoneda4.Text)
        Dim gravada, exenta, gravadaDivisor, ivaTotal, subTotales, divisor As Decimal
        Dim ivaporcenta, ivamonto, porcenDescu As Decimal
        Dim impDescu, impIvaTotal, impBruto, impNeto, impLista, precioUnitario As Decimal
        Dim precioNetoUnitario As Decimal
        Dim indice As Integer
        Dim filadet As DataRow
        Dim Porcencomi As Decimal

        impNeto = CDec(TxtMoneda6.Text)
        impBruto = CDec(TxtMoneda5.Text)
        impLista = CDec(TxtMoneda18.Text)
        subTotales = CDec(TxtMoneda14.Text)
        ivaTotal = CDec(TxtMoneda19.Text)
        precioUnitario = CDec(TxtMoneda20.Text)
        porcenDescu = CDec(TxtMoneda17.Text)
        exenta = CDec(TxtMoneda21.Text)
        ivaporcenta = CDec(TxtMoneda22.Text)
        gravadaDivisor = CDec(TxtMoneda23.Text)

        'Cargamos divisor, y gravada IVA
        If ClienteExento <> 1 Then
            ' When the client is not exempt and CALCIVA is 1, a taxed line divides by the IVA
            ' coefficient and keeps the default percentage; in every other non-exempt case the
            ' divisor and percentage come from TxtMoneda20 and TxtMoneda19.
            If (CALCIVA = 1) Then
                If CDbl(TxtMoneda6.Text) = 0 Then
                    divisor = precioUnitario
                    ivaporcenta = ivaTotal
                Else
                    divisor = gravadaDivisor
                End If
            Else
                divisor = precioUnitario
                ivaporcenta = ivaTotal
            End If
        Else
            ' For an exempt client both values are 0, and the taxed branch below then skips the
            ' division, so no IVA is charged on the line.
            divisor = 0
            ivaporcenta = 0
        End If

        'Cargamos el porcentaje de descuento 1 ó 2
        If CALCDESC = 1 Then
            ' With CALCDESC = 1 the discount percentage comes from TxtMoneda17; otherwise it comes
            ' from TxtMoneda21, which was read into the variable exenta.
            porcenDescu = porcenDescu
        Else
            porcenDescu = exenta
        End If

        ' State 9 turns the line into a full (100%) discount whose net price works out to 0, and
        ' switches to state 2 so the line at Linea is overwritten instead of a new one being
        ' appended.
        If EstadoDetalle = 9 Then
            precioNetoUnitario = 0
            porcenDescu = 100
            EstadoDetalle = 2
        End If

        'Calculamos el importe del descuento unitario
        impDescu = (precio * porcenDescu) / 100
        ' Unit discount example: a price of 1100 with 10% gives 110, rounded to Candecimales.
        impDescu = Math.Round(impDescu, Candecimales)

        'Calculamos el monto del descuento
        impIvaTotal = ((cantidad * precio) * porcenDescu) / 100
        ' Despite its name, impIvaTotal holds the line's discount amount: a quantity of 3 at 1100
        ' with 10% gives 330, which is stored in the Descuento column.
        impIvaTotal = Math.Round(impIvaTotal, Candecimales)

        'Cargamos exentas y gravadas, el iva total y porcentaje de iva
        If CDbl(TxtMoneda6.Text) = 0 Then
            ' A line is treated as exempt when TxtMoneda6 is 0; the exempt amount is the gross
            ' quantity times price, and the line has no IVA.
            exenta = cantidad * precio
            gravada = 0
            ivaTotal = 0
            If precioNetoUnitario = 0 Then
                precioNetoUnitario = precio - impDescu
            End If
        Else
            exenta = 0
            ' A taxed line records the gross quantity times price as its taxed amount, while IVA
            ' is worked out on the discounted net unit price.
            gravada = cantidad * precio
            If precioNetoUnitario = 0 Then
                precioNetoUnitario = precio - impDescu
            End If
            If ClienteExento <> 1 Then
                ' Example: a price of 1100 with 10% off gives a net of 990, and with a divisor of
                ' 1.1 that becomes a net unit price of 900.
                precioNetoUnitario = Math.Round(precioNetoUnitario / divisor, Candecimales)
            Else
                precioNetoUnitario = precioNetoUnitario
            End If
            ' Continuing the example, a quantity of 3 at 900 with 10% IVA gives an IVA of 270;
            ' this value is not rounded.
            ivaTotal = ((cantidad * precioNetoUnitario) * ivaporcenta) / 100
        End If

        ' The fields are rewritten before the row is filled because the Exenta, Gravada,
        ' UltimoCosto and Costopromedio columns copy these fields' formatted text.
        TxtMoneda18.TextoSQL(impLista)
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)
        TxtMoneda14.TextoSQL(subTotales)

        ' Edit path: Linea is the 1-based number of the line being edited, so its row is at index
        ' Linea - 1, and the Lin column keeps its old value.
        If EstadoDetalle = 2 Then
            detDevolucion.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detDevolucion.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detDevolucion.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            ' The lowercase names still find the "Precioventabruto" style columns because
            ' DataTable column lookup ignores case when no exact-case match exists.
            detDevolucion.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(Linea - 1).Item("precioventaneto") = precioNetoUnitario
            detDevolucion.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detDevolucion.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(Linea - 1).Item("Iva") = ivaTotal
            detDevolucion.Rows(Linea - 1).Item("PorIva") = ivaporcenta
            detDevolucion.Rows(Linea - 1).Item("PorDesc") = porcenDescu
            detDevolucion.Rows(Linea - 1).Item("Descuento") = impIvaTotal
            detDevolucion.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(Linea - 1).Item("Eliminado") = 0
            ' The commission percentage is looked up in PRODUCTOS by the barcode typed in TextBox9
            ' for the current company.
            detDevolucion.Rows(Linea - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            detDevolucion.Rows(Linea - 1).Item("CodMoneda") = TextBox10.Tag
            detDevolucion.Rows(Linea - 1).Item("CodLinea") = CodigoLinea.Text
            detDevolucion.Rows(Linea - 1).Item("Fechavcto") = Fecha3.Text
            detDevolucion.Rows(Linea - 1).Item("Lote") = TextBox45.Text
            ' Both counters are reset so that the next call appends a new line unless an edit is
            ' started again.
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Append path: Lin is the row count plus one; for example, with 2 rows the new line
            ' gets Lin 3 and is filled at index 2.
            indice = detDevolucion.Rows.Count + 1
            filadet = detDevolucion.NewRow
            filadet("Lin") = indice
            detDevolucion.Rows.Add(filadet)
            detDevolucion.Rows(indice - 1).Item("Codigo") = TextBox9.Text
            detDevolucion.Rows(indice - 1).Item("Descripcion") = TextBox10.Text
            detDevolucion.Rows(indice - 1).Item("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(indice - 1).Item("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(indice - 1).Item("precioventaneto") = precioNetoUnitario
            detDevolucion.Rows(indice - 1).Item("precioventalista") = precioventalista
            detDevolucion.Rows(indice - 1).Item("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(indice - 1).Item("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(indice - 1).Item("Iva") = ivaTotal
            detDevolucion.Rows(indice - 1).Item("PorIva") = ivaporcenta
            detDevolucion.Rows(indice - 1).Item("PorDesc") = porcenDescu
            detDevolucion.Rows(indice - 1).Item("Descuento") = impIvaTotal
            detDevolucion.Rows(indice - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(indice - 1).Item("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(indice - 1).Item("Eliminado") = 0
            detDevolucion.Rows(indice - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(indice - 1).Item("CodProducto") = TextBox9.Tag
            detDevolucion.Rows(indice - 1).Item("CodMoneda") = TextBox10.Tag
            detDevolucion.Rows(indice - 1).Item("CodLinea") = CodigoLinea.Text
            detDevolucion.Rows(indice - 1).Item("Fechavcto") = Fecha3.Text
            detDevolucion.Rows(indice - 1).Item("Lote") = TextBox45.Text
        End If
        ' MakeTotales runs only after the row has been written or updated, so it sees the line
        ' just entered.
        Call MakeTotales()
    End Sub

End Class
