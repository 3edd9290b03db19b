' Drives the detail section of the transfer form. It paints a gradient background from two colour
' pickers and resets the header and line-entry controls. It builds the in-memory DataTables that
' hold detail lines and uncovered quantities, and it styles the detail grid. Lines move from the
' entry controls into detTransferencias through MakeDataSet and back through CargarLinea. The
' shared fields Linea and EstadoDetalle choose between appending and overwriting: CargarLinea sets
' EstadoDetalle to 2, and the next save overwrites row Linea-1 and then puts both back to 0. Load
' must run Texto before limpiar, and Closing writes the window state and the two colours to an XML
' file.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Drawing2D
Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Both pickers share this handler. Refresh repaints so OnPaintBackground uses the new colours.
    ''' Color1 and Color2 keep each colour's Name (a known colour name or its ARGB hex string), and
    ''' Transferencias_Closing later writes those strings to the configuration file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient that runs from the top-left
    ''' picker's colour to the bottom-right picker's colour across the whole client area. The Using
    ''' block disposes the brush after every paint, so no GDI object outlives a single repaint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Using lgBrush As Brush = _
         New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
                 BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            ' FillRectangle needs try/catch because MonoDevelop trows an
            ' exception when form is minimized
            Try
                e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
            Catch
            End Try

        End Using
    End Sub
    ''' <summary>
    ''' Returns the whole form to an empty document. It clears header and line fields, dates and
    ''' check boxes, and empties every detail table and detaches its grid. It hides the optional
    ''' fields and panels, re-enables TextBox9 and TextBox20-22, rebuilds the tables and puts every
    ''' state counter back to 0. Rows.Clear needs the tables to exist already, which is why Load
    ''' calls Texto first.
    ''' </summary>
    Sub limpiar()
        actualizaDetalle = True
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""
        TextBox22.Text = ""
        TextBox41.Text = ""

        TextBox10.Text = ""
        TextBox13.Text = ""
        Label26.Text = ""
        TextBox11.Text = ""
        Fecha3.ResetText()
        TextBox45.Text = ""
        CheckBox1.Checked = False
        FlatCheckBox1.Checked = False
        ' detTarjeta is only emptied here, not rebuilt, so it keeps the instance Texto created;
        ' the other tables are replaced further down by their MakeTable methods.
        detTarjeta.Rows.Clear()
        ' Detaching the DataSource stops the grid from still showing the old table once MakeTable
        ' replaces the field with a new instance.
        dgTarjeta.DataSource = Nothing

        detTransferencias.Rows.Clear()
        dgDetalle.DataSource = Nothing
        detNoCubierto.Rows.Clear()
        detTpy.Rows.Clear()
        dgTpy.DataSource = Nothing
        detRango.Rows.Clear()
        dgRangosGenerados.DataSource = Nothing
        detDsn.Rows.Clear()
        dgDsn.DataSource = Nothing

        detSimcard.Rows.Clear()
        dgSimcard.DataSource = Nothing

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        CodigoLinea.Text = ""
        TxtMoneda8.Visible = False
        TxtMoneda9.Text = ""
        TxtMoneda9.Visible = False
        ' The decimal count of TxtMoneda9 is reset on every clear, while TxtMoneda3 gets its 3
        ' decimals once in Texto.
        TxtMoneda9.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda15.Text = "" : TxtMoneda15.Visible = False
        ' TxtMoneda18 copies the visibility of TxtMoneda15, which was set to False just before it,
        ' so both end up hidden.
        TxtMoneda18.Text = "" : TxtMoneda18.Visible = TxtMoneda15.Visible

        Label2.Text = "" : Label3.Text = "" : Label5.Text = "" : Label9.Text = "" : Label24.Text = ""

        TextBox8.Visible = False

        Panel1.Visible = False : Panel3.Visible = False : Panel4.Visible = False : Panel5.Visible = False

        Panel7.Visible = False : Panel8.Visible = False
        TextBox9.Enabled = True
        TextBox20.Enabled = True
        TextBox21.Enabled = True
        TextBox22.Enabled = True
        ' Each MakeTable call replaces the field with a new empty table of the same schema, so
        ' rows and row numbering start again from 1.
        MakeTable()
        MakeTableTpy()
        MakeTableDsn()
        MakeTableSimcard()
        MakeTableNoCubierto()
        Me.cmdGrabar.Text = ""
        Estado = 0
        ' EstadoDetalle 0 means the next MakeDataSet or MakeDataSetNoCubierto call appends a row
        ' instead of overwriting one.
        EstadoDetalle = 0 : EstadoDetalle2 = 0 : EstadoDetalle6 = 0 : EstadoDetalle7 = 0 : EstadoDetalle9 = 0
        EstadoDetalle10 = 0
        conAcopio = 0
    End Sub
    ''' <summary>
    ''' One-time setup run from Load. It sets captions, read-only flags and fonts, and creates every
    ''' detail table, including detTarjeta, which limpiar never creates.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Sucursal Origen*"
        Label4.Text = "Sucursal Destino*"
        Label6.Text = "Tipo Comprobante*"
        Label7.Text = "Número"
        Label8.Text = "Fecha*"
        Label10.Text = "Moneda*"
        Label11.Text = "Cotizacion 1"
        Label12.Text = "Referencia"
        Label17.Text = "Código*"
        Label16.Text = "Descripción"
        Label15.Text = "Cantidad"
        Label14.Text = "Costo"
        Label13.Text = "Total"
        Label18.Text = "Total Factura"
        Label19.Text = "Total Cantidad*"
        CheckBox1.Text = "Movimiento ASR"
        ' The costs, the total and the description are read-only for the user; code fills them,
        ' for example CargarLinea when a line is loaded for editing.
        TxtMoneda4.ReadOnly = True
        TxtMoneda5.ReadOnly = True
        TextBox7.ReadOnly = True
        Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        TextBox41.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        TextBox41.ForeColor = Color.Black
        TextBox8.Visible = False
        MakeTable()
        MakeTableTpy()
        MakeTableTarjeta()
        MakeTableDsn()
        MakeTableSimcard()
        MakeTableNoCubierto()
        ' The quantity entry keeps 3 decimals; CargarLinea writes quantities back into this box.
        TxtMoneda3.TxtMonedaDecimales = 3
    End Sub
    ''' <summary>
    ''' Removes every data binding from the header and line controls, so that clearing them does not
    ''' write back into a bound source. Binding the same property of a control twice throws, so this
    ''' has to run before the controls are bound again.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox41.DataBindings.Clear()

        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        Label23.DataBindings.Clear()

        TextBox13.DataBindings.Clear()
        Label26.DataBindings.Clear()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        CodigoLinea.DataBindings.Clear()

        CheckBox1.DataBindings.Clear()
        FlatCheckBox1.DataBindings.Clear()

        TextBox10.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label24.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Clears only the fields of one detail line (code, description, quantity, costs, total, lot
    ''' and expiry) and leaves the header and the detail tables alone. It brings Volcar1 and Borrar1
    ''' in front of their second buttons.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda8.Text = ""
        Fecha3.ResetText()
        TextBox45.Text = ""
    End Sub
    ''' <summary>
    ''' Browse mode. New, delete, search and the navigation buttons are on, while save, cancel and
    ''' modify are off. The line buttons Volcar and Borrar are hidden.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        ' Tag is compared as an Object; a Tag of 1 shows the print button, and Load uses the same
        ' test to set tipo to 1.
        If Me.Tag = 1 Then
            cmdimprimir.Visible = True
        Else
            cmdimprimir.Visible = False
        End If
        Volcar1.Visible = False : Volcar2.Visible = False
        Borrar1.Visible = False : Borrar2.Visible = False
        Button2.Enabled = True
        cmdimprimir.Enabled = True
        cmdPantalla.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit mode, the reverse of HabilitarBotones. Save and cancel are on; new, delete, search and
    ''' navigation are off. The line buttons are shown, and printing and screen output are disabled.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        If Me.Tag = 1 Then
            cmdimprimir.Enabled = False
        Else
            cmdimprimir.Enabled = True
        End If
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

        Volcar1.Visible = True : Volcar2.Visible = True
        Borrar1.Visible = True : Borrar2.Visible = True
        Button2.Enabled = False
        cmdimprimir.Enabled = False
        cmdPantalla.Enabled = False
        cmdPantalla.Enabled = False
    End Sub
    ''' <summary>
    ''' The order matters: Texto creates the tables before limpiar clears their rows. tipo becomes 1
    ''' when Tag is 1 and 2 for any other Tag.
    ''' </summary>
    Private Sub Transferencias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        HabilitarBotones()
        Texto()
        limpiar()
        MoverLinea(Me, False)
        Configuraciones()
        CargarDatos = True
        If Me.Tag = 1 Then
            tipo = 1
        Else
            tipo = 2
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Keeps the window state ("1" maximised, else "0") and the two gradient colours in
    ''' ElriVo.xml beside the executable.
    ''' </summary>
    Private Sub Transferencias_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Fichero As New IO.FileInfo(System.IO.Path.GetDirectoryName(Ensamblado.Location) & "\ElriVo.xml")
        Dim Documento As New Xml.XmlDocument
        ' With no resolver, loading fetches no external DTDs or entities.
        Documento.XmlResolver = Nothing
        ' The file must exist beside the executable; XmlDocument.Load throws if it is missing, and
        ' the exception leaves this Closing handler.
        Documento.Load(Fichero.FullName)

        Dim FilaId As Xml.XmlNode
        ' Walks the children of configuration/Usuario and updates only existing "add" entries
        ' whose key matches one of three names. A missing key is not added, and an "add" element
        ' without key or value attributes makes GetNamedItem return Nothing.
        For Each FilaId In Documento("configuration")("Usuario")
            If FilaId.Name = "add" Then
                If FilaId.Attributes.GetNamedItem("key").Value = "Transferencias" Then
                    If WindowState = FormWindowState.Maximized Then
                        FilaId.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        FilaId.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If FilaId.Attributes.GetNamedItem("key").Value = "TransferenciasColor1" Then
                    FilaId.Attributes.GetNamedItem("value").Value = Color1
                End If
                If FilaId.Attributes.GetNamedItem("key").Value = "TransferenciasColor2" Then
                    FilaId.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file, including entries this handler did not change.
        Documento.Save(Fichero.FullName)
    End Sub
    ''' <summary>
    ''' Rebuilds every grid style on each resize and discards any exception they raise, so a style
    ''' failure cannot block the resize. Refresh then repaints the gradient to fit the new client
    ''' rectangle.
    ''' </summary>
    Private Sub Transferencias_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
            MakeStyleRangosGenerados()
            MakeStyleRangos()
            MakeStyleTarjeta()
            MakeStyleDSN()
            MakeStyleSimcard()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Creates a new detTransferencias, one row per detail line. Lin, CodProducto and CodLinea are
    ''' Int64. Quantities and costs are stored as the entry boxes' text, and CargarLinea converts
    ''' them back to Decimal. Later lookups such as "LOTE" still find "Lote" because DataTable
    ''' column names match without regard to case when no two names differ only by case.
    ''' </summary>
    Private Sub MakeTable()
        Dim Codigo As DataColumn
        Dim Descripcion As DataColumn
        Dim Cantidad As DataColumn
        Dim CostoUltimo As DataColumn
        Dim CostoPromedio As DataColumn
        Dim Total As DataColumn
        Dim Cantidad2 As DataColumn
        Dim CodProducto As DataColumn
        Dim CodLinea As DataColumn
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim tvencimiento As DataColumn
        Dim tLote As DataColumn

        detTransferencias = New DataTable("detTransferencias")
        Codigo = New DataColumn("Codigo", GetType(System.String))
        CodProducto = New DataColumn("CodProducto", GetType(System.Int64))
        CodLinea = New DataColumn("CodLinea", GetType(System.Int64))
        Descripcion = New DataColumn("Descripcion", GetType(System.String))
        tvencimiento = New DataColumn("vencimiento", GetType(System.String))
        tLote = New DataColumn("Lote", GetType(System.String))
        Cantidad = New DataColumn("Cantidad", GetType(System.String))
        CostoUltimo = New DataColumn("CostoUltimo", GetType(System.String))
        CostoPromedio = New DataColumn("CostoPromedio", GetType(System.String))
        Total = New DataColumn("Total", GetType(System.String))
        Cantidad2 = New DataColumn("Rangos", GetType(System.String))
        detTransferencias.Columns.Add(Lin)
        detTransferencias.Columns.Add(Descripcion)
        detTransferencias.Columns.Add(CodProducto)
        detTransferencias.Columns.Add(CodLinea)
        detTransferencias.Columns.Add(Codigo)
        detTransferencias.Columns.Add(tvencimiento)
        detTransferencias.Columns.Add(tLote)
        detTransferencias.Columns.Add(Cantidad)
        detTransferencias.Columns.Add(CostoUltimo)
        detTransferencias.Columns.Add(CostoPromedio)
        detTransferencias.Columns.Add(Total)
        detTransferencias.Columns.Add(Cantidad2)
    End Sub

    ''' <summary>
    ''' Creates a new detNoCubierto table, which records requested quantities against stock. Its
    ''' fill methods use lower-case names such as "codproducto", which resolve to these columns
    ''' without regard to case.
    ''' </summary>
    Private Sub MakeTableNoCubierto()
        Dim codproducto As DataColumn
        Dim codpedido As DataColumn
        Dim codacopio As DataColumn
        Dim cantidadsolicitada As DataColumn
        Dim cantidadsistema As DataColumn
        Dim cantidadatendida As DataColumn
        Dim cantidadpendiente As DataColumn
        Dim colFecha As DataColumn
        Dim colEstado As DataColumn
        Dim observacion As DataColumn
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))

        detNoCubierto = New DataTable("detnocubierto")
        codproducto = New DataColumn("CodProducto", GetType(System.Int64))
        codacopio = New DataColumn("CodAcopio", GetType(System.Int64))
        codpedido = New DataColumn("CodPedido", GetType(System.Int64))
        cantidadsolicitada = New DataColumn("CantidadSolicitada", GetType(System.String))
        cantidadsistema = New DataColumn("CantidadSistema", GetType(System.String))
        cantidadatendida = New DataColumn("CantidadAtendida", GetType(System.String))
        cantidadpendiente = New DataColumn("CantidadPendiente", GetType(System.String))
        colFecha = New DataColumn("Fecha", GetType(System.String))
        colEstado = New DataColumn("Estado", GetType(System.String))
        observacion = New DataColumn("Observacion", GetType(System.String))
        detNoCubierto.Columns.Add(Lin)
        detNoCubierto.Columns.Add(codproducto)
        detNoCubierto.Columns.Add(codacopio)
        detNoCubierto.Columns.Add(codpedido)
        detNoCubierto.Columns.Add(cantidadsolicitada)
        detNoCubierto.Columns.Add(cantidadsistema)
        detNoCubierto.Columns.Add(cantidadatendida)
        detNoCubierto.Columns.Add(cantidadpendiente)
        detNoCubierto.Columns.Add(colFecha)
        detNoCubierto.Columns.Add(colEstado)
        detNoCubierto.Columns.Add(observacion)

    End Sub
    ''' <summary>
    ''' Copies the line-entry controls into detTransferencias. With EstadoDetalle 2 it overwrites
    ''' row Linea-1, which needs 1 &lt;= Linea &lt;= row count, and then resets both fields.
    ''' Otherwise it appends a row; with 3 rows, Lin becomes 4 and row index 3 is filled.
    ''' MakeTotales runs afterwards in both cases.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim nRow As DataRow
        Dim Lin As Integer
        If EstadoDetalle = 2 Then
            detTransferencias.Rows(Me.Linea - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(Me.Linea - 1)("Descripcion") = TextBox7.Text
            detTransferencias.Rows(Me.Linea - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(Me.Linea - 1)("CostoUltimo") = TxtMoneda4.Text
            detTransferencias.Rows(Me.Linea - 1)("CostoPromedio") = TxtMoneda8.Text
            detTransferencias.Rows(Me.Linea - 1)("Total") = TxtMoneda5.Text
            detTransferencias.Rows(Me.Linea - 1)("CodProducto") = TextBox6.Tag
            ' CodLinea is an Int64 column, so the text is converted when assigned; a non-numeric
            ' value here makes the assignment throw.
            detTransferencias.Rows(Me.Linea - 1)("CodLinea") = CodigoLinea.Text
            detTransferencias.Rows(Me.Linea - 1)("Rangos") = ""
            detTransferencias.Rows(Me.Linea - 1)("Lote") = TextBox45.Text
            detTransferencias.Rows(Me.Linea - 1)("vencimiento") = Fecha3.Text
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            Lin = detTransferencias.Rows.Count + 1
            nRow = detTransferencias.NewRow
            nRow("Lin") = Lin
            detTransferencias.Rows.Add(nRow)
            detTransferencias.Rows(Lin - 1)("Codigo") = TextBox6.Text
            detTransferencias.Rows(Lin - 1)("Descripcion") = TextBox7.Text
            detTransferencias.Rows(Lin - 1)("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(Lin - 1)("CostoUltimo") = TxtMoneda4.Text
            detTransferencias.Rows(Lin - 1)("CostoPromedio") = TxtMoneda8.Text
            detTransferencias.Rows(Lin - 1)("Total") = TxtMoneda5.Text
            detTransferencias.Rows(Lin - 1)("CodProducto") = TextBox6.Tag
            detTransferencias.Rows(Lin - 1)("CodLinea") = CodigoLinea.Text
            detTransferencias.Rows(Lin - 1)("Rangos") = ""
            detTransferencias.Rows(Lin - 1)("Lote") = TextBox45.Text
            detTransferencias.Rows(Lin - 1)("vencimiento") = Fecha3.Text
        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Same overwrite-or-append rule as MakeDataSet, for the uncovered table. The requested and
    ''' pending quantities both take the entry quantity, the attended quantity, order and status are
    ''' 0, and the date comes from the header's Fecha1. It shares EstadoDetalle and Linea with
    ''' MakeDataSet, so whichever of the two runs first in edit mode resets them, and the other
    ''' appends. In edit mode, Linea also assumes the row positions in both tables match.
    ''' </summary>
    Private Sub MakeDataSetNoCubierto(ByVal campo_clave As String, ByVal observacion As String, ByVal cantidadStock As Decimal)
        Dim auxRow As DataRow
        Dim Lin As Integer
        If EstadoDetalle = 2 Then
            detNoCubierto.Rows(Me.Linea - 1)("codproducto") = TextBox6.Tag
            detNoCubierto.Rows(Me.Linea - 1)("codacopio") = campo_clave
            detNoCubierto.Rows(Me.Linea - 1)("codpedido") = 0
            detNoCubierto.Rows(Me.Linea - 1)("cantidadsolicitada") = TxtMoneda3.Text
            detNoCubierto.Rows(Me.Linea - 1)("cantidadsistema") = cantidadStock
            detNoCubierto.Rows(Me.Linea - 1)("cantidadatendida") = 0
            detNoCubierto.Rows(Me.Linea - 1)("cantidadpendiente") = TxtMoneda3.Text
            detNoCubierto.Rows(Me.Linea - 1)("fecha") = Fecha1.Text
            detNoCubierto.Rows(Me.Linea - 1)("estado") = 0
            detNoCubierto.Rows(Me.Linea - 1)("observacion") = observacion
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            Lin = detNoCubierto.Rows.Count + 1
            auxRow = detNoCubierto.NewRow
            detNoCubierto.Rows.Add(auxRow)
            detNoCubierto.Rows(Lin - 1)("codproducto") = TextBox6.Tag
            detNoCubierto.Rows(Lin - 1)("codacopio") = campo_clave
            detNoCubierto.Rows(Lin - 1)("codpedido") = 0
            detNoCubierto.Rows(Lin - 1)("cantidadsolicitada") = TxtMoneda3.Text
            detNoCubierto.Rows(Lin - 1)("cantidadsistema") = cantidadStock
            detNoCubierto.Rows(Lin - 1)("cantidadatendida") = 0
            detNoCubierto.Rows(Lin - 1)("cantidadpendiente") = TxtMoneda3.Text
            detNoCubierto.Rows(Lin - 1)("fecha") = Fecha1.Text
            detNoCubierto.Rows(Lin - 1)("estado") = 0
            detNoCubierto.Rows(Lin - 1)("observacion") = observacion
        End If
    End Sub
    ''' <summary>
    ''' Variant of MakeDataSetNoCubierto for a product and quantity passed in rather than read from
    ''' the entry controls, dated with today's short date string. For example, _cantidad 5 with
    ''' cantidadStock 2 records requested 5, pending 5, system 2 and attended 0.
    ''' </summary>
    Private Sub MakeDataSetNoCubierto2(ByVal campo_clave As String, ByVal observacion As String, ByVal cantidadStock As Decimal, ByVal _codproducto As Integer, ByVal _cantidad As Decimal)
        Dim auxRow As DataRow
        Dim Lin As Integer
        If EstadoDetalle = 2 Then
            detNoCubierto.Rows(Me.Linea - 1)("codproducto") = _codproducto
            detNoCubierto.Rows(Me.Linea - 1)("codacopio") = campo_clave
            detNoCubierto.Rows(Me.Linea - 1)("codpedido") = 0
            detNoCubierto.Rows(Me.Linea - 1)("cantidadsolicitada") = _cantidad
            detNoCubierto.Rows(Me.Linea - 1)("cantidadsistema") = cantidadStock
            detNoCubierto.Rows(Me.Linea - 1)("cantidadatendida") = 0
            detNoCubierto.Rows(Me.Linea - 1)("cantidadpendiente") = _cantidad
            detNoCubierto.Rows(Me.Linea - 1)("fecha") = Now.ToShortDateString
            detNoCubierto.Rows(Me.Linea - 1)("estado") = 0
            detNoCubierto.Rows(Me.Linea - 1)("observacion") = observacion
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            Lin = detNoCubierto.Rows.Count + 1
            auxRow = detNoCubierto.NewRow
            detNoCubierto.Rows.Add(auxRow)
            detNoCubierto.Rows(Lin - 1)("codproducto") = _codproducto
            detNoCubierto.Rows(Lin - 1)("codacopio") = campo_clave
            detNoCubierto.Rows(Lin - 1)("codpedido") = 0
            detNoCubierto.Rows(Lin - 1)("cantidadsolicitada") = _cantidad
            detNoCubierto.Rows(Lin - 1)("cantidadsistema") = cantidadStock
            detNoCubierto.Rows(Lin - 1)("cantidadatendida") = 0
            detNoCubierto.Rows(Lin - 1)("cantidadpendiente") = _cantidad
            detNoCubierto.Rows(Lin - 1)("fecha") = Now.ToShortDateString
            detNoCubierto.Rows(Lin - 1)("estado") = 0
            detNoCubierto.Rows(Lin - 1)("observacion") = observacion
        End If
    End Sub
    ''' <summary>
    ''' Defines how dgDetalle shows detTransferencias. The MappingName must equal that table's name
    ''' for the grid to use the style. Columns without a style, such as CodProducto and CodLinea,
    ''' are not shown.
    ''' </summary>
    Private Sub MakeDataStyle()
        'DataGrid para Detalle 
        Dim TextCol As DataGridTextBoxColumn
        Dim TableStyle As New DataGridTableStyle
        TableStyle.MappingName = "detTransferencias"
        TableStyle.AlternatingBackColor = Drawing.Color.LightGray
        TableStyle.AllowSorting = False
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Lin"
        TextCol.HeaderText = "Nº"
        TextCol.Width = 50
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Codigo"
        TextCol.HeaderText = "Codigo"
        TextCol.Width = 100
        TableStyle.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Descripcion"
        TextCol.HeaderText = "Descripción"
        TextCol.Width = 250
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Vencimiento"
        TextCol.HeaderText = "Vencimiento"
        TextCol.Width = 75
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Lote"
        TextCol.HeaderText = "Lote"
        TextCol.Width = 70
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Cantidad"
        TextCol.HeaderText = "Cantidad"
        TextCol.Width = 75
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CostoUltimo"
        TextCol.HeaderText = "Costo"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "CostoPromedio"
        TextCol.HeaderText = "Costo Promedio"
        ' A width of 0 keeps the average cost in the style but hides it from view.
        TextCol.Width = 0
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Total"
        TextCol.HeaderText = "Total"
        TextCol.Width = 80
        TableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Rangos"
        TextCol.HeaderText = "Rangos"
        TextCol.Width = 150
        TableStyle.GridColumnStyles.Add(TextCol)
        TableStyle.SelectionBackColor = Drawing.Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Styles are cleared before the new one is added, since the collection rejects a second
        ' style with the same MappingName; Resize calls this method repeatedly.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(TableStyle)
    End Sub

    ''' <summary>
    ''' EstadoDetalle and Linea return to 0, so after CargarLinea the next save appends a new row
    ''' instead of overwriting the loaded line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Linea = 0
        EstadoDetalle = 0
        ' Only the line fields are cleared; rows already in detTransferencias stay as they are.
        limpiarDetalle()
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' Loads row Linea-1 of detTransferencias into the entry controls for editing, and requires 1
    ''' &lt;= Linea &lt;= row count. Setting EstadoDetalle to 2 at the end makes the next
    ''' MakeDataSet overwrite this row instead of appending one.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox6.Text = detTransferencias.Rows(Me.Linea - 1)("Codigo")
        TextBox6.Tag = detTransferencias.Rows(Me.Linea - 1)("CodProducto")
        TextBox7.Text = detTransferencias.Rows(Me.Linea - 1)("Descripcion")
        CodigoLinea.Text = detTransferencias.Rows(Me.Linea - 1)("CodLinea")
        TextBox45.Text = detTransferencias.Rows(Me.Linea - 1)("LOTE")
        Fecha3.Text = detTransferencias.Rows(Me.Linea - 1)("VENCIMIENTO")
        Dim cantidad As Decimal
        Dim costo As Decimal
        Dim costoP As Decimal
        Dim total As Decimal
        ' The text columns are converted implicitly to Decimal using the current culture; an empty
        ' or DBNull cell throws here.
        cantidad = detTransferencias.Rows(Me.Linea - 1)("Cantidad")
        costo = detTransferencias.Rows(Me.Linea - 1)("CostoUltimo")
        costoP = detTransferencias.Rows(Me.Linea - 1)("CostoPromedio")
        total = detTransferencias.Rows(Me.Linea - 1)("Total")
        TxtMoneda3.Text = cantidad
        TxtMoneda4.Text = costo
        TxtMoneda5.Text = total
        TxtMoneda8.Text = costoP
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        ' Totals are recomputed with the loaded line shown in the entry controls.
        MakeTotales()
        TextBox6.Focus()
        EstadoDetalle = 2
    End Sub

End Class
