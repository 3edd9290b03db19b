' Manages the payment-method step of a purchase. The form paints its background as a diagonal
' gradient, reading the two colours from ElriVo.xml beside the executable on load and writing them
' back on close. On load it builds in-memory DataTables and fills the payment-line table from the
' DataTable it is given. For each line it adds the amount to a running total in the NumMoneda
' currency, converting other currencies through two exchange rates. Loading works through shared
' form fields: CargarFormaPago sets CodTipoPago, Moneda and the others for each row, then
' MakeDataSetFormaPago copies them into detFormaPago, appending or overwriting depending on
' modificarFormaPago.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Drawing.SystemColors
Imports System.Xml

Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps the colour names for ComprasFormaPago_Closing to write back. The refresh repaints the gradient with
    ''' the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refreshes first, then stores Color.Name, which is the known colour name or an ARGB hex
        ' string for custom colours; that text is what ColorGuardado receives on the next load.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the default background fill with a gradient over the whole client area. The empty
    ''' Catch swallows drawing failures, such as LinearGradientBrush rejecting a zero-size rectangle
    ''' while the form is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' b stays Nothing when the brush constructor throws, so the check keeps Finally from
            ' raising a NullReferenceException.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched to the current client rectangle, so a full repaint is needed;
    ''' otherwise only newly exposed areas would be redrawn with the old gradient geometry.
    ''' </summary>
    Private Sub ComprasFormaPago_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the gradient colours from ElriVo.xml next to the executing assembly. A missing file
    ''' or missing configuration/Usuario element throws here and aborts ComprasFormaPago_Load.
    ''' </summary>
    Private Sub Configuraciones()
        ' Resolves the settings file from the assembly's folder rather than the working directory,
        ' so it works however the program is launched.
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim dirName As String = Assembly.Location.ToString
        dirName = System.IO.Path.GetDirectoryName(dirName)
        Dim fiSource As New System.IO.FileInfo(dirName & "\" & "ElriVo.xml")
        Dim xmldoc As New System.Xml.XmlDocument
        ' With no resolver, DTDs and external entities referenced by the file are not fetched.
        xmldoc.XmlResolver = Nothing
        xmldoc.Load(fiSource.FullName)
        Dim nodo As System.Xml.XmlNode
        Dim colores As Color
        ' The element indexers return Nothing when configuration or Usuario is missing, and For
        ' Each then throws. Non-element children are skipped by the Name = "add" test.
        For Each nodo In xmldoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                End If
                ' Each add element must carry a key attribute, because GetNamedItem returns
                ' Nothing otherwise and .Value throws. If a key appears twice, the last one read
                ' wins.
                If nodo.Attributes.GetNamedItem("key").Value = "CompraColor1" Then
                    TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "CompraColor2" Then
                    BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads the file instead of reusing what Configuraciones read, changes only the two colour
    ''' entries and saves the whole document, so other settings in it are kept.
    ''' </summary>
    Private Sub ComprasFormaPago_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Explicitly allows the close to proceed before the settings are written.
        e.Cancel = False
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim dirName As String = Assembly.Location.ToString
        dirName = System.IO.Path.GetDirectoryName(dirName)
        Dim fiSource As New System.IO.FileInfo(dirName & "\" & "ElriVo.xml")
        Dim xmldoc As New System.Xml.XmlDocument
        xmldoc.XmlResolver = Nothing

        xmldoc.Load(fiSource.FullName)
        Dim nodo As System.Xml.XmlNode
        For Each nodo In xmldoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "CompraColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "CompraColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the file in the program folder. This needs write access there, and any
        ' exception propagates out of the Closing handler.
        xmldoc.Save(fiSource.FullName)

    End Sub
    ''' <summary>
    ''' Attached to KeyPress by Texto; character code 27 is Escape, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets every entry section and all five modificar flags, so the next MakeDataSet call
    ''' appends a new row instead of overwriting the selected one. Numeric boxes get 0, converted
    ''' implicitly to text, and the first tab and the payment-type box get focus.
    ''' </summary>
    Private Sub Limpiar()
        limpiarFormaDePago()
        LimpiarCheque()
        LimpiarTarjeta()
        LimpiarNotaCredito()
        LimpiarRetencion()
        Label13.Text = ""
        modificarFormaPago = False
        modificarCheque = False
        modificarTarjeta = False
        modificarNotaCredito = False
        modificarRetencion = False
        TxtImporteIngresado.Text = 0
        TxtImporteFormaPago.Text = 0
        TxtTotalFormaPago.Text = 0
        TxtMonedaVuelto.Text = 0
        TabControl1.SelectedIndex = 0
        TextBox5.Focus()

    End Sub
    ''' <summary>
    ''' Sets captions, enlarges the total, change and paid labels to 20-point bold, with the paid
    ''' ones also underlined and the change ones in red, and registers the Escape handler.
    ''' </summary>
    Private Sub Texto()
        Label59.Text = "Tipo*"
        Label56.Text = "Moneda*"
        Label53.Text = "Cotización"
        Label52.Text = "Importe"
        Label66.Text = "Banco*"
        Label65.Text = "Número"
        Label4.Text = "Tipo Débito*"
        Label6.Text = "Tipo Cheque*"
        Label62.Text = "Beneficiario"
        Label61.Text = "Vencimiento"
        Label70.Text = "Tipo*"
        Label69.Text = "Número"
        Label71.Text = "Número"
        Label43.Text = "Nº de Cuenta*"
        Label78.Text = "Total Factura"
        Label76.Text = "Vuelto"
        Label77.Text = "Total Pagado"
        Label1.Text = "Caja*"
        Label3.Text = "Concepto*"
        Label8.Text = "Fecha de Pago"
        cmdAceptar.Text = "&Aceptar"
        Dim estilo As New FontStyle
        estilo = FontStyle.Bold Or FontStyle.Underline
        Label78.Font = New Font("Microsoft Sans Serif", 20, FontStyle.Bold)
        Label77.Font = New Font("Microsoft Sans Serif", 20, estilo)
        Label76.Font = New Font("Microsoft Sans Serif", 20, FontStyle.Bold)
        Label76.ForeColor = Color.IndianRed
        Label75.Font = New Font("Microsoft Sans Serif", 20, FontStyle.Bold)
        Label74.Font = New Font("Microsoft Sans Serif", 20, estilo)
        Label73.Font = New Font("Microsoft Sans Serif", 20, FontStyle.Bold)
        Label73.ForeColor = Color.IndianRed
        Tool1.SetToolTip(Me.cmdAceptar, "Acepta un registro")
        AddHandler Me.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
    End Sub
    ''' <summary>
    ''' The order matters. Colours load first, and an exception there skips the rest of Load. Each
    ''' table must exist before its Cargar call fills it. Decimal places are set on the amount boxes
    ''' before any amount is written.
    ''' </summary>
    Private Sub ComprasFormaPago_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Configuraciones()
        MakeTableFormaPago()
        MakeTableCheque()
        MakeTableTarjeta()
        MakeTableNotaCredito()
        MakeTableRetencion()
        detFormaPago.Rows.Clear()
        dtCheque.Rows.Clear()
        dtNotaCredito.Rows.Clear()
        dtTarjeta.Rows.Clear()
        dtRetencion.Rows.Clear()
        TxtImporteIngresado.TxtMonedaDecimales = canDecimales
        TxtMonedaVuelto.TxtMonedaDecimales = canDecimales
        TxtTotalImporteRetencion.TxtMonedaDecimales = canDecimales
        Fecha2.Text = Fecha3.FechaCadena
        CargarFormaPago(detFormaPagoDatos)
        ' Runs right after the payment lines are loaded, so importeIngresado and TxtTotalFormaPago
        ' already hold the new total.
        CalcularVuelto()
        CargarCheque(detChequeDatos)
        CargarTarjeta(detTarjetaDatos)
        CargarNotaCredito(detNotaCreditoDatos)
        CargarRetencion(detRetencionDatos)
        ' With modificar = 1 focus starts on the payment date; otherwise Aceptar gets focus so the
        ' loaded payment can be confirmed at once.
        If modificar = 1 Then
            Fecha2.Focus()
        Else
            cmdAceptar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds detFormaPago from the given table and totals it in the NumMoneda currency.
    ''' detFiltradoFormaPago refers to the same table, not a copy. If any row fails to convert, the
    ''' message box shows, the remaining rows and the total are skipped, and the grid style is still
    ''' applied.
    ''' </summary>
    Private Sub CargarFormaPago(ByVal detFormaPagoDatos As DataTable) '--------- Abordando la tabla Forma Pago
        Dim detFiltradoFormaPago As DataTable = detFormaPagoDatos
        ' Clearing first means a repeated load does not duplicate lines, and LIN numbering
        ' restarts at 1.
        detFormaPago.Rows.Clear()
        limpiarFormaDePago()
        Try
            importeIngresado = 0
            For i As Integer = 0 To detFiltradoFormaPago.Rows.Count - 1
                CodTipoPago = CLng(detFiltradoFormaPago.Rows(i).Item("CODTIPOPAGO"))
                TipoPago = CStr(detFiltradoFormaPago.Rows(i).Item("NUMTIPOPAGO"))
                NumCaja = CLng(detFiltradoFormaPago.Rows(i).Item("NUMCAJA"))
                NumeroCaja = CStr(detFiltradoFormaPago.Rows(i).Item("NUMEROCAJA"))
                CodConcepto = CLng(detFiltradoFormaPago.Rows(i).Item("CODCONCEPTO"))
                NumConcepto = CStr(detFiltradoFormaPago.Rows(i).Item("NUMCONCEPTO"))
                DesConcepto = CStr(detFiltradoFormaPago.Rows(i).Item("DESCONCEPTO"))
                NumeroEgreso = CStr(detFiltradoFormaPago.Rows(i).Item("NUMEROEGRESO"))
                codmoneda = CLng(detFiltradoFormaPago.Rows(i).Item("CODMONEDA"))
                Moneda = CStr(detFiltradoFormaPago.Rows(i).Item("NUMMONEDA"))
                ' Called once codmoneda and Moneda are set for this row and before its rates and
                ' amount are written to the boxes.
                DecimalMonedaPago()
                cotizacion1.TextoSQL(CStr(CDec(detFiltradoFormaPago.Rows(i).Item("COTIZACION1"))))
                cotizacion2.TextoSQL(CStr(CDec(detFiltradoFormaPago.Rows(i).Item("COTIZACION2"))))
                TxtImporteFormaPago.TextoSQL(CStr(CDec(detFiltradoFormaPago.Rows(i).Item("IMPORTE"))))
                ' The amount is read back from the box after TextoSQL, so the total uses the same
                ' figure the grid row will store.
                importePago = CDec(TxtImporteFormaPago.Text)

                ' Lines already in NumMoneda are added as they are; any other currency is
                ' converted below.
                If Moneda = NumMoneda Then
                    importeIngresado = importeIngresado + importePago
                Else
                    ' Conversion is importe × cotizacion1 ÷ cotizacion2. For example, 100 at rates
                    ' 20 and 4 gives 2000 ÷ 4 = 500, rounded to CANDECIMALESIMPORTE places, or to
                    ' 0 places when MONEDA.DECIMALES for NumMoneda is 0.
                    aux = CDec(cotizacion1.Text)
                    importeAuxiliar = importePago * aux
                    aux = CDec(cotizacion2.Text)
                    ' This lookup runs once for every foreign-currency row.
                    If CDbl(Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", NumMoneda, CStr(Principal.EmpCodigo))) = 0 Then
                        canDecimalesRedondeoFormaPago = 0
                    Else
                        canDecimalesRedondeoFormaPago = CInt(Principal.CANDECIMALESIMPORTE)
                    End If
                    importeIngresado = importeIngresado + Math.Round((importeAuxiliar / aux), canDecimalesRedondeoFormaPago)
                End If
                MakeDataSetFormaPago()
                ' Clears the shared fields and boxes so the next row starts from empty values.
                limpiarFormaDePago()
            Next
            TxtTotalFormaPago.TextoSQL(CStr(importeIngresado))
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' In Finally so the grid is styled even when loading stops on an error.
            MakeDataStyleFormaPago()
        End Try
    End Sub
    ''' <summary>
    ''' Creates the payment-line table keyed on LIN. Rates and amount are stored as text, exactly as
    ''' the currency boxes show them.
    ''' </summary>
    Private Sub MakeTableFormaPago()
        detFormaPago = New DataTable("detFormaPago")
        Dim pk(1) As DataColumn

        ' Declare variables for DataColumn objects.
        Dim columna, columna1, columna2, columna3, columna4, columna5, columna6 As DataColumn
        Dim ColumnaLin As New DataColumn("LIN", GetType(Long))
        columna1 = New DataColumn("CODTIPOPAGO", GetType(Long))
        Dim ColumnaNumtipoPago As New DataColumn("NUMTIPOPAGO", GetType(String))
        columna = New DataColumn("CODMONEDA", GetType(Long))
        Dim ColumnaNummoneda As New DataColumn("NUMMONEDA", GetType(String))
        columna2 = New DataColumn("COTIZACION1", GetType(String))
        columna3 = New DataColumn("COTIZACION2", GetType(String))
        columna6 = New DataColumn("IMPORTE", GetType(String))
        Dim ColumnaNumCaja As New DataColumn("NUMCAJA", GetType(String))
        Dim ColumnaNumeroCaja As New DataColumn("NUMEROCAJA", GetType(String))
        columna4 = New DataColumn("CODCONCEPTO", GetType(Long))
        Dim ColumnaNumConcepto As New DataColumn("NUMCONCEPTO", GetType(String))
        columna5 = New DataColumn("DESCONCEPTO", GetType(String))
        Dim ColumnaNumeroEgreso As New DataColumn("NUMEROEGRESO", GetType(String))

        detFormaPago.Columns.Add(ColumnaLin)
        pk(0) = ColumnaLin
        detFormaPago.PrimaryKey = pk
        detFormaPago.Columns.Add(columna1)
        detFormaPago.Columns.Add(ColumnaNumtipoPago)
        detFormaPago.Columns.Add(columna)
        detFormaPago.Columns.Add(ColumnaNummoneda)
        detFormaPago.Columns.Add(columna2)
        detFormaPago.Columns.Add(columna3)
        detFormaPago.Columns.Add(columna6)
        detFormaPago.Columns.Add(ColumnaNumCaja)
        detFormaPago.Columns.Add(ColumnaNumeroCaja)
        detFormaPago.Columns.Add(columna4)
        detFormaPago.Columns.Add(ColumnaNumConcepto)
        detFormaPago.Columns.Add(columna5)
        detFormaPago.Columns.Add(ColumnaNumeroEgreso)


    End Sub
    ''' <summary>
    ''' The style applies only because MappingName equals the table name "detFormaPago". Columns
    ''' without a style entry, such as the codes, stay in the table but are not shown.
    ''' </summary>
    Private Sub MakeDataStyleFormaPago()
        Dim tableStyle As New DataGridTableStyle
        Dim textColumn As DataGridTextBoxColumn

        tableStyle.MappingName = "detFormaPago"
        tableStyle.AlternatingBackColor = Color.LightGray
        tableStyle.AllowSorting = False

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "LIN"
        textColumn.HeaderText = "N°"
        ' Width 0 hides the line number while keeping it bound to the grid.
        textColumn.Width = 0
        tableStyle.GridColumnStyles.Add(textColumn)

        '--------- Columnas Forma Pago
        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "NUMTIPOPAGO"
        textColumn.HeaderText = "Forma de Pago"
        textColumn.Width = 80
        tableStyle.GridColumnStyles.Add(textColumn)

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "NUMMONEDA"
        textColumn.HeaderText = "Moneda"
        textColumn.Width = 70
        tableStyle.GridColumnStyles.Add(textColumn)

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "IMPORTE"
        textColumn.HeaderText = "Importe "
        textColumn.Width = 100
        textColumn.Alignment = HorizontalAlignment.Right
        tableStyle.GridColumnStyles.Add(textColumn)

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "NUMEROCAJA"
        textColumn.HeaderText = "Nº Caja"
        textColumn.Width = 80
        textColumn.Alignment = HorizontalAlignment.Center
        tableStyle.GridColumnStyles.Add(textColumn)

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "DESCONCEPTO"
        textColumn.HeaderText = "Concepto"
        textColumn.Width = 150
        tableStyle.GridColumnStyles.Add(textColumn)

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "NUMEROEGRESO"
        textColumn.HeaderText = "Número"
        textColumn.Width = 100
        tableStyle.GridColumnStyles.Add(textColumn)

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "COTIZACION1"
        textColumn.HeaderText = "Cotización 1 "
        textColumn.Width = 100
        textColumn.Alignment = HorizontalAlignment.Right
        tableStyle.GridColumnStyles.Add(textColumn)

        textColumn = New DataGridTextBoxColumn
        textColumn.MappingName = "COTIZACION2"
        textColumn.HeaderText = "Cotización 2 "
        textColumn.Width = 100
        textColumn.Alignment = HorizontalAlignment.Right
        tableStyle.GridColumnStyles.Add(textColumn)

        tableStyle.SelectionBackColor = color.PaleGreen
        dgFormaPago.ReadOnly = True
        ' Clearing first matters, because the style collection rejects a second style with the
        ' same MappingName on a repeated call.
        dgFormaPago.TableStyles.Clear()
        dgFormaPago.TableStyles.Add(tableStyle)
    End Sub
    ''' <summary>
    ''' Copies the shared fields into detFormaPago. In edit mode it overwrites the row at the
    ''' 0-based index lineaPago and then clears all five modificar flags. Otherwise it appends a row
    ''' with LIN = count + 1; for example, with 3 rows the new line gets LIN 4 at index 3.
    ''' </summary>
    Private Sub MakeDataSetFormaPago()
        Dim newFila As DataRow
        If modificarFormaPago = True Then
            detFormaPago.Rows(lineaPago)("CODTIPOPAGO") = CodTipoPago
            detFormaPago.Rows(lineaPago)("NUMTIPOPAGO") = TipoPago
            detFormaPago.Rows(lineaPago)("CODMONEDA") = codmoneda
            detFormaPago.Rows(lineaPago)("NUMMONEDA") = Moneda
            detFormaPago.Rows(lineaPago)("COTIZACION1") = cotizacion1.Text
            detFormaPago.Rows(lineaPago)("COTIZACION2") = cotizacion2.Text
            detFormaPago.Rows(lineaPago)("IMPORTE") = TxtImporteFormaPago.Text
            detFormaPago.Rows(lineaPago)("NUMCAJA") = NumCaja
            detFormaPago.Rows(lineaPago)("NUMEROCAJA") = NumeroCaja
            detFormaPago.Rows(lineaPago)("CODCONCEPTO") = CodConcepto
            detFormaPago.Rows(lineaPago)("NUMCONCEPTO") = NumConcepto
            detFormaPago.Rows(lineaPago)("DESCONCEPTO") = DesConcepto
            detFormaPago.Rows(lineaPago)("NUMEROEGRESO") = NumeroEgreso
            modificarFormaPago = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
            modificarRetencion = False
        Else
            Dim numRow As Integer
            numRow = detFormaPago.Rows.Count + 1
            newFila = detFormaPago.NewRow()
            newFila("Lin") = numRow
            ' The row is added before its fields are filled, so it is addressed as the last index,
            ' numRow - 1.
            detFormaPago.Rows.Add(newFila)
            detFormaPago.Rows(numRow - 1)("CODTIPOPAGO") = CodTipoPago
            detFormaPago.Rows(numRow - 1)("NUMTIPOPAGO") = TipoPago
            detFormaPago.Rows(numRow - 1)("CODMONEDA") = codmoneda
            detFormaPago.Rows(numRow - 1)("NUMMONEDA") = Moneda
            detFormaPago.Rows(numRow - 1)("COTIZACION1") = cotizacion1.Text
            detFormaPago.Rows(numRow - 1)("COTIZACION2") = cotizacion2.Text
            detFormaPago.Rows(numRow - 1)("IMPORTE") = TxtImporteFormaPago.Text
            detFormaPago.Rows(numRow - 1)("NUMCAJA") = NumCaja
            detFormaPago.Rows(numRow - 1)("NUMEROCAJA") = NumeroCaja
            detFormaPago.Rows(numRow - 1)("CODCONCEPTO") = CodConcepto
            detFormaPago.Rows(numRow - 1)("NUMCONCEPTO") = NumConcepto
            detFormaPago.Rows(numRow - 1)("DESCONCEPTO") = DesConcepto
            detFormaPago.Rows(numRow - 1)("NUMEROEGRESO") = NumeroEgreso
        End If
    End Sub
    ''' <summary>
    ''' Puts one line back into the edit controls, with linea_6 treated as 1-based. Each Tag holds
    ''' the internal code and each Text the visible number, and the type description is looked up
    ''' from the code.
    ''' </summary>
    Private Sub CargarLineaFormaPago()
        TextBox5.Tag = detFormaPago.Rows(linea_6 - 1)("CODTIPOPAGO")
        TextBox5.Text = CStr(detFormaPago.Rows(linea_6 - 1)("NUMTIPOPAGO"))
        Label60.Text = funcion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", TextBox5.Tag, EmpCodigo)
        TxtMoneda32.Text = CStr(detFormaPago.Rows(linea_6 - 1)("IMPORTE"))
        TextBox1.Tag = detFormaPago.Rows(linea_6 - 1)("NUMCAJA")
        TextBox1.Text = CStr(detFormaPago.Rows(linea_6 - 1)("NUMEROCAJA"))
        TextBox2.Tag = detFormaPago.Rows(linea_6 - 1)("CODCONCEPTO")
        TextBox2.Text = CStr(detFormaPago.Rows(linea_6 - 1)("NUMCONCEPTO"))
        Label2.Text = CStr(detFormaPago.Rows(linea_6 - 1)("DESCONCEPTO"))
        NumeroEgreso = CStr(detFormaPago.Rows(linea_6 - 1)("NUMEROEGRESO"))
        TextBox5.Focus()
    End Sub


End Class
