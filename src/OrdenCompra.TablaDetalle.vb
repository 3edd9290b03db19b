' Runs an order entry screen with a header, a line-entry area and an in-memory detail table shown
' in a read-only grid, over a gradient background, and closes on Escape. Loading puts the buttons
' in browse mode, sets the captions, clears every field and then defers to the shared setup
' routines. A line is typed into the entry boxes, checked by agregarDetalle, and written by
' MakeDataSet either as a new row or over the row picked by Linea when EstadoDetalle is 2;
' MakeTotales then recomputes and the grid is rebound. The txtFocus text box works as a keyword
' switch that chains adding a line and starting a fresh one.
Imports BD.Funciones
Imports System.Data.SqlClient
Partial Public Class OrdenCompra
    Inherits System.Windows.Forms.Form

    'Filtros para las busquedas

    '-----------------------------------------------
    'NOMBRE: Salir
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim iKeyAscii As Short
        ' Converts the pressed character to its code so it can be compared with the Escape key
        ' code, 27; any other key is ignored.
        iKeyAscii = Asc(e.KeyChar)
        If iKeyAscii = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' One handler serves both color pickers, so changing either corner color repaints the whole
    ''' gradient.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        'fuerza que se redibuje el formulario y así toma el color de fondo nuevo
        Me.Refresh()
        ' The painting reads the pickers' colors directly, so these names only record the choice;
        ' Color.Name gives the known color's name or, for an unnamed color, its ARGB value in hex.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    'clase de tipo Brush (pincel), sirve como base para los pinceles en 2D
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Starts as Nothing so the Finally block can tell whether the brush was ever created.
        Dim myBrush As Brush = Nothing
        Try
            ' gradiente lineal... las otras dos opciones son circular y rectangular
            myBrush = New  _
             Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
             Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
             Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' Paints the whole client area from the top-left color to the bottom-right color along
            ' the diagonal; a zero-sized client area (for example a minimized window) makes the
            ' brush constructor throw, which the empty Catch absorbs, leaving the background
            ' unpainted.
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
            'no hace nada, así evitamos que tire un error en la ventana de diseño
        Finally
            If myBrush IsNot Nothing Then
                'una vez utilizado es lo mejor liberar los recursos
                myBrush.Dispose()
            End If
        End Try
    End Sub

    '-----------------------------------------------
    'NOMBRE: limpiar
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Sub limpiar()
        ' Resets the whole form for a new or reloaded record: header fields, line-entry fields,
        ' currency boxes, labels, the detail rows and the mode counters all return to their start
        ' values.
        actualizaDetalle = True
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Textbox4.Text = ""
        Fecha1.ResetText()
        TextBox6.Text = ""
        TextBox7.Text = ""

        TextBox9.Text = ""
        TextBox10.Text = ""

        ' These two get "0" instead of an empty string, and TextBox8 below gets 1, so they always
        ' hold a number after a reset.
        TextBox11.Text = "0"
        TextBox13.Text = "0"
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox5.Text = ""
        ' Removing the table style and the data source before emptying the rows leaves the grid
        ' blank instead of showing an empty table with headers.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        ' Only the rows are removed; the columns built by MakeTable stay, so the table can be
        ' filled again without rebuilding it.
        detOrdenCompra.Rows.Clear()
        TextBox8.Text = 1
        Estado = 0
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""

        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""

        cuentacuota = 0

        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        Label29.Text = ""
        Label31.Text = ""
        Label13.Text = ""

        cmdGrabar.Text = ""
        ' Undoes the read-only lock that agregarDetalle puts on TextBox6, TxtMoneda1 and
        ' TxtMoneda2 once the order has lines, so a cleared form can be edited from scratch.
        TextBox17.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox3.ReadOnly = False
        TextBox6.ReadOnly = False
        TxtMoneda1.ReadOnly = False
        TxtMoneda2.ReadOnly = False
        EstadoDetalle = 0

    End Sub

    '-----------------------------------------------
    'NOMBRE: LimpiarDatabindsMoneda
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Sub LimpiarDatabindsMoneda()
        ' Drops the data bindings on every currency box, including TxtMoneda19, whose value
        ' MakeDataSet copies into each line's Poriva column, so that text set by code is no longer
        ' overwritten by a bound source.
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()

        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()

        TxtMoneda19.DataBindings.Clear()
    End Sub

    '-----------------------------------------------
    'NOMBRE: LimpiarDatabinds
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Sub LimpiarDatabinds()
        ' Same as the currency version, for the header text boxes, the date picker and the labels;
        ' limpiar clears their text but not their bindings.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()

        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()

        TextBox11.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
        TextBox15.DataBindings.Clear()
        TextBox16.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TextBox5.DataBindings.Clear()

        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label31.DataBindings.Clear()
        Label13.DataBindings.Clear()

    End Sub

    '-----------------------------------------------
    'NOMBRE: limpiarDetalle
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Private Sub limpiarDetalle()
        ' Volcar and Borrar come in overlapping pairs; this puts the first of each pair on top for
        ' a fresh line.
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        ' Clears only the line-entry area (code, its Tag, description, quantity, cost, total);
        ' Linea and EstadoDetalle are left alone, so callers that start a new line reset those
        ' themselves, as agregarNuevoDetalle does.
        TextBox9.Text = ""
        TextBox9.Tag = ""
        TextBox10.Text = ""

        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
    End Sub

    '-----------------------------------------------
    'NOMBRE: Texto
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Private Sub Texto()
        ' Creates the two empty lookup tables here, once per load, before anything can use them.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        ' An asterisk in a caption marks a required field.
        Label1.Text = "Proveedor*"
        Label2.Text = "Tipo de Comprobante*"

        Label3.Text = "Numero"

        Label4.Text = "Fecha"
        Label5.Text = "Moneda*"
        Label6.Text = "Cotizacion 1"
        Label7.Text = "Cotizacion 2"

        Label8.Text = "Código*"
        Label9.Text = "Descripción"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"

        Label18.Text = "Total Factura"

        Label28.Text = "Transporte*"
        Label30.Text = "Plazo"
        Label32.Text = "Sucursal*"

        ' The quantity box gets its own decimal count, separate from the cost and total boxes.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        ' These boxes hold internal values (keys, counters, temporaries) that stay on the form for
        ' binding and code but are hidden from the user.
        TextBox1.Visible = False
        TextBox8.Visible = False

        TextBox11.Visible = False
        TextBox13.Visible = False
        TextBox14.Visible = False
        TextBox15.Visible = False
        TextBox16.Visible = False
        ' The order number is shown large, bold and in red so it stands out in the header.
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda19.Visible = False
        TxtMonedaTemp.Visible = False
        TxtMonedaTemp2.Visible = False
        TxtMonedaTemp3.Visible = False

        ' Hooks Escape to close the form; Texto runs once per load, so the handler is attached
        ' once.
        AddHandler KeyPress, AddressOf Salir
    End Sub

    '-----------------------------------------------
    'NOMBRE: HabilitarBotones
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Public Sub HabilitarBotones()
        ' Browse mode: navigation, new, modify, delete and search are on, save and cancel are off;
        ' DeshabilitarBotones sets exactly the opposite states.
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

        ' The Volcar and Borrar pairs only act on lines while editing, so they are hidden in
        ' browse mode.
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub

    '-----------------------------------------------
    'NOMBRE: DeshabilitarBotones
    'FECHA: 18/09/2007
    '-----------------------------------------------
    Public Sub DeshabilitarBotones()
        ' Edit mode: only save and cancel stay enabled, so the user cannot move to another record
        ' with unsaved changes, and the line buttons become visible.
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

        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub

    '-----------------------------------------------
    'NOMBRE: OrdenCompra_Load
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Private Sub OrdenCompra_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs the shared event wiring first, then sets browse mode, captions and empty fields
        ' before the shared configuration and data check run.
        Principal.AsignarEventos(Me)
        Call HabilitarBotones()
        Call Texto()
        Call limpiar()
        Call limpiarDetalle()
        Call MoverLinea(Me, False)
        Configuraciones()
        ' Set immediately before VerificarDatos, the last setup step before focus goes to the New
        ' button.
        CargarDatos = True
        VerificarDatos()
        cmdNuevo.Focus()
    End Sub


    '-----------------------------------------------
    'NOMBRE: OrdenCompra_Resize
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Private Sub OrdenCompra_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Rebuilding the table style on every resize keeps the description column sized to the
        ' form; any failure is swallowed so resizing never raises an error.
        Try
            Call MakeDataStyle()
        Catch ex As Exception

        End Try
        ' Repaints so the gradient is redrawn to the new client size.
        Me.Refresh()
    End Sub


    '-----------------------------------------------
    'NOMBRE: MakeTable
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Private Sub MakeTable()
        ' Builds the schema of the in-memory detail table; quantity, cost, VAT percentage and
        ' total are kept as text, exactly as typed in the currency boxes, while the product and
        ' currency codes are Long.
        Dim Lin As DataColumn
        Dim Codigo As DataColumn
        Dim CodProducto As DataColumn
        Dim Descripcion As DataColumn
        Dim Cantidad As DataColumn
        Dim Costo As DataColumn
        Dim Poriva As DataColumn
        Dim Total As DataColumn
        Dim Eliminado As DataColumn
        Dim CodMon As DataColumn

        ' Replaces detOrdenCompra with a new instance; MakeDataSet adds it to myDataSet only when
        ' no table with this name is there yet.
        detOrdenCompra = New DataTable("detOrdenCompra")

        Lin = New DataColumn("Lin", GetType(Long))
        Codigo = New DataColumn("Codigo", GetType(String))
        CodProducto = New DataColumn("CodProducto", GetType(Long))
        Descripcion = New DataColumn("Descripcion", GetType(String))
        Cantidad = New DataColumn("Cantidad", GetType(String))
        Costo = New DataColumn("Costo", GetType(String))
        Poriva = New DataColumn("Poriva", GetType(String))
        Total = New DataColumn("Total", GetType(String))
        Eliminado = New DataColumn("Eliminado", GetType(Int16))
        CodMon = New DataColumn("CodMoneda", GetType(Long))

        ' The columns are added in a different order from their declaration; the grid shows them
        ' by MappingName, so this order does not change what the user sees.
        detOrdenCompra.Columns.Add(Lin)
        detOrdenCompra.Columns.Add(Codigo)
        detOrdenCompra.Columns.Add(Descripcion)
        detOrdenCompra.Columns.Add(Eliminado)
        detOrdenCompra.Columns.Add(CodProducto)
        detOrdenCompra.Columns.Add(Cantidad)
        detOrdenCompra.Columns.Add(Costo)
        detOrdenCompra.Columns.Add(Poriva)
        detOrdenCompra.Columns.Add(Total)
        detOrdenCompra.Columns.Add(CodMon)
    End Sub

    '-----------------------------------------------
    'NOMBRE: MakeDataSet
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Private Sub MakeDataSet()
        '
        ' detalle
        '-----------------------------------------------
        If myDataSet.Tables.Contains("detOrdenCompra") = False Then
            ' Checking by name keeps a second call from adding the table twice, which the data set
            ' would reject.
            myDataSet.Tables.Add(detOrdenCompra)
        End If

        Dim i As Integer

        ' EstadoDetalle 2 means CargarLinea loaded an existing line for editing, so that row is
        ' overwritten instead of appending a new one.
        If EstadoDetalle = 2 Then
            ' Linea is 1-based, so the row index is Linea - 1; for example Linea 3 updates
            ' Rows(2).
            detOrdenCompra.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detOrdenCompra.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detOrdenCompra.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detOrdenCompra.Rows(Linea - 1)("Costo") = TxtMoneda4.Text
            detOrdenCompra.Rows(Linea - 1)("Poriva") = TxtMoneda19.Text
            detOrdenCompra.Rows(Linea - 1)("Total") = TxtMoneda5.Text
            detOrdenCompra.Rows(Linea - 1)("Eliminado") = 0
            ' Both product keys are looked up with funcion.Validar_Tabla from the code typed in
            ' TextBox9, matched against CODIGOBARRA in PRODUCTOS for company EmpCodigo.
            detOrdenCompra.Rows(Linea - 1)("CodProducto") = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detOrdenCompra.Rows(Linea - 1)("CodMoneda") = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            ' Resetting both counters makes the next saved line an append unless another line is
            ' loaded for editing.
            Linea = 0
            EstadoDetalle = 0
        Else
            ' The new line number is one past the current count: with 3 rows, i is 4, the row gets
            ' Lin 4 and sits at index 3.
            i = detOrdenCompra.Rows.Count + 1

            Dim vDetOrdenCompra As DataRow
            vDetOrdenCompra = detOrdenCompra.NewRow()
            vDetOrdenCompra("Lin") = i
            ' The row is added first and then filled through Rows(i - 1), which is the row just
            ' added only because rows are always appended at the end.
            detOrdenCompra.Rows.Add(vDetOrdenCompra)

            detOrdenCompra.Rows(i - 1)("Codigo") = TextBox9.Text
            detOrdenCompra.Rows(i - 1)("Descripcion") = TextBox10.Text
            detOrdenCompra.Rows(i - 1)("Cantidad") = TxtMoneda3.Text
            detOrdenCompra.Rows(i - 1)("Costo") = TxtMoneda4.Text
            detOrdenCompra.Rows(i - 1)("Poriva") = TxtMoneda19.Text
            detOrdenCompra.Rows(i - 1)("Total") = TxtMoneda5.Text
            detOrdenCompra.Rows(i - 1)("Eliminado") = 0
            detOrdenCompra.Rows(i - 1)("CodProducto") = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detOrdenCompra.Rows(i - 1)("CodMoneda") = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

        End If

        ' Totals are recomputed after each insert or update so the footer matches the table.
        MakeTotales()

    End Sub

    '-----------------------------------------------
    'NOMBRE: MakeDataStyle
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Private Sub MakeDataStyle()
        ' Builds the grid layout: only Lin, Codigo, Descripcion, Cantidad, Costo and Total are
        ' shown; Eliminado, CodProducto, Poriva and CodMoneda stay hidden in the table.
        Dim myDataGridCellStyle As DataGridTableStyle
        Dim myDataGridTextBoxColumn As DataGridTextBoxColumn

        myDataGridCellStyle = New DataGridTableStyle
        ' The style applies only while the grid's source is a table named detOrdenCompra.
        myDataGridCellStyle.MappingName = "detOrdenCompra"
        myDataGridCellStyle.AlternatingBackColor = Color.LightGray
        '
        '
        ' fila
        '-----------------------------------------------
        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Lin"
        myDataGridTextBoxColumn.HeaderText = "Nº"
        myDataGridTextBoxColumn.Width = 40
        myDataGridCellStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        ' codigo
        '-----------------------------------------------

        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Codigo"
        myDataGridTextBoxColumn.HeaderText = "Codigo"
        myDataGridTextBoxColumn.Width = 80
        myDataGridCellStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        ' Descripcion
        '-----------------------------------------------
        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Descripcion"
        myDataGridTextBoxColumn.HeaderText = "Descripción"
        ' The fixed columns take 355 pixels (40 + 80 + 75 + 75 + 85), and the description gets
        ' what is left of the form width minus 480; a 1000-pixel form gives it 520.
        myDataGridTextBoxColumn.Width = Width - 480
        myDataGridCellStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        ' Cantidad
        '-----------------------------------------------
        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Cantidad"
        myDataGridTextBoxColumn.HeaderText = "Cantidad"
        myDataGridTextBoxColumn.Width = 75
        myDataGridCellStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        ' Costo
        '-----------------------------------------------
        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Costo"
        myDataGridTextBoxColumn.HeaderText = "Costo"
        myDataGridTextBoxColumn.Width = 75
        myDataGridCellStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        ' total
        '-----------------------------------------------
        myDataGridTextBoxColumn = New DataGridTextBoxColumn
        myDataGridTextBoxColumn.MappingName = "Total"
        myDataGridTextBoxColumn.HeaderText = "Total"
        myDataGridTextBoxColumn.Width = 85
        myDataGridCellStyle.GridColumnStyles.Add(myDataGridTextBoxColumn)

        myDataGridCellStyle.SelectionBackColor = Color.PaleGreen

        ' The grid is read-only; lines are changed only through the entry boxes.
        dgDetalle.ReadOnly = True
        ' Clearing first is needed because the grid rejects a second table style with the same
        ' mapping name, which would happen on every resize.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(myDataGridCellStyle)

    End Sub

    '-----------------------------------------------
    'NOMBRE: agregarNuevoDetalle
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Public Sub agregarNuevoDetalle()
        ' Zeroing both counters makes the next MakeDataSet call append a new row instead of
        ' overwriting the last one edited.
        Linea = 0
        EstadoDetalle = 0
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Loads the line at 1-based position Linea into the entry boxes and sets EstadoDetalle to 2,
    ''' so the next MakeDataSet overwrites that row; Linea must be set before calling.
    ''' </summary>
    Private Sub CargarLinea()
        Dim lCant As Decimal, lCosto As Decimal, lTotal As Decimal
        TextBox9.Text = detOrdenCompra.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detOrdenCompra.Rows(Linea - 1)("Descripcion")
        ' The text cells are converted to Decimal here; a cell that is empty or not numeric under
        ' the current culture makes the conversion throw.
        lCant = detOrdenCompra.Rows(Linea - 1)("Cantidad")
        lCosto = detOrdenCompra.Rows(Linea - 1)("Costo")
        lTotal = detOrdenCompra.Rows(Linea - 1)("Total")

        TxtMoneda3.Text = lCant
        TxtMoneda4.Text = lCosto
        TxtMoneda5.Text = lTotal
        ' Bindings are cleared after the text is set so a bound source cannot replace the loaded
        ' values before TextoSQL reads them.
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()

        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)

        ' Totals are refreshed for the loaded line before focus moves to the quantity box.
        MakeTotales()
        TxtMoneda3.Focus()
        EstadoDetalle = 2
    End Sub

    '-----------------------------------------------
    'NOMBRE: agregarDetalle
    'FECHA: 13/02/2007
    '-----------------------------------------------
    Public Sub agregarDetalle()
        ' An empty code is rejected before anything is written; the row is never created.
        If TextBox9.Text = "" Then
            Mensajes("El codigo ingresado no existe")
            TextBox9.Focus()
            Return
        End If

        ' Blank quantity or cost becomes 0 so the checks below can compare them numerically.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

        ' The text is compared with 0 as a number, so "0.00" also counts as missing; non-numeric
        ' text makes the comparison throw.
        If TxtMoneda3.Text = 0 Then
            Mensajes("Ingrese la cantidad")
            ' The keyword left in txtFocus tells txtFocus_GotFocus not to run its second block, so
            ' the entry boxes keep what the user typed.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Return
        End If

        If TxtMoneda4.Text = 0 Then
            Mensajes("Ingrese el Costo")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Return
        End If


        Dim iUltimaFila As Integer
        Dim miCelda As DataGridCell

        ' Writes the line (append or update), recomputes totals, then rebuilds the style and
        ' rebinds the grid to show the new data.
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.tables("detOrdenCompra")


        ' Once the order has lines, TextBox6, TxtMoneda1 and TxtMoneda2 are locked so they cannot
        ' change under existing lines; limpiar unlocks them.
        If detOrdenCompra.Rows.Count > 0 Then
            TextBox6.ReadOnly = True
            TxtMoneda1.ReadOnly = True
            TxtMoneda2.ReadOnly = True
        Else
            ' With no rows the grid is unbound instead of showing an empty table.
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

        limpiarDetalle()
        ' Moves the grid cursor to the last row: with 4 rows that is row 3, column 0.
        iUltimaFila = detOrdenCompra.Rows.Count - 1
        miCelda = New DataGridCell(iUltimaFila, 0)
        dgDetalle.CurrentCell = miCelda

    End Sub

    ''' <summary>
    ''' The text of txtFocus acts as a command: "linea" saves the current line and then starts a new
    ''' one in the same call.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' Changing the text before saving makes the second block below run right away: if
            ' agregarDetalle succeeds or rejects an empty code, the text is still this value and
            ' the entry is cleared for a new line; if it rejects quantity or cost, it replaces the
            ' text and the typed values stay.
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If

        ' Also reached directly when txtFocus already holds this text: resets the line state and
        ' clears the entry.
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        ' This keyword only sends focus back to the code box, without saving or clearing.
        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If
    End Sub

End Class
