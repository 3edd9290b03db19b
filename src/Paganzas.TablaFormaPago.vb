' Fills and displays two grids on the payment form: the invoices affected by a payment, and the
' payment-method lines. CargarFacturaAfectada reads the affected invoices, converts each amount to
' the receipt currency and binds the result to dgFacturas. crearTablaFormaPago defines the
' detFormaPago schema, which must exist before MakeDatasetFormaPago writes a line into it.
' MakeDatasetFormaPago either overwrites the line chosen for editing (EstadoFP = 2, LineaFP) or
' appends a new one, and cheque lines also refresh the affected invoices. MakeStyleFormaPago
' decides which columns dgformas shows, and MoverLineaDeb draws six line controls around a given
' control.
Imports System.Data.SqlClient

Partial Public Class Paganzas
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private Sub CargarFacturaAfectada()
        ' A new DataSet is created on every call, so the invoice table bound to dgFacturas is
        ' rebuilt from scratch rather than added to.
        myDataSet2 = New DataSet
        MakeTableFacturas()
        ' The reader is filtered by the text in TextBox1 and the company code, and the Finally
        ' block closes it even if a conversion inside the loop throws.
        Dim drFA As SqlDataReader = SentPaganzas.Paganzas_FacturaAfectada(TextBox1.Text, Principal.EmpCodigo)

        ' The entry controls are cleared before the first row so no values from earlier editing
        ' end up in the first stored invoice.
        limpiarFactura()
        Try
            Do While drFA.Read

                ' Each reader row is first placed in the entry controls and then stored from them;
                ' Text holds the visible numbers and Tag holds the codes.
                TextBox17.Text = drFA("NUMTIPOCOMPRO") 'tipocompra
                TextBox23.Text = drFA("DESCOMPROBANTE")
                TextBox18.Text = drFA("NUMCOMPRA") 'numcompra
                TextBox18.Tag = drFA("CODCOMPRA")
                TextBox20.Text = drFA("NUMMONEDADEB") 'moneda
                TextBox20.Tag = drFA("CODMONEDADEBITO")
                TextBox19.Text = drFA("NUMEROCUOTA") 'cuota
                TextBox19.Tag = 0


                TxtMoneda13.Text = drFA("IMPORTEDEBITO") 'importe
                TxtMoneda11.Text = drFA("COTIZACION1DEBITO")
                ' TxtMoneda, cotizacion al recibo
                TxtMoneda9.Text = drFA("IMPORTEDEBITO")

                ' When the debit currency code differs from the receipt currency code in
                ' TextBox6.Tag, the amount is converted as importe × debit rate ÷ receipt rate,
                ' rounded to cantdecimalRecibo; for example 100 at rate 40 with receipt rate 1 and
                ' 2 decimals gives 4000.00. When the codes match, the raw debit amount set above
                ' is kept.
                If TextBox20.Tag <> TextBox6.Tag Then
                    TxtMoneda9.Text = Math.Round(TxtMoneda13.Text * TxtMoneda11.Text / drFA("COTIZACIONRECIBO"), cantdecimalRecibo)
                End If
                TxtMoneda14.Text = drFA("IMPORTEDEBITO") 'deuda 


                ' Each amount control is passed its own current text through TextoSQL before the
                ' row is stored.
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)

                ' The filled controls are turned into a row and then cleared again, so each loop
                ' pass starts from blank controls.
                MakeDatasetFacturas()
                limpiarFactura()
            Loop

        Finally
            drFA.Close()
        End Try

        ' The style and the binding are applied after the loop, so a reader with no rows still
        ' leaves an empty, styled grid.
        MakeStyleFacturas()
        dgFacturas.DataSource = myDataSet2.tables("detFactura")

    End Sub

    'tipos de formas de pago
    '=================================================================
    Private Sub crearTablaFormaPago()
        ' Amounts and exchange rates are stored as String while codes and decimal counts are Long.
        ' The order in which columns are added differs from the order they are declared in, but
        ' the grid order comes from MakeStyleFormaPago.
        detFormaPago = New DataTable("detFormaPago")

        Dim ColLineaFormaPago As New DataColumn("Lin", GetType(Long))
        Dim ColTipoPago As New DataColumn("TipoPago", GetType(String))
        Dim ColDesPago As New DataColumn("DesPago", GetType(String))
        Dim ColCodTipoPago As New DataColumn("CodTipoPago", GetType(Long))
        Dim ColMoneda As New DataColumn("Moneda", GetType(String))
        Dim ColDesMoneda As New DataColumn("DesMoneda", GetType(String))
        Dim ColCodMoneda As New DataColumn("CodMoneda", GetType(Long))
        Dim ColImporte As New DataColumn("Importe", GetType(String))
        Dim ColimpRecibo As New DataColumn("ImpRecibo", GetType(String))
        Dim ColCotizacion1 As New DataColumn("Cotizacion1", GetType(String))
        Dim ColCotizacion2 As New DataColumn("Cotizacion2", GetType(String))
        Dim ColCantidadDecimales As New DataColumn("CantidadDecimales", GetType(Long))
        Dim ColImporteMonedaPrincipal As New DataColumn("ImporteMonedaPrincipal", GetType(String))
        Dim ColDecimalMonedaPrincipal As New DataColumn("DecimalMonedaPrincipal", GetType(String))
        Dim ColNumBanco As New DataColumn("NumBanco", GetType(String))
        Dim ColDesBanco As New DataColumn("DesBanco", GetType(String))
        Dim ColCodBanco As New DataColumn("CodBanco", GetType(Long))
        Dim ColNumeroCheque As New DataColumn("NumeroCheque", GetType(String))
        Dim ColVencimiento As New DataColumn("Vencimiento", GetType(String))
        Dim ColBeneficiario As New DataColumn("Beneficiario", GetType(String))

        detFormaPago.Columns.Add(ColLineaFormaPago)
        detFormaPago.Columns.Add(ColTipoPago)
        detFormaPago.Columns.Add(ColCodTipoPago)
        detFormaPago.Columns.Add(ColDesPago)

        detFormaPago.Columns.Add(ColMoneda)
        detFormaPago.Columns.Add(ColDesMoneda)
        detFormaPago.Columns.Add(ColCodMoneda)
        detFormaPago.Columns.Add(ColImporte)
        detFormaPago.Columns.Add(ColimpRecibo)
        detFormaPago.Columns.Add(ColCotizacion1)
        detFormaPago.Columns.Add(ColCotizacion2)
        detFormaPago.Columns.Add(ColCantidadDecimales)
        detFormaPago.Columns.Add(ColImporteMonedaPrincipal)
        detFormaPago.Columns.Add(ColDecimalMonedaPrincipal)
        detFormaPago.Columns.Add(ColNumBanco)
        detFormaPago.Columns.Add(ColDesBanco)
        detFormaPago.Columns.Add(ColNumeroCheque)
        detFormaPago.Columns.Add(ColCodBanco)
        detFormaPago.Columns.Add(ColVencimiento)
        detFormaPago.Columns.Add(ColBeneficiario)

    End Sub
    Private Sub MakeDatasetFormaPago()
        ' These controls are locked once a payment line is recorded; TextBox6.Tag and the rate in
        ' TxtMoneda25 feed the receipt-currency conversion.
        TextBox6.Enabled = False
        TxtMoneda25.Enabled = False
        TxtMoneda26.Enabled = False

        ' Empty text is replaced with 0 because CDbl of an empty string throws.
        If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
        If TextBox6.Text.Length = 0 Then TextBox6.Text = 0
        '*************************************************************************************
        '---calcula el importe del recibo-----------------------------
        Dim ImpRecibo As Decimal = Math.Round(CDbl(TxtMoneda4.Text) * CDbl(TxtMoneda5.Text) / CDbl(TxtMoneda25.Text), cantdecimalRecibo)
        '============cantidad de decimales de la moneda forma de pago===============
        Dim ValorDecimal As Long = DecimalMoneda(TextBox50.Tag)
        ' ImpRecibo above is importe × rate ÷ receipt rate, rounded to cantdecimalRecibo, while
        ' this value omits the division and uses the principal currency's decimals; for example
        ' importe 50, rate 40, receipt rate 2 gives ImpRecibo 1000 and ImporteMonPrincipal 2000.
        Dim ImporteMonPrincipal As Decimal = Math.Round(CDbl(TxtMoneda4.Text) * CDbl(TxtMoneda5.Text), candecimalMonedaPrincipal)

        ' The table is attached to myDataSet only once, because adding a table with the same name
        ' again would throw.
        If myDataSet.Tables.Contains("detFormaPago") = False Then
            myDataSet.Tables.Add(detFormaPago)
        End If

        ' EstadoFP = 2 marks edit mode, and LineaFP is the 1-based line being edited, so row
        ' LineaFP - 1 is overwritten in place.
        If EstadoFP = 2 Then
            detFormaPago.Rows(LineaFP - 1)("TipoPago") = TextBox51.Text
            detFormaPago.Rows(LineaFP - 1)("CodTipoPago") = TextBox51.Tag
            detFormaPago.Rows(LineaFP - 1)("DesPago") = TextBox24.Text
            detFormaPago.Rows(LineaFP - 1)("Moneda") = TextBox50.Text
            detFormaPago.Rows(LineaFP - 1)("DesMoneda") = TextBox25.Text
            detFormaPago.Rows(LineaFP - 1)("CodMoneda") = TextBox50.Tag
            detFormaPago.Rows(LineaFP - 1)("Cotizacion1") = TxtMoneda5.Text
            detFormaPago.Rows(LineaFP - 1)("Cotizacion2") = TxtMoneda6.Text
            detFormaPago.Rows(LineaFP - 1)("Importe") = TxtMoneda4.Text
            detFormaPago.Rows(LineaFP - 1)("ImpRecibo") = ImpRecibo
            detFormaPago.Rows(LineaFP - 1)("CantidadDecimales") = ValorDecimal
            detFormaPago.Rows(LineaFP - 1)("ImporteMonedaPrincipal") = ImporteMonPrincipal
            detFormaPago.Rows(LineaFP - 1)("DecimalMonedaPrincipal") = candecimalMonedaPrincipal
            detFormaPago.Rows(LineaFP - 1)("NumBanco") = TextBox7.Text
            detFormaPago.Rows(LineaFP - 1)("DesBanco") = TextBox8.Text
            detFormaPago.Rows(LineaFP - 1)("NumeroCheque") = TextBox11.Text
            detFormaPago.Rows(LineaFP - 1)("CodBanco") = TextBox7.Tag
            detFormaPago.Rows(LineaFP - 1)("Vencimiento") = TextBox13.Text
            detFormaPago.Rows(LineaFP - 1)("Beneficiario") = TextBox14.Text

            ' Both markers are reset so the next call appends a new line unless edit mode is set
            ' again.
            LineaFP = 0
            EstadoFP = 0
            If TextBox51.Text.Trim = "CHE" Then
                ' The debit code is looked up from the fields codigoBanco and NumeroCheque, not
                ' from the text boxes just written into the row.
                Dim codCompra As Long = Funcion.Descripcion_Tabla("CODDEBITO", "DEBITOS", "CODBANCO = " & codigoBanco & " AND NUMBOLETA", NumeroCheque, Principal.EmpCodigo)

                dtCompras = SentPaganzas.DatosFacturas(codCompra, Principal.EmpCodigo)
                For c As Integer = 0 To dtCompras.Rows.Count - 1
                    For i As Integer = 0 To detFactura.Rows.Count - 1
                        ' For each purchase tied to the cheque, at most one matching invoice line
                        ' is removed, because the inner loop exits after the first match.
                        If detFactura.Rows(i)("CODCOMPRA") = dtCompras.Rows(c)("CODCOMPRA") Then
                            detFactura.Rows(i).Delete()
                            Exit For
                        End If
                    Next
                Next

                ' Lin is renumbered 1..n after the removals so line numbers stay contiguous.
                For i As Integer = 0 To detFactura.Rows.Count - 1
                    detFactura.Rows(i)("Lin") = i + 1
                Next

                CargarFacturasAFectadas()
            End If
        Else
            ' The new line number is the row count plus one. The row is added before it is filled,
            ' and the later writes index it as LinF - 1, which depends on the new row being the
            ' last one.
            Dim LinF As Integer = detFormaPago.Rows.Count + 1
            Dim newRow As DataRow = detFormaPago.NewRow()
            newRow("Lin") = LinF
            detFormaPago.Rows.Add(newRow)
            detFormaPago.Rows(LinF - 1)("TipoPago") = TextBox51.Text
            detFormaPago.Rows(LinF - 1)("CodTipoPago") = TextBox51.Tag
            detFormaPago.Rows(LinF - 1)("DesPago") = TextBox24.Text
            detFormaPago.Rows(LinF - 1)("Moneda") = TextBox50.Text
            detFormaPago.Rows(LinF - 1)("DesMoneda") = TextBox25.Text
            detFormaPago.Rows(LinF - 1)("CodMoneda") = TextBox50.Tag
            detFormaPago.Rows(LinF - 1)("Cotizacion1") = TxtMoneda5.Text
            detFormaPago.Rows(LinF - 1)("Cotizacion2") = TxtMoneda6.Text
            detFormaPago.Rows(LinF - 1)("Importe") = TxtMoneda4.Text

            detFormaPago.Rows(LinF - 1)("ImpRecibo") = ImpRecibo
            detFormaPago.Rows(LinF - 1)("CantidadDecimales") = ValorDecimal
            detFormaPago.Rows(LinF - 1)("ImporteMonedaPrincipal") = ImporteMonPrincipal
            detFormaPago.Rows(LinF - 1)("DecimalMonedaPrincipal") = candecimalMonedaPrincipal
            detFormaPago.Rows(LinF - 1)("NumBanco") = TextBox7.Text
            detFormaPago.Rows(LinF - 1)("DesBanco") = TextBox8.Text
            detFormaPago.Rows(LinF - 1)("NumeroCheque") = TextBox11.Text
            detFormaPago.Rows(LinF - 1)("CodBanco") = TextBox7.Tag
            detFormaPago.Rows(LinF - 1)("Vencimiento") = TextBox13.Text
            detFormaPago.Rows(LinF - 1)("Beneficiario") = TextBox14.Text
            ' Only cheque lines ("CHE") reload the affected invoices; other payment types leave
            ' the invoice grid as it is.
            If TextBox51.Text.Trim = "CHE" Then
                CargarFacturasAFectadas()
            End If
        End If


    End Sub
    ''' <summary>
    ''' Only the columns listed here are shown. Codes, ImpRecibo, decimal counts and
    ''' ImporteMonedaPrincipal remain in the table but stay hidden, and DesMoneda gets no header
    ''' text.
    ''' </summary>
    Private Sub MakeStyleFormaPago()

        Dim TableStyle As DataGridTableStyle
        Dim ColumnStyle As DataGridTextBoxColumn

        ' Create a new DataGridTableStyle and set the MappingName
        ' to the table to draw data from. 
        TableStyle = New DataGridTableStyle
        TableStyle.MappingName = "detFormaPago"

        ' Set other properties.
        TableStyle.AlternatingBackColor = Color.LightGray


        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Lin"
        ColumnStyle.HeaderText = "Lin"
        ColumnStyle.Width = 20
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "TipoPago"
        ColumnStyle.HeaderText = "F.C."
        ColumnStyle.Width = 60
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "DesPago"
        ColumnStyle.HeaderText = "Forma de Pago"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Moneda"
        ColumnStyle.HeaderText = "Moneda"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "DesMoneda"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Cotizacion1"
        ColumnStyle.HeaderText = "Cotizacion 1"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Cotizacion2"
        ColumnStyle.HeaderText = "Cotizacion 2"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Importe"
        ColumnStyle.HeaderText = "Importe"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "NumBanco"
        ColumnStyle.HeaderText = "Banco"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "DesBanco"
        ColumnStyle.HeaderText = "Descripcion"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "NumeroCheque"
        ColumnStyle.HeaderText = "Numero de Cheque"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Vencimiento"
        ColumnStyle.HeaderText = "Vencimiento"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Beneficiario"
        ColumnStyle.HeaderText = "Beneficiario"
        ColumnStyle.Width = 90
        TableStyle.GridColumnStyles.Add(ColumnStyle)

        TableStyle.SelectionBackColor = Color.PaleGreen
        ' Existing styles are cleared before adding this one, because adding a second style with
        ' the same MappingName throws.
        dgformas.ReadOnly = True
        '==========SI LA TABLA TIENE OTRO ESTILO SE LIMPIA=====
        dgformas.TableStyles.Clear()

        ' Add the DataGridTableStyle instances to 
        ' the GridTableStylesCollection of the DataGrid.
        dgformas.TableStyles.Add(TableStyle)

    End Sub

    ''' <summary>
    ''' Objeto is late-bound, so any control that has Location, Width and Height can be passed. Its
    ''' bounds are recalculated even when Mostrar is False. For a control at (100,50) with width 80
    ''' and height 20, linea11 goes to (98,25) at 3×45, Linea12 to (98,69) at 84×3, and linea13 to
    ''' (179,48) at 3×22.
    ''' </summary>
    Sub MoverLineaDeb(ByVal Objeto As Object, ByVal Mostrar As Boolean)
        linea11.BringToFront()
        Linea12.BringToFront()
        linea13.BringToFront()
        linea14.BringToFront()
        linea15.BringToFront()
        linea16.BringToFront()

        linea11.Visible = Mostrar
        Linea12.Visible = Mostrar
        linea13.Visible = Mostrar
        linea14.Visible = Mostrar
        linea15.Visible = Mostrar
        linea16.Visible = Mostrar


        ' The six lines form an outline around the control. The vertical lines start 25 pixels
        ' above it, and linea15 and linea16 leave a gap near the top-right corner.
        linea11.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, 3, 45)
        Linea12.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y + 19, Objeto.Width + 4, 3)
        linea13.SetBounds(Objeto.Location.X + Objeto.Width - 1, Objeto.Location.Y - 2, 3, Objeto.Height + 2)
        linea14.SetBounds(Objeto.Location.X + Objeto.Width - 16, Objeto.Location.Y - 2, 15, 3)
        linea15.SetBounds(Objeto.Location.X + Objeto.Width - 18, Objeto.Location.Y - 25, 3, 25)
        linea16.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, Objeto.Width - 16, 3)

    End Sub
#End Region

End Class
