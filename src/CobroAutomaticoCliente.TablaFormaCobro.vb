' Loads the invoices and promissory notes tied to a receipt into a grid, and keeps the table of
' payment lines for that receipt. Both loaders copy each database row into form controls, convert
' the amount to the receipt currency when the debit currency differs, then call
' MakeDatasetFacturas. Pagaré rows go into the same myDataSet2 after the invoice rows. For payment
' lines, crearTablaFormaCobro builds detFormaCobro, MakeDatasetFormaCobro attaches it to myDataSet
' on first use and either appends a line or rewrites the line chosen by LineaFP when EstadoFP is
' 2, and MakeStyleFormaCobro decides which columns dgformas shows.
Imports System.Data.SqlClient
Partial Public Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form

#Region "Facturas"

    ''' <summary>
    ''' Rebuilds the list of documents affected by the receipt in TextBox1 for the current company:
    ''' invoices first, then pagarés, then the grid style and binding.
    ''' </summary>
    Private Sub CargarFacturaAfectada()

        ' A new DataSet on each call drops any rows from an earlier load. MakeTableFacturas runs
        ' next, before any row is staged.
        myDataSet2 = New DataSet()
        MakeTableFacturas()
        Dim drFactura As SqlDataReader
        drFactura = SentCobranzas.Cobranzas_FacturaAfectada(TextBox1.Text, Principal.EmpCodigo)
        ' Called before the loop and again after each row, so every row is staged starting from
        ' the same state of the controls.
        limpiarFactura()
        Try
            While drFactura.Read
                ' Each reader row is staged in the form's controls, and MakeDatasetFacturas is
                ' called only after all of them are set.
                TextBox17.Text = drFactura!NUMTIPOCOMPRO
                TextBox23.Text = drFactura!DESCOMPROBANTE
                TextBox18.Text = drFactura!NUMVENTA
                TextBox18.Tag = drFactura!CODVENTA
                TextBox20.Text = drFactura!NUMMONEDADEB
                TextBox20.Tag = drFactura!CODMONEDADEBITO
                TextBox19.Text = drFactura!CODNUMEROCUOTA
                ' Invoices put 0 here, while CargarPagareAfectado puts the pagaré code here. This
                ' is the one staged field whose source differs in kind between the two loaders.
                TextBox19.Tag = 0
                ' TxtMoneda13 and TxtMoneda14 both keep the amount in the debit currency.
                ' TxtMoneda9 starts with the same value and is replaced below only when the
                ' currencies differ.
                TxtMoneda13.Text = drFactura!IMPORTEDEBITO
                TxtMoneda14.Text = drFactura!IMPORTEDEBITO
                TxtMoneda11.Text = drFactura!COTIZACION1DEBITO
                TxtMoneda9.Text = drFactura!IMPORTEDEBITO
                ' TextBox6.Tag holds the receipt currency code. When it matches the debit
                ' currency, no conversion is done.
                If TextBox20.Tag <> TextBox6.Tag Then
                    ' Converts through the rates: amount × debit rate ÷ receipt rate. For example,
                    ' 100 × 7000 ÷ 1 with cantdecimalRecibo 0 gives 700000.
                    TxtMoneda9.Text = Math.Round(CDbl(TxtMoneda13.Text) * CDbl(TxtMoneda11.Text) / drFactura!COTIZACIONRECIBO, cantdecimalRecibo)
                End If
                ' TextoSQL is applied only after the conversion above, so the CDbl calls read the
                ' text exactly as it came from the reader.
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                ' Called once per reader row, with the controls holding that row.
                MakeDatasetFacturas()
                limpiarFactura()
            End While
        Finally
            ' In Finally, the reader is closed even if a conversion or assignment inside the loop
            ' throws.
            drFactura.Close()
        End Try
        ' Pagarés are added after the invoices and before styling and binding, so the grid
        ' receives both kinds in one table.
        CargarPagareAfectado()
        MakeStyleFacturas()
        ' Binding comes last, once both loaders have filled detFactura.
        dgFacturas.DataSource = myDataSet2.tables("detFactura")
    End Sub

    ''' <summary>
    ''' Does not create myDataSet2, so it relies on CargarFacturaAfectada having built the dataset
    ''' and table first.
    ''' </summary>
    Private Sub CargarPagareAfectado()
        Dim drFactura As SqlDataReader
        drFactura = SentCobranzas.Cobranzas_PagareAfectado(TextBox1.Text, Principal.EmpCodigo)
        limpiarFactura()
        Try
            While drFactura.Read
                TextBox17.Text = drFactura!NUMTIPOCOMPRO
                TextBox23.Text = drFactura!DESCOMPROBANTE
                ' Pagaré number and code fill the same controls that carry the sale number and
                ' code for invoices.
                TextBox18.Text = drFactura!NUMPAGARE
                TextBox18.Tag = drFactura!CODPAGARE
                TextBox20.Text = drFactura!NUMMONEDADEB
                TextBox20.Tag = drFactura!CODMONEDADEBITO
                TextBox19.Text = drFactura!CODNUMEROCUOTA
                TextBox19.Tag = drFactura!CODPAGARE
                ' IMPORTEPAGARE takes the place of IMPORTEDEBITO. The conversion and staging are
                ' otherwise the same as for invoices.
                TxtMoneda13.Text = drFactura!IMPORTEPAGARE
                TxtMoneda14.Text = drFactura!IMPORTEPAGARE
                TxtMoneda11.Text = drFactura!COTIZACION1DEBITO
                TxtMoneda9.Text = drFactura!IMPORTEPAGARE
                If TextBox20.Tag <> TextBox6.Tag Then
                    TxtMoneda9.Text = Math.Round(CDbl(TxtMoneda13.Text) * CDbl(TxtMoneda11.Text) / drFactura!COTIZACIONRECIBO, cantdecimalRecibo)
                End If
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                MakeDatasetFacturas()
                limpiarFactura()
            End While
        Finally
            drFactura.Close()
        End Try
    End Sub

