' Loads a collection receipt's payment methods, and the invoices and promissory notes it affects,
' into in-memory tables shown in two DataGrids; the receipt is identified by TextBox1.Text and
' EmpCodigo. Each reader row is first copied into the form's entry controls. A builder method then
' reads those controls back into a DataRow, and the controls are cleared, so the controls act as
' the staging area for every line. Payment lines go to detFormaCobro inside myDataSet, while
' invoices and notes share detFactura inside myDataSet2. Each table must exist before its loop
' runs, and grid styling and binding come last.
#Region " Imports "
Imports System
#End Region

Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the payment-method grid from the database: each reader row passes through the entry
    ''' controls into MakeDatasetFormaCobro, and the grid is styled and bound in Finally even if
    ''' reading throws. If the query returns no rows, the table is never attached to myDataSet,
    ''' because only MakeDatasetFormaCobro adds it, so the grid receives Nothing as its source.
    ''' </summary>
    Public Sub CargarFormadePago()
        ' A new DataSet per load drops the previous load's table, so detFormaCobro is attached
        ' again by the first MakeDatasetFormaCobro call.
        myDataSet = New DataSet
        Dim Datos As SqlClient.SqlDataReader
        Datos = SentCobranzas.Cobranzas_FormaCobro(TextBox1.Text, EmpCodigo)

        ' The table must exist before the first MakeDatasetFormaCobro call writes into
        ' detFormaCobro; limpiarFP then empties the entry controls so earlier values do not reach
        ' the first row.
        crearTablaFormaCobro()
        limpiarFP()

        Try
            While Datos.Read
                TextBox51.Text = Datos("NUMFORCOBRO")
                TextBox51.Tag = Datos("CODFORCOBRO")
                TextBox24.Text = Datos("DESFORCOBRO")
                TextBox50.Text = Datos("NUMMONEDA")
                TextBox50.Tag = Datos("CODMONEDA")
                TextBox25.Text = Datos("DESMONEDA")
                TxtMoneda5.Text = Datos("COTIZACION1")
                TxtMoneda6.Text = Datos("COTIZACION2")
                TxtMoneda4.Text = Datos("IMPORTECOBRO")
                ' Formatting happens here, before MakeDatasetFormaCobro reads these three controls
                ' and converts them with CDbl.
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)
                TxtMoneda4.TextoText(TxtMoneda4.Text)
                ' Bank, cheque and card fields are not filled from the reader, so each loaded row
                ' gets whatever limpiarFP left in those controls.
                MakeDatasetFormaCobro()
                limpiarFP()
            End While
        Finally
            ' Closing in Finally releases the reader even when a column lookup or a conversion
            ' throws inside the loop.
            Datos.Close()
            MakeStyleFormaCobro()
            ' Bound after the style is registered, so the style mapped to detFormaCobro applies to
            ' this table.
            dgformas.DataSource = (myDataSet.tables("detFormaCobro"))
        End Try
    End Sub
    ''' <summary>
    ''' Loads the invoices affected by the receipt into a new detFactura table in myDataSet2, then
    ''' adds its promissory notes to the same table through CargarPagareAfectado. Only after both
    ''' are loaded does it style and bind dgFacturas. TextBox19.Tag is 0 for invoices and the note
    ''' code for notes, which tells the two kinds apart in the shared table.
    ''' </summary>
    Private Sub CargarFacturaAfectada()
        myDataSet2 = New DataSet
        ' MakeTableFacturas must run before any MakeDatasetFacturas call in either loop.
        MakeTableFacturas()

        Dim Datos As SqlClient.SqlDataReader
        Datos = SentCobranzas.Cobranzas_FacturaAfectada(TextBox1.Text, EmpCodigo)
        limpiarFactura()

        Try
            While Datos.Read
                TextBox17.Text = Datos("NUMTIPOCOMPRO")
                TextBox23.Text = Datos("DESCOMPROBANTE")
                TextBox18.Text = Datos("NUMVENTA")
                TextBox18.Tag = Datos("CODVENTA")
                TextBox20.Text = Datos("NUMMONEDADEB")
                TextBox20.Tag = Datos("CODMONEDADEBITO")
                TextBox19.Text = Datos("CODNUMEROCUOTA")
                TextBox19.Tag = (0)
                TxtMoneda13.Text = Datos("IMPORTEDEBITO")
                TxtMoneda11.Text = Datos("COTIZACION1DEBITO")
                ' TxtMoneda9 starts as the debit amount in its own currency and is replaced below
                ' only when the currencies differ.
                TxtMoneda9.Text = Datos("IMPORTEDEBITO")

                Dim cifra As Decimal
                Dim XC As Decimal
                ' The Tags are compared as Object, so the conversion runs when the debit currency
                ' code differs from the one in TextBox6.Tag. Example: 100 at COTIZACION1DEBITO
                ' 7300 with COTIZACIONRECIBO 1 gives 100 * 7300 / 1 = 730000, rounded to
                ' cantdecimalRecibo places; with equal codes TxtMoneda9 keeps 100.
                If TextBox20.Tag <> TextBox6.Tag Then
                    cifra = TxtMoneda13.Text
                    XC = TxtMoneda11.Text
                    TxtMoneda9.Text = System.Math.Round((cifra * XC) / Datos("COTIZACIONRECIBO"), cantdecimalRecibo)
                End If

                TxtMoneda14.Text = Datos("IMPORTEDEBITO")
                ' The arithmetic above reads the raw reader texts, so TextoSQL is applied only
                ' afterwards, just before MakeDatasetFacturas reads the controls.
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                MakeDatasetFacturas()
                limpiarFactura()
            End While
        Finally
            Datos.Close()
        End Try
        ' Called outside the Try, so notes are added only after the invoice loop ended without an
        ' exception. It relies on the detFactura table created above and on myDataSet2 not being
        ' recreated.
        CargarPagareAfectado()

        ' Styling and binding wait until both invoices and notes are in detFactura.
        MakeStyleFacturas()
        dgFacturas.DataSource = (myDataSet2.tables("detFactura"))
    End Sub
    ''' <summary>
    ''' Follows the invoice loop's flow for promissory notes, keeping the note code in both
    ''' TextBox18.Tag and TextBox19.Tag. It appends into the detFactura table prepared by
    ''' CargarFacturaAfectada, so it depends on MakeTableFacturas having run first.
    ''' </summary>
    Private Sub CargarPagareAfectado()
        Dim Datos As SqlClient.SqlDataReader
        Datos = SentCobranzas.Cobranzas_PagareAfectado(TextBox1.Text, EmpCodigo)
        limpiarFactura()

        Try
            While Datos.Read
                TextBox17.Text = Datos("NUMTIPOCOMPRO")
                TextBox23.Text = Datos("DESCOMPROBANTE")
                TextBox18.Text = Datos("NUMPAGARE")
                TextBox18.Tag = Datos("CODPAGARE")
                TextBox20.Text = Datos("NUMMONEDADEB")
                TextBox20.Tag = Datos("CODMONEDADEBITO")
                TextBox19.Text = Datos("CODNUMEROCUOTA")
                TextBox19.Tag = Datos("CODPAGARE")
                TxtMoneda13.Text = Datos("IMPORTEPAGARE")
                TxtMoneda11.Text = Datos("COTIZACION1DEBITO")
                TxtMoneda14.Text = Datos("IMPORTEPAGARE")
                TxtMoneda9.Text = Datos("IMPORTEPAGARE")

                If TextBox20.Tag <> TextBox6.Tag Then
                    ' Same conversion as for invoices but through Double: for example 250 * 7300 /
                    ' 1 = 1825000, rounded to cantdecimalRecibo places and assigned back as text.
                    TxtMoneda9.Text = System.Math.Round((CDbl(TxtMoneda13.Text) * CDbl(TxtMoneda11.Text)) / Datos("COTIZACIONRECIBO"), cantdecimalRecibo)
                End If

                TxtMoneda11.TextoSQL(TxtMoneda11.Text)
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                TxtMoneda9.TextoSQL(TxtMoneda9.Text)
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                MakeDatasetFacturas()
                limpiarFactura()
            End While
        Finally
            Datos.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates the payment-line table with 28 typed columns, detached from any DataSet;
    ''' MakeDatasetFormaCobro attaches it on first use. Rows are addressed by the column-name
    ''' strings, which do not always match the local variable names, so a rename must change those
    ''' strings and the grid mapping names together.
    ''' </summary>
    Private Sub crearTablaFormaCobro()
        detFormaCobro = New DataTable("detFormaCobro")
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim NumFormaCobro As DataColumn = New DataColumn("TipoCobro", GetType(System.String))
        Dim CodTip As DataColumn = New DataColumn("CodTipoCobro", GetType(System.Int64))
        Dim DesFormaCobro As DataColumn = New DataColumn("DesCobro", GetType(System.String))
        Dim Moneda As DataColumn = New DataColumn("Moneda", GetType(System.String))
        Dim DesMoneda As DataColumn = New DataColumn("DesMoneda", GetType(System.String))
        Dim CodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Importe As DataColumn = New DataColumn("Importe", GetType(System.Decimal))
        Dim ImpRecibo As DataColumn = New DataColumn("ImpRecibo", GetType(System.Decimal))
        Dim Cotizacion1 As DataColumn = New DataColumn("Cotizacion1", GetType(System.Decimal))
        Dim Cotizacion2 As DataColumn = New DataColumn("Cotizacion2", GetType(System.Decimal))
        Dim CantDecimal As DataColumn = New DataColumn("CantidadDecimales", GetType(System.Int64))
        Dim ImportePrinc As DataColumn = New DataColumn("ImporteMonedaPrincipal", GetType(System.Decimal))
        Dim DecimalPrinc As DataColumn = New DataColumn("DecimalMonedaPrincipal", GetType(System.Decimal))
        Dim NumBan As DataColumn = New DataColumn("NumBanco", GetType(System.String))
        Dim DesBan As DataColumn = New DataColumn("DesBanco", GetType(System.String))
        Dim CodBan As DataColumn = New DataColumn("CodBanco", GetType(System.Int64))
        Dim NumCheque As DataColumn = New DataColumn("NumeroCheque", GetType(System.String))
        Dim Vencimiento As DataColumn = New DataColumn("Vencimiento", GetType(System.String))
        Dim Librador As DataColumn = New DataColumn("Librador", GetType(System.String))
        Dim NumTarjeta As DataColumn = New DataColumn("NumTarjeta", GetType(System.String))
        Dim CodTarjeta As DataColumn = New DataColumn("CodTarjeta", GetType(System.Int64))
        Dim DesTarjeta As DataColumn = New DataColumn("DesTarjeta", GetType(System.String))
        Dim NumCuenta As DataColumn = New DataColumn("NumeroTarjeta", GetType(System.String))
        Dim también As DataColumn = New DataColumn("TipCom", GetType(System.String))
        Dim CodTarde As DataColumn = New DataColumn("CodTipCom", GetType(System.Int64))
        Dim Nrocredito As DataColumn = New DataColumn("NroCredito", GetType(System.String))
        Dim Observación As DataColumn = New DataColumn("DesDefinido", GetType(System.String))

        ' Add order sets the column ordinals and differs from the declaration order (NumeroCheque
        ' before CodBanco, DesTarjeta before CodTarjeta). This matters only to code that reads
        ' columns by position.
        detFormaCobro.Columns.Add(Lin)
        detFormaCobro.Columns.Add(NumFormaCobro)
        detFormaCobro.Columns.Add(CodTip)
        detFormaCobro.Columns.Add(DesFormaCobro)
        detFormaCobro.Columns.Add(Moneda)
        detFormaCobro.Columns.Add(DesMoneda)
        detFormaCobro.Columns.Add(CodMoneda)
        detFormaCobro.Columns.Add(Importe)
        detFormaCobro.Columns.Add(ImpRecibo)
        detFormaCobro.Columns.Add(Cotizacion1)
        detFormaCobro.Columns.Add(Cotizacion2)
        detFormaCobro.Columns.Add(CantDecimal)
        detFormaCobro.Columns.Add(ImportePrinc)
        detFormaCobro.Columns.Add(DecimalPrinc)
        detFormaCobro.Columns.Add(NumBan)
        detFormaCobro.Columns.Add(DesBan)
        detFormaCobro.Columns.Add(NumCheque)
        detFormaCobro.Columns.Add(CodBan)
        detFormaCobro.Columns.Add(Vencimiento)
        detFormaCobro.Columns.Add(Librador)
        detFormaCobro.Columns.Add(NumTarjeta)
        detFormaCobro.Columns.Add(DesTarjeta)
        detFormaCobro.Columns.Add(CodTarjeta)
        detFormaCobro.Columns.Add(NumCuenta)
        detFormaCobro.Columns.Add(también)
        detFormaCobro.Columns.Add(CodTarde)
        detFormaCobro.Columns.Add(Nrocredito)
        detFormaCobro.Columns.Add(Observación)

    End Sub
    ''' <summary>
    ''' Turns the current contents of the entry controls into one payment line, either overwriting
    ''' the line selected for editing or appending a new numbered one. Both branches write the same
    ''' 27 fields, every column except Lin.
    ''' </summary>
    Private Sub MakeDatasetFormaCobro()
        ' Once a line has been built these controls can no longer be edited; TxtMoneda25 is the
        ' divisor used for the receipt amount below.
        TextBox6.Enabled = False
        TxtMoneda25.Enabled = False
        TxtMoneda26.Enabled = False
        ' An empty amount becomes 0 so the CDbl calls below receive a number.
        If TxtMoneda4.Text.Length = 0 Then
            TxtMoneda4.Text = (0)
        End If

        If TextBox6.Text.Length = 0 Then
            TextBox6.Text = (0)
        End If

        Dim ImpRec As Decimal
        ' Receipt amount = amount * Cotizacion1 / TxtMoneda25, rounded to cantdecimalRecibo
        ' places; for example 50 * 7300 / 7300 = 50.
        ImpRec = System.Math.Round(CDbl(TxtMoneda4.Text) * CDbl(TxtMoneda5.Text) / CDbl(TxtMoneda25.Text), cantdecimalRecibo)

        Dim CantDecimal As Long
        ' Decimal places for the line's own currency, looked up from the currency code held in
        ' TextBox50.Tag.
        CantDecimal = DecimalMoneda(TextBox50.Tag)

        Dim ImpPrinc As Decimal
        ' Main-currency amount = amount * Cotizacion1, rounded to candecimalMonedaPrincipal
        ' places; for example 50 * 7300 = 365000.
        ImpPrinc = System.Math.Round(CDbl(TxtMoneda4.Text) * CDbl(TxtMoneda5.Text), candecimalMonedaPrincipal)

        ' The table is attached here; because CargarFormadePago creates a new DataSet, the first
        ' row of each load adds it.
        If myDataSet.Tables.Contains("detFormaCobro") = False Then
             myDataSet.Tables.Add(detFormaCobro)
        End If

        ' EstadoFP = 2 means a line is being edited: LineaFP holds that line's 1-based Lin, so row
        ' LineaFP - 1 is overwritten in place.
        If EstadoFP = 2 Then
            detFormaCobro.Rows(LineaFP - 1)("TipoCobro") = TextBox51.Text
            detFormaCobro.Rows(LineaFP - 1)("CodTipoCobro") = TextBox51.Tag
            detFormaCobro.Rows(LineaFP - 1)("DesCobro") = TextBox24.Text
            detFormaCobro.Rows(LineaFP - 1)("Moneda") = TextBox50.Text
            detFormaCobro.Rows(LineaFP - 1)("DesMoneda") = TextBox25.Text
            detFormaCobro.Rows(LineaFP - 1)("CodMoneda") = TextBox50.Tag
            ' Text goes into Decimal columns and is converted on assignment, so these controls
            ' must hold numeric text.
            detFormaCobro.Rows(LineaFP - 1)("Cotizacion1") = TxtMoneda5.Text
            detFormaCobro.Rows(LineaFP - 1)("Cotizacion2") = TxtMoneda6.Text
            detFormaCobro.Rows(LineaFP - 1)("Importe") = TxtMoneda4.Text
            detFormaCobro.Rows(LineaFP - 1)("ImpRecibo") = ImpRec
            detFormaCobro.Rows(LineaFP - 1)("CantidadDecimales") = CantDecimal
            detFormaCobro.Rows(LineaFP - 1)("ImporteMonedaPrincipal") = ImpPrinc
            detFormaCobro.Rows(LineaFP - 1)("DecimalMonedaPrincipal") = candecimalMonedaPrincipal

            detFormaCobro.Rows(LineaFP - 1)("NumBanco") = TextBox7.Text
            detFormaCobro.Rows(LineaFP - 1)("DesBanco") = TextBox8.Text
            detFormaCobro.Rows(LineaFP - 1)("NumeroCheque") = TextBox11.Text
            detFormaCobro.Rows(LineaFP - 1)("CodBanco") = TextBox7.Tag
            detFormaCobro.Rows(LineaFP - 1)("Vencimiento") = TextBox13.Text
            detFormaCobro.Rows(LineaFP - 1)("Librador") = TextBox14.Text
            detFormaCobro.Rows(LineaFP - 1)("NumTarjeta") = TextBox15.Text
            detFormaCobro.Rows(LineaFP - 1)("CodTarjeta") = TextBox15.Tag
            detFormaCobro.Rows(LineaFP - 1)("DesTarjeta") = TextBox22.Text
            detFormaCobro.Rows(LineaFP - 1)("NumeroTarjeta") = TextBox16.Text
            detFormaCobro.Rows(LineaFP - 1)("TipCom") = TextBox26.Text
            detFormaCobro.Rows(LineaFP - 1)("CodTipCom") = TextBox26.Tag
            detFormaCobro.Rows(LineaFP - 1)("NroCredito") = TextBox28.Text
            detFormaCobro.Rows(LineaFP - 1)("DesDefinido") = TextBox29.Text
            ' Resetting both markers makes the next call append instead of overwriting the same
            ' row again.
            LineaFP = 0
            EstadoFP = 0
        Else

            Dim Fila As DataRow
            Dim valor As Integer
            ' Lin is the row count plus one, so with 3 rows the new line gets Lin 4 at index 3;
            ' numbering matches position as long as lines are only appended.
            valor = detFormaCobro.Rows.Count + 1

            Fila = detFormaCobro.NewRow
            Fila("Lin") = valor
            ' The row is added before its fields are set, so the assignments below reach it
            ' through index valor - 1.
            detFormaCobro.Rows.Add(Fila)

            detFormaCobro.Rows(valor - 1)("TipoCobro") = TextBox51.Text
            detFormaCobro.Rows(valor - 1)("CodTipoCobro") = TextBox51.Tag
            detFormaCobro.Rows(valor - 1)("DesCobro") = TextBox24.Text
            detFormaCobro.Rows(valor - 1)("Moneda") = TextBox50.Text
            detFormaCobro.Rows(valor - 1)("DesMoneda") = TextBox25.Text
            detFormaCobro.Rows(valor - 1)("CodMoneda") = TextBox50.Tag
            detFormaCobro.Rows(valor - 1)("Cotizacion1") = TxtMoneda5.Text
            detFormaCobro.Rows(valor - 1)("Cotizacion2") = TxtMoneda6.Text
            detFormaCobro.Rows(valor - 1)("Importe") = TxtMoneda4.Text
            detFormaCobro.Rows(valor - 1)("ImpRecibo") = ImpRec
            detFormaCobro.Rows(valor - 1)("CantidadDecimales") = CantDecimal
            detFormaCobro.Rows(valor - 1)("ImporteMonedaPrincipal") = ImpPrinc
            detFormaCobro.Rows(valor - 1)("DecimalMonedaPrincipal") = candecimalMonedaPrincipal

            detFormaCobro.Rows(valor - 1)("NumBanco") = TextBox7.Text
            detFormaCobro.Rows(valor - 1)("DesBanco") = TextBox8.Text
            detFormaCobro.Rows(valor - 1)("NumeroCheque") = TextBox11.Text
            detFormaCobro.Rows(valor - 1)("CodBanco") = TextBox7.Tag
            detFormaCobro.Rows(valor - 1)("Vencimiento") = TextBox13.Text
            detFormaCobro.Rows(valor - 1)("Librador") = TextBox14.Text
            detFormaCobro.Rows(valor - 1)("NumTarjeta") = TextBox15.Text
            detFormaCobro.Rows(valor - 1)("CodTarjeta") = TextBox15.Tag
            detFormaCobro.Rows(valor - 1)("DesTarjeta") = TextBox22.Text
            detFormaCobro.Rows(valor - 1)("NumeroTarjeta") = TextBox16.Text
            detFormaCobro.Rows(valor - 1)("TipCom") = TextBox26.Text
            detFormaCobro.Rows(valor - 1)("CodTipCom") = TextBox26.Tag
            detFormaCobro.Rows(valor - 1)("NroCredito") = TextBox28.Text
            detFormaCobro.Rows(valor - 1)("DesDefinido") = TextBox29.Text
        End If
    End Sub

    ''' <summary>
    ''' Builds the DataGrid look for payment lines; the style's MappingName must equal the table
    ''' name detFormaCobro for the grid to apply it. Only styled columns are shown, so the code
    ''' columns, ImpRecibo, the decimal counts and the main-currency amount stay in the table but
    ''' are hidden.
    ''' </summary>
    Private Sub MakeStyleFormaCobro()
        Dim Ts1 As New DataGridTableStyle
        Ts1.MappingName = "detFormaCobro"
        Ts1.AlternatingBackColor = Color.LightGray


        Dim ColLin As New DataGridTextBoxColumn
        With ColLin
            .MappingName = "Lin"
            .HeaderText = "Lin"
            .Width = 20
        End With
        Ts1.GridColumnStyles.Add(ColLin)

        Dim ColTipoCobro As New DataGridTextBoxColumn
        With ColTipoCobro
            .MappingName = "TipoCobro"
            .HeaderText = "F.C."
            .Width = 60
        End With
        Ts1.GridColumnStyles.Add(ColTipoCobro)


        Dim ColDesCobro As New DataGridTextBoxColumn
        With ColDesCobro
            .MappingName = "DesCobro"
            .HeaderText = "Forma de Cobro"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColDesCobro)

        Dim ColMoneda As New DataGridTextBoxColumn
        With ColMoneda
            .MappingName = "Moneda"
            .HeaderText = "Moneda"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColMoneda)

        ' DesMoneda sits next to Moneda without header text of its own.
        Dim ColDesMoneda As New DataGridTextBoxColumn
        With ColDesMoneda
            .MappingName = "DesMoneda"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColDesMoneda)

        Dim ColCotizacion1 As New DataGridTextBoxColumn
        With ColCotizacion1
            .MappingName = "Cotizacion1"
            .HeaderText = "Cotizacion 1"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColCotizacion1)

        Dim ColCotizacion2 As New DataGridTextBoxColumn
        With ColCotizacion2
            .MappingName = "Cotizacion2"
            .HeaderText = "Cotizacion 2"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColCotizacion2)

        Dim ColImporte As New DataGridTextBoxColumn
        With ColImporte
            .MappingName = "Importe"
            .HeaderText = "Importe"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColImporte)


        Dim ColNumBanco As New DataGridTextBoxColumn
        With ColNumBanco
            .MappingName = "NumBanco"
            .HeaderText = "Banco"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColNumBanco)

        Dim ColDesBanco As New DataGridTextBoxColumn
        With ColDesBanco
            .MappingName = "DesBanco"
            .HeaderText = "Descripcion"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColDesBanco)

        Dim ColNumeroCheque As New DataGridTextBoxColumn
        With ColNumeroCheque
            .MappingName = "NumeroCheque"
            .HeaderText = "Numero de Cheque"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColNumeroCheque)

        Dim ColVencimiento As New DataGridTextBoxColumn
        With ColVencimiento
            .MappingName = "Vencimiento"
            .HeaderText = "Vencimiento"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColVencimiento)

        Dim ColLibrador As New DataGridTextBoxColumn
        With ColLibrador
            .MappingName = "Librador"
            .HeaderText = "Librador"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColLibrador)

        Dim ColNumTarjeta As New DataGridTextBoxColumn
        With ColNumTarjeta
            .MappingName = "NumTarjeta"
            .HeaderText = "Tarjeta"
            .Width = 60
        End With
        Ts1.GridColumnStyles.Add(ColNumTarjeta)


        Dim ColDesTarjeta As New DataGridTextBoxColumn
        With ColDesTarjeta
            .MappingName = "DesTarjeta"
            .HeaderText = "Descripcion"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColDesTarjeta)


        Dim ColNumeroTarjeta As New DataGridTextBoxColumn
        With ColNumeroTarjeta
            .MappingName = "NumeroTarjeta"
            .HeaderText = "Numero Tarjeta"
            .Width = 90
        End With
        Ts1.GridColumnStyles.Add(ColNumeroTarjeta)


        Dim ColTipCom As New DataGridTextBoxColumn
        With ColTipCom
            .MappingName = "TipCom"
            .HeaderText = "Compte."
            .Width = 60
        End With
        Ts1.GridColumnStyles.Add(ColTipCom)

        Dim ColNroCredito As New DataGridTextBoxColumn
        With ColNroCredito
            .MappingName = "NroCredito"
            .HeaderText = "Número"
            .Width = 60
        End With
        Ts1.GridColumnStyles.Add(ColNroCredito)

        Dim ColDesDefinido As New DataGridTextBoxColumn
        With ColDesDefinido
            .MappingName = "DesDefinido"
            .HeaderText = "Observación"
            .Width = 120
        End With
        Ts1.GridColumnStyles.Add(ColDesDefinido)

        Ts1.SelectionBackColor = Color.PaleGreen
        ' With the grid read-only, lines change only through the entry controls and
        ' MakeDatasetFormaCobro.
        Me.dgformas.ReadOnly = True
        ' Clearing first matters because this runs on every load, and the grid does not accept two
        ' table styles with the same mapping name.
        Me.dgformas.TableStyles.Clear()
        Me.dgformas.TableStyles.Add(Ts1)
    End Sub


End Class