#End Region

#Region "Formas de cobro"

    ''' <summary>
    ''' Creates a fresh, unattached payment-line table with 28 columns. MakeDatasetFormaCobro
    ''' attaches it to myDataSet, so this must run before the first line is recorded.
    ''' </summary>
    Private Sub crearTablaFormaCobro()
        detFormaCobro = New DataTable("detFormaCobro")

        ' Lin is the 1-based line number, so a row's index is Lin − 1.
        Dim dtcolLinea As New DataColumn("Lin", GetType(Long))
        Dim dtcolTipoCobro As New DataColumn("TipoCobro", GetType(String))
        Dim dtcolDesCobro As New DataColumn("DesCobro", GetType(String))
        Dim dtcolCodTipoCobro As New DataColumn("CodTipoCobro", GetType(Long))
        Dim dtcolMonedas As New DataColumn("Moneda", GetType(String))
        Dim dtcolDesMonedas As New DataColumn("DesMoneda", GetType(String))
        Dim dtcolCodMonedas As New DataColumn("CodMoneda", GetType(Long))
        Dim dtcolImporte As New DataColumn("Importe", GetType(Decimal))
        Dim dtcolImporteRecibo As New DataColumn("ImpRecibo", GetType(Decimal))
        Dim dtcolCotizacion1 As New DataColumn("Cotizacion1", GetType(Decimal))
        Dim dtcolCotizacion2 As New DataColumn("Cotizacion2", GetType(Decimal))
        Dim dtcolCantidaddecimales As New DataColumn("CantidadDecimales", GetType(Long))
        ' ImporteMonedaPrincipal holds Importe × Cotizacion1 in the main currency, while ImpRecibo
        ' holds the same amount converted to the receipt currency.
        Dim dtcolImporteMPrincipal As New DataColumn("ImporteMonedaPrincipal", GetType(Decimal))
        Dim dtcolCantidaddecimalesMpal As New DataColumn("DecimalMonedaPrincipal", GetType(Decimal))

        Dim dtcolNumBanco As New DataColumn("NumBanco", GetType(String))
        Dim dtcolDesBanco As New DataColumn("DesBanco", GetType(String))
        Dim dtcolCodBanco As New DataColumn("CodBanco", GetType(Long))
        Dim dtcolNumeroCheque As New DataColumn("NumeroCheque", GetType(String))
        Dim dtcolVencimiento As New DataColumn("Vencimiento", GetType(String))
        Dim dtcolLibrador As New DataColumn("Librador", GetType(String))

        Dim dtcolNumTarjeta As New DataColumn("NumTarjeta", GetType(String))
        Dim dtcolCodTarjeta As New DataColumn("CodTarjeta", GetType(Long))
        Dim dtcolDesTarjeta As New DataColumn("DesTarjeta", GetType(String))
        Dim dtcolNumeroTarjeta As New DataColumn("NumeroTarjeta", GetType(String))
        Dim dtcolTipCom As New DataColumn("TipCom", GetType(String))
        Dim dtcolCodTipCom As New DataColumn("CodTipCom", GetType(Long))
        Dim dtcolNroCredito As New DataColumn("NroCredito", GetType(String))
        Dim dtcolDesDefinido As New DataColumn("DesDefinido", GetType(String))

        ' Column order follows these Add calls, not the declarations above; for example,
        ' CodTipoCobro is third and NumeroCheque comes before CodBanco.
        detFormaCobro.Columns.Add(dtcolLinea)
        detFormaCobro.Columns.Add(dtcolTipoCobro)
        detFormaCobro.Columns.Add(dtcolCodTipoCobro)
        detFormaCobro.Columns.Add(dtcolDesCobro)
        detFormaCobro.Columns.Add(dtcolMonedas)
        detFormaCobro.Columns.Add(dtcolDesMonedas)
        detFormaCobro.Columns.Add(dtcolCodMonedas)
        detFormaCobro.Columns.Add(dtcolImporte)
        detFormaCobro.Columns.Add(dtcolImporteRecibo)
        detFormaCobro.Columns.Add(dtcolCotizacion1)
        detFormaCobro.Columns.Add(dtcolCotizacion2)
        detFormaCobro.Columns.Add(dtcolCantidaddecimales)
        detFormaCobro.Columns.Add(dtcolImporteMPrincipal)
        detFormaCobro.Columns.Add(dtcolCantidaddecimalesMpal)
        detFormaCobro.Columns.Add(dtcolNumBanco)
        detFormaCobro.Columns.Add(dtcolDesBanco)
        detFormaCobro.Columns.Add(dtcolNumeroCheque)
        detFormaCobro.Columns.Add(dtcolCodBanco)
        detFormaCobro.Columns.Add(dtcolVencimiento)
        detFormaCobro.Columns.Add(dtcolLibrador)
        detFormaCobro.Columns.Add(dtcolNumTarjeta)
        detFormaCobro.Columns.Add(dtcolDesTarjeta)
        detFormaCobro.Columns.Add(dtcolCodTarjeta)
        detFormaCobro.Columns.Add(dtcolNumeroTarjeta)
        detFormaCobro.Columns.Add(dtcolTipCom)
        detFormaCobro.Columns.Add(dtcolCodTipCom)
        detFormaCobro.Columns.Add(dtcolNroCredito)
        detFormaCobro.Columns.Add(dtcolDesDefinido)
    End Sub
    ''' <summary>
    ''' Writes the payment line currently entered in the form into detFormaCobro. When EstadoFP is 2
    ''' it overwrites line LineaFP; otherwise it appends a new line.
    ''' </summary>
    Private Sub MakeDatasetFormaCobro()
        Dim i As Integer
        ' Once a line is recorded, the receipt currency and the rate fields, including TxtMoneda25
        ' (the divisor below), can no longer be edited.
        TextBox6.Enabled = False
        TxtMoneda25.Enabled = False
        TxtMoneda26.Enabled = False
        Dim Importerecibo As Decimal
        ' An empty amount or rate becomes "0". This keeps CDbl from throwing on an empty string
        ' and gives the Importe and Cotizacion1 columns a number.
        If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
        If TxtMoneda5.Text.Length = 0 Then TxtMoneda5.Text = 0
        ' Amount in receipt currency: importe × rate ÷ receipt rate. For example, 50 × 7000 ÷ 7000
        ' = 50. A zero in TxtMoneda25 gives an infinite Double, which cannot be converted to
        ' Decimal.
        Importerecibo = Math.Round(CDbl(TxtMoneda4.Text) * CDbl(TxtMoneda5.Text) / CDbl(TxtMoneda25.Text), cantdecimalRecibo)
        Dim decimale As Long
        Dim importeM As Decimal
        ' Stores the decimal count for the selected payment currency on each line, beside the
        ' main-currency decimals.
        decimale = DecimalMoneda(TextBox50.Tag)
        ' Amount in the main currency, rounded to candecimalMonedaPrincipal. For example, 50 ×
        ' 7000 = 350000.
        importeM = Math.Round(CDbl(TxtMoneda4.Text) * CDbl(TxtMoneda5.Text), candecimalMonedaPrincipal)
        ' The table is attached by name only the first time, so later calls reuse the table
        ' already in myDataSet.
        If myDataSet.Tables.Contains("detFormaCobro") = False Then
            myDataSet.Tables.Add(detFormaCobro)
        End If

        ' Edit mode: LineaFP is the 1-based Lin of the chosen line, so Rows(LineaFP − 1) is that
        ' row. Its Lin value is left unchanged.
        If EstadoFP = 2 Then
            detFormaCobro.Rows(LineaFP - 1).Item("TipoCobro") = TextBox51.Text
            detFormaCobro.Rows(LineaFP - 1).Item("CodTipoCobro") = TextBox51.Tag
            detFormaCobro.Rows(LineaFP - 1).Item("DesCobro") = TextBox24.Text
            detFormaCobro.Rows(LineaFP - 1).Item("Moneda") = TextBox50.Text
            detFormaCobro.Rows(LineaFP - 1).Item("DesMoneda") = TextBox25.Text
            detFormaCobro.Rows(LineaFP - 1).Item("CodMoneda") = TextBox50.Tag
            ' Text values are converted by the DataRow to each column's type. Text that does not
            ' parse as a number in a Decimal column throws.
            detFormaCobro.Rows(LineaFP - 1).Item("Cotizacion1") = TxtMoneda5.Text
            detFormaCobro.Rows(LineaFP - 1).Item("Cotizacion2") = TxtMoneda6.Text 'cotizacion2
            detFormaCobro.Rows(LineaFP - 1).Item("Importe") = TxtMoneda4.Text
            detFormaCobro.Rows(LineaFP - 1).Item("ImpRecibo") = Importerecibo
            detFormaCobro.Rows(LineaFP - 1).Item("CantidadDecimales") = decimale
            detFormaCobro.Rows(LineaFP - 1).Item("ImporteMonedaPrincipal") = importeM
            detFormaCobro.Rows(LineaFP - 1).Item("DecimalMonedaPrincipal") = candecimalMonedaPrincipal
            detFormaCobro.Rows(LineaFP - 1).Item("NumBanco") = TextBox7.Text
            detFormaCobro.Rows(LineaFP - 1).Item("DesBanco") = TextBox8.Text
            detFormaCobro.Rows(LineaFP - 1).Item("NumeroCheque") = TextBox11.Text
            detFormaCobro.Rows(LineaFP - 1).Item("CodBanco") = TextBox7.Tag
            detFormaCobro.Rows(LineaFP - 1).Item("Vencimiento") = TextBox13.Text
            detFormaCobro.Rows(LineaFP - 1).Item("Librador") = TextBox14.Text
            detFormaCobro.Rows(LineaFP - 1).Item("NumTarjeta") = TextBox15.Text
            detFormaCobro.Rows(LineaFP - 1).Item("CodTarjeta") = TextBox15.Tag
            detFormaCobro.Rows(LineaFP - 1).Item("DesTarjeta") = TextBox22.Text
            detFormaCobro.Rows(LineaFP - 1).Item("NumeroTarjeta") = TextBox16.Text
            detFormaCobro.Rows(LineaFP - 1).Item("TipCom") = TextBox26.Text
            detFormaCobro.Rows(LineaFP - 1).Item("CodTipCom") = TextBox26.Tag
            detFormaCobro.Rows(LineaFP - 1).Item("NroCredito") = TextBox28.Text
            detFormaCobro.Rows(LineaFP - 1).Item("DesDefinido") = TextBox29.Text
            ' Resetting both values returns the form to append mode, so the next call adds a new
            ' line instead of overwriting this one.
            LineaFP = 0
            EstadoFP = 0
        Else
            Dim row As DataRow
            ' Ultima fila de la pag
            i = detFormaCobro.Rows.Count + 1
            ' Creamos una fila vacia
            row = detFormaCobro.NewRow
            ' la cargamos con algunos datos
            row("Lin") = i
            ' La colocamos dentro de la coleccion
            detFormaCobro.Rows.Add(row)
            ' Rows(i − 1) is the row just added, because Rows.Add places it at the end.
            detFormaCobro.Rows(i - 1).Item("TipoCobro") = TextBox51.Text
            detFormaCobro.Rows(i - 1).Item("CodTipoCobro") = TextBox51.Tag
            detFormaCobro.Rows(i - 1).Item("DesCobro") = TextBox24.Text
            detFormaCobro.Rows(i - 1).Item("Moneda") = TextBox50.Text
            detFormaCobro.Rows(i - 1).Item("DesMoneda") = TextBox25.Text
            detFormaCobro.Rows(i - 1).Item("CodMoneda") = TextBox50.Tag
            detFormaCobro.Rows(i - 1).Item("Cotizacion1") = TxtMoneda5.Text
            detFormaCobro.Rows(i - 1).Item("Cotizacion2") = TxtMoneda6.Text 'cotizacion2
            detFormaCobro.Rows(i - 1).Item("Importe") = TxtMoneda4.Text
            detFormaCobro.Rows(i - 1).Item("ImpRecibo") = Importerecibo
            detFormaCobro.Rows(i - 1).Item("CantidadDecimales") = decimale
            detFormaCobro.Rows(i - 1).Item("ImporteMonedaPrincipal") = importeM
            detFormaCobro.Rows(i - 1).Item("DecimalMonedaPrincipal") = candecimalMonedaPrincipal
            detFormaCobro.Rows(i - 1).Item("NumBanco") = TextBox7.Text
            detFormaCobro.Rows(i - 1).Item("DesBanco") = TextBox8.Text
            detFormaCobro.Rows(i - 1).Item("NumeroCheque") = TextBox11.Text
            detFormaCobro.Rows(i - 1).Item("CodBanco") = TextBox7.Tag
            detFormaCobro.Rows(i - 1).Item("Vencimiento") = TextBox13.Text
            detFormaCobro.Rows(i - 1).Item("Librador") = TextBox14.Text
            detFormaCobro.Rows(i - 1).Item("NumTarjeta") = TextBox15.Text
            detFormaCobro.Rows(i - 1).Item("CodTarjeta") = TextBox15.Tag
            detFormaCobro.Rows(i - 1).Item("DesTarjeta") = TextBox22.Text
            detFormaCobro.Rows(i - 1).Item("NumeroTarjeta") = TextBox16.Text
            detFormaCobro.Rows(i - 1).Item("TipCom") = TextBox26.Text
            detFormaCobro.Rows(i - 1).Item("CodTipCom") = TextBox26.Tag
            detFormaCobro.Rows(i - 1).Item("NroCredito") = TextBox28.Text
            detFormaCobro.Rows(i - 1).Item("DesDefinido") = TextBox29.Text
        End If

    End Sub
    ''' <summary>
    ''' Defines which detFormaCobro columns dgformas displays, with their headers and widths.
    ''' </summary>
    Private Sub MakeStyleFormaCobro()
        Dim myGridTableStyle As New DataGridTableStyle
        ' The MappingName must equal the DataTable name for the grid to use this style. Only the
        ' columns added below appear, so codes, ImpRecibo, decimals and ImporteMonedaPrincipal
        ' stay hidden.
        myGridTableStyle.MappingName = "detFormaCobro"
        myGridTableStyle.AlternatingBackColor = Color.LightGray
        Dim myNewGridColumn As DataGridTextBoxColumn
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "Lin"
        myNewGridColumn.HeaderText = "Lin"
        myNewGridColumn.Width = 20
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "TipoCobro"
        myNewGridColumn.HeaderText = "F.C."
        myNewGridColumn.Width = 60
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "DesCobro"
        myNewGridColumn.HeaderText = "Forma de Cobro"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "Moneda"
        myNewGridColumn.HeaderText = "Moneda"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "DesMoneda"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "Cotizacion1"
        myNewGridColumn.HeaderText = "Cotizacion 1"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "Cotizacion2"
        myNewGridColumn.HeaderText = "Cotizacion 2"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "Importe"
        myNewGridColumn.HeaderText = "Importe"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "NumBanco"
        myNewGridColumn.HeaderText = "Banco"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "DesBanco"
        myNewGridColumn.HeaderText = "Descripcion"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "NumeroCheque"
        myNewGridColumn.HeaderText = "Numero de Cheque"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "Vencimiento"
        myNewGridColumn.HeaderText = "Vencimiento"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "Librador"
        myNewGridColumn.HeaderText = "Librador"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "NumTarjeta"
        myNewGridColumn.HeaderText = "Tarjeta"
        myNewGridColumn.Width = 60
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "DesTarjeta"
        myNewGridColumn.HeaderText = "Descripcion"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "NumeroTarjeta"
        myNewGridColumn.HeaderText = "Numero Tarjeta"
        myNewGridColumn.Width = 90
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "TipCom"
        myNewGridColumn.HeaderText = "Compte."
        myNewGridColumn.Width = 60
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "NroCredito"
        myNewGridColumn.HeaderText = "Número"
        myNewGridColumn.Width = 60
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myNewGridColumn = New DataGridTextBoxColumn
        myNewGridColumn.MappingName = "DesDefinido"
        myNewGridColumn.HeaderText = "Observación"
        myNewGridColumn.Width = 120
        myGridTableStyle.GridColumnStyles.Add(myNewGridColumn)
        myGridTableStyle.SelectionBackColor = Color.PaleGreen
        ' The grid itself accepts no edits. The edit path shown here is MakeDatasetFormaCobro with
        ' EstadoFP set to 2.
        dgformas.ReadOnly = True
        ' Clearing first lets this method run again, since the DataGrid rejects a second table
        ' style with the same MappingName.
        dgformas.TableStyles.Clear()
        dgformas.TableStyles.Add(myGridTableStyle)
    End Sub

#End Region
End Class
