' Handles the payment-method entry and the debit-invoice list of the customer collection form. The
' code typed in TextBox51 decides which group of payment fields verificaformapago shows. Per-field
' KeyPress, Validated and GotFocus handlers move Enter from box to box, open a lookup on '*', and
' check typed codes against the BANCO and TIPOTARJETA tables, keeping the resolved id in each
' box's Tag. SaldoRecibo recomputes the part of the receipt not yet covered by detFormaCobro rows.
' MakeTableFacturas must run before MakeDatasetFacturas, which appends or overwrites detFactura
' rows from the debit panel, and MakeStyleFacturas sets how dgFacturas shows them; EstadoFP 2
' keeps existing field contents and EstadoFactura 2 overwrites a row instead of adding one.
Imports System.Data.SqlClient
Imports Stock.Funcion
Imports System.Math
Imports WinPopup.WinPopup
Imports System.Drawing.Color
Imports System.Drawing.Printing


Partial Public Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the payment-type code in TextBox51, where a letter code and a digit code select the
    ''' same group: CHE or 2 the cheque fields, TAR or 4 the Tarjeta fields, NC or 3 the Compte
    ''' fields, EFE or 1 straight to cmdGrabar2, and anything else the observation box. When
    ''' EstadoFP is 2 a group is only made visible with its current contents; otherwise its limpiar
    ''' routine resets it first.
    ''' </summary>
    Private Sub verificaformapago()
        Dim itm = TextBox51.Text.Trim
        If itm = "CHE" Then
            ' Keeps whatever is already typed in the cheque fields and only makes them and their
            ' labels visible again.
            If EstadoFP = 2 Then
                TextBox7.Visible = True
                TextBox8.Visible = True
                TextBox11.Visible = True
                TextBox13.Visible = True
                TextBox14.Visible = True
                Label60.Visible = True
                Label61.Visible = True
                Label63.Visible = True
                Label64.Visible = True
                TextBox7.Focus()
            Else
                ' Fresh entry: clears the cheque fields, then defaults TextBox13 to the value from
                ' funFecha and TextBox14 to the text of Label10.
                limpiarChe()
                TextBox7.Focus()
                TextBox13.Text = funFecha()
                TextBox14.Text = Label10.Text
            End If
        ElseIf itm = "TAR" Then
            If EstadoFP = 2 Then
                TextBox15.Visible = True
                TextBox16.Visible = True
                TextBox22.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Label17.Text = "Tarjeta"
                Label18.Text = "Número Tarjeta"
                TextBox15.Focus()
            Else
                limpiarTarjeta()
                TextBox15.Focus()
            End If
        ElseIf itm = "NC" Then
            If EstadoFP = 2 Then
                TextBox26.Visible = True
                TextBox27.Visible = True
                TextBox28.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Label17.Text = "Compte"
                Label18.Text = "Número"
                TextBox26.Focus()
            Else
                limpiarNC()
                TextBox26.Focus()
            End If
        ElseIf itm = "EFE" Then
            ' This type needs no extra fields, so entry skips ahead to saving.
            cmdGrabar2.Focus()
            Exit Sub
        ElseIf itm = "2" Then
            If EstadoFP = 2 Then
                TextBox7.Visible = True
                TextBox8.Visible = True
                TextBox11.Visible = True
                TextBox13.Visible = True
                TextBox14.Visible = True
                Label60.Visible = True
                Label61.Visible = True
                Label63.Visible = True
                Label64.Visible = True
                TextBox7.Focus()
            Else
                limpiarChe()
                TextBox7.Focus()
                TextBox13.Text = funFecha()
                TextBox14.Text = Label10.Text
            End If
        ElseIf itm = "4" Then
            If EstadoFP = 2 Then
                TextBox15.Visible = True
                TextBox16.Visible = True
                TextBox22.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Label17.Text = "Tarjeta"
                Label18.Text = "Número Tarjeta"
                TextBox15.Focus()
            Else
                limpiarTarjeta()
                TextBox15.Focus()
            End If
        ElseIf itm = "3" Then
            If EstadoFP = 2 Then
                TextBox26.Visible = True
                TextBox27.Visible = True
                TextBox28.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Label17.Text = "Compte"
                Label18.Text = "Número"
                TextBox26.Focus()
            Else
                limpiarNC()
                TextBox26.Focus()
            End If
        ElseIf itm = "1" Then
            cmdGrabar2.Focus()
            Exit Sub
        Else
            If EstadoFP = 2 Then
                TextBox29.Visible = True
                Label17.Visible = True
                Label17.Text = "Observación"

                TextBox29.Focus()
            Else
                ' This group has no limpiar helper, so the box is cleared and shown inline.
                TextBox29.Text = ""
                TextBox29.Visible = True
                Label17.Text = "Observación"
                Label17.Visible = True
                TextBox29.Focus()

            End If
        End If

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Asc gives the character code: 13 is Enter, which moves on to TextBox11, and 42 is '*',
        ' which opens the bank lookup.
        Dim ascci As Short = Asc(e.KeyChar)
        If ascci = 13 Then TextBox11.Focus()
        If ascci = 42 Then
            Dim dsBanco As DataSet = New DataSet
            ' After buscar_tabla returns, campo_clave_tablas is read as the chosen key; Val turns
            ' it into a number, giving 0 for text that does not start with digits.
            buscar_tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO")
            ' Existing bindings are removed first because adding a second binding for the same
            ' Text property raises an ArgumentException.
            TextBox7.DataBindings.Clear()
            dsBanco.Dispose()
            dsBanco.Clear()
            dsBanco = sentFuncion.DsRecorrerTabla("NUMBANCO", "BANCO", "CODBANCO", Val(campo_clave_tablas), Principal.EmpCodigo)
            ' Binding Text to Table.NUMCODIGO fills the box from that column of the returned data;
            ' the Trim then drops surrounding spaces.
            TextBox7.DataBindings.Add(New Binding("Text", dsBanco, "Table.NUMCODIGO"))
            TextBox7.Text = TextBox7.Text.Trim
            ' Marking the key handled keeps the '*' itself out of the box.
            e.Handled = True
            Exit Sub

        End If

        ' A character code of 0 is swallowed instead of being inserted.
        If ascci = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs once focus has left TextBox7: upper-cases the code, blanks the bank name, and when a
    ''' code is present looks up its numeric id in BANCO for the company in Principal.EmpCodigo.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        TextBox7.Text = TextBox7.Text.ToUpper
        TextBox8.Text = ""
        If TextBox7.Text.Length > 0 Then
            Dim CodigoNumber As Long = 0
            CodigoNumber = sentFuncion.Validar_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox7.Text, Principal.EmpCodigo)

            ' The id is stored in Tag even when it is 0; a 0 result counts as an unknown code,
            ' shows a message, returns focus and leaves TextBox8 empty.
            TextBox7.Tag = CodigoNumber
            If CodigoNumber = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
                Exit Sub
            End If
            ' Only reached for a known code, so TextBox8 ends up showing that bank's description.
            Dim DescripcioN As String = sentFuncion.Descripcion_Tabla("DESBANCO", "BANCO", "NUMBANCO", TextBox7.Text, Principal.EmpCodigo)
            TextBox8.Text = DescripcioN
        End If
    End Sub

    ''' <summary>
    ''' Enter walks the cheque fields in the order TextBox7, TextBox11, TextBox13, TextBox14 and
    ''' then the save button.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim ascci As Short = Asc(e.KeyChar)
        If ascci = 13 Then TextBox13.Focus()
        If ascci = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim ascci As Short = Asc(e.KeyChar)
        If ascci = 13 Then TextBox14.Focus()
        If ascci = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An empty date is accepted; non-empty text that IsDate rejects shows a message and returns
    ''' focus, but the text is left as typed.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim <> "" Then
            If Not IsDate(TextBox13.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox13.Focus()
            End If

        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim ascci As Short = Asc(e.KeyChar)
        ' Enter on the last cheque field moves on to the save button.
        If ascci = 13 Then cmdGrabar2.Focus()
        If ascci = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Leaving the last cheque field moves focus to the save button whatever key or click caused
    ''' the move.
    ''' </summary>
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        cmdGrabar2.Focus()

    End Sub

    ''' <summary>
    ''' The cheque and card boxes each pass themselves to MoverLinea with True when they gain focus.
    ''' </summary>
    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox11_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox13_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox14_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.GotFocus
        MoverLinea(sender, True)
    End Sub

    ''' <summary>
    ''' Resets the card group: empties TextBox15, TextBox16 and TextBox22, shows them with their
    ''' labels, and rewrites the shared Label17 and Label18 captions, which the Compte and
    ''' observation groups also change.
    ''' </summary>
    Private Sub limpiarTarjeta()
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox22.Text = ""
        TextBox15.Visible = True
        TextBox16.Visible = True
        TextBox22.Visible = True
        Label17.Visible = True
        Label18.Visible = True
        Label17.Text = "Tarjeta"
        Label18.Text = "Número Tarjeta"
        TextBox15.Focus()
    End Sub
    Private Sub TextBox15_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox16_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox22_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.GotFocus
        MoverLinea(sender, True)
    End Sub

    ''' <summary>
    ''' Same scheme as TextBox7: Enter goes to TextBox16, '*' runs a lookup on TIPOTARJETA and binds
    ''' the chosen NUMCODIGO, and a 0 character is dropped.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim ascci As Short = Asc(e.KeyChar)
        If ascci = 13 Then TextBox16.Focus()
        If ascci = 42 Then
            Dim dsBanco As DataSet = New DataSet
            buscar_tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE")
            TextBox15.DataBindings.Clear()
            dsBanco.Dispose()
            dsBanco.Clear()
            dsBanco = sentFuncion.DsRecorrerTabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", Val(campo_clave_tablas), Principal.EmpCodigo)
            TextBox15.DataBindings.Add(New Binding("Text", dsBanco, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim
            e.Handled = True
            Exit Sub

        End If

        If ascci = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Resolves the card-type code against TIPOTARJETA: the id goes into Tag, 0 means unknown and
    ''' returns focus, otherwise TextBox22 gets the description.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        TextBox15.Text = TextBox15.Text.ToUpper
        TextBox22.Text = ""
        If TextBox15.Text.Length > 0 Then
            Dim CodigoNumber As Long = 0
            CodigoNumber = sentFuncion.Validar_Tabla("CODTARJETA", "TIPOTARJETA", "NUMTIPOTARJE", TextBox15.Text, Principal.EmpCodigo)

            TextBox15.Tag = CodigoNumber
            If CodigoNumber = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox15.Focus()
                Exit Sub
            End If
            Dim DescripcioN As String = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "NUMTIPOTARJE", TextBox15.Text, Principal.EmpCodigo)
            TextBox22.Text = DescripcioN
        End If
    End Sub

    ''' <summary>
    ''' Enter in TextBox16 ends card entry by focusing the save button.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim ascci As Short = Asc(e.KeyChar)
        If ascci = 13 Then cmdGrabar2.Focus()
        If ascci = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Leaving TxtMoneda5 reruns SaldoRecibo, because the balance shown in TxtMoneda4 is divided by
    ''' that value.
    ''' </summary>
    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated
        SaldoRecibo()
    End Sub
    ''' <summary>
    ''' Shows in TxtMoneda4 what is still unassigned of the receipt. Nothing happens when TextBox50
    ''' is empty or EstadoFP is 2. TxtMoneda1 is multiplied by the rate in TxtMoneda25, each
    ''' detFormaCobro row's Importe times Cotizacion1 is subtracted, and the remainder is divided by
    ''' TxtMoneda5 and rounded to the decimals DecimalMoneda gives for TextBox50.Tag.
    ''' </summary>
    Private Sub SaldoRecibo()
        If TextBox50.Text.Length > 0 Then
            If EstadoFP = 2 Then Exit Sub
            Dim Linea As Integer
            ' An empty amount becomes 0 so the conversions below do not fail on empty text.
            If TxtMoneda1.Text.Length = 0 Then TxtMoneda1.Text = 0
            Dim CantidadDecimales As Integer
            Dim SaldoSinAfectar, ImpAfectarTemp As Decimal
            SaldoSinAfectar = 0
            CantidadDecimales = DecimalMoneda(TextBox50.Tag)
            ' Example: amount 100 at rate 2 gives 200; one payment row of 30 at Cotizacion1 2
            ' subtracts 60, leaving 140; with TxtMoneda5 at 4, TxtMoneda4 becomes 35.
            SaldoSinAfectar = Round(CDbl(TxtMoneda1.Text) * CDbl(TxtMoneda25.Text), cantdecimalRecibo)

            ImpAfectarTemp = 0
            If detFormaCobro.Rows.Count > 0 Then
                For Linea = 0 To detFormaCobro.Rows.Count - 1
                    ImpAfectarTemp = detFormaCobro.Rows(Linea)("Importe")
                    ImpAfectarTemp = ImpAfectarTemp * detFormaCobro.Rows(Linea)("Cotizacion1")
                    ' Each row is rounded before it is subtracted, so the result matches a sum of
                    ' separately rounded lines rather than one rounded total.
                    ImpAfectarTemp = Round(ImpAfectarTemp, cantdecimalRecibo)
                    SaldoSinAfectar = SaldoSinAfectar - ImpAfectarTemp

                Next
            End If

            Dim ImpAfectarOriginal, SaldoImporteDecimal As Decimal
            ImpAfectarOriginal = CType(TxtMoneda1.Text, Decimal)
            ' The remainder expressed back at the TxtMoneda25 rate; in the example 140 / 2 = 70.
            SaldoImporteDecimal = Round(CDbl(SaldoSinAfectar) / CDbl(TxtMoneda25.Text), cantdecimalRecibo)

            TxtMoneda4.Text = Round(CDbl(SaldoSinAfectar) / CDbl(TxtMoneda5.Text), CantidadDecimales)

            ' When that figure differs from the amount, ImpAfectarOriginal becomes amount minus
            ' shown balance (100 - 35 = 65 in the example); TxtMoneda4 is set to 0 only when
            ' ImpAfectarOriginal ends up negative.
            If ImpAfectarOriginal <> SaldoImporteDecimal Then

                ImpAfectarOriginal = CDbl(TxtMoneda1.Text) - CDbl(TxtMoneda4.Text)
            End If
            If ImpAfectarOriginal < 0 Then TxtMoneda4.Text = 0
            TxtMoneda4.TextoText(TxtMoneda4.Text)
        End If

    End Sub
    ''' <summary>
    ''' The two panels alternate: showing the payment panel hides the debit panel, and cmdDebitos
    ''' does the reverse.
    ''' </summary>
    Private Sub cmdFormaCobro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFormaCobro.Click
        PanelFP.Visible = True
        PanelDebitos.Visible = False
    End Sub

    Private Sub cmdDebitos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDebitos.Click
        ' TotalFacturas runs before the debit panel appears, and focus starts on TextBox17, whose
        ' text becomes TipoCompro of a debit line.
        TotalFacturas()
        PanelFP.Visible = False
        PanelDebitos.Visible = True
        PanelDebitos.BringToFront()
        TextBox17.Focus()
    End Sub

    ''' <summary>
    ''' Resets the Compte group and sets TextBox26.Tag to 0 so no earlier lookup id carries over.
    ''' </summary>
    Private Sub limpiarNC()
        Label17.Text = "Compte."
        Label18.Text = "Número"

        Label17.Visible = True
        Label18.Visible = True
        TextBox26.Visible = True
        TextBox27.Visible = True
        TextBox28.Visible = True
        TextBox26.Text = ""
        TextBox26.Tag = 0
        TextBox27.Text = ""
        TextBox28.Text = ""
        TextBox26.Focus()
    End Sub

#Region "PANEL DEBITOS"
    ''' <summary>
    ''' Builds the empty detFactura schema; it has to exist before MakeDatasetFacturas writes these
    ''' column names. Columns are added in a different order from their declarations, but the grid
    ''' style selects them by name, so the order does not change what is displayed.
    ''' </summary>
    Private Sub MakeTableFacturas()


        '16. Primero, cree un nuevo DataTable. 
        detFactura = New DataTable("detFactura")

        '17. Ahora, creamos el DataColumn y lo incluimos en el DataTable. 
        Dim column As DataColumn = New DataColumn("Lin", GetType(Long))

        '1. Crear columnas 
        Dim TipoCompro As DataColumn = New DataColumn("TipoCompro", GetType(String))
        ' FecVcto is a text column, so the date is stored exactly as typed in TextBox21.
        Dim FecVcto As DataColumn = New DataColumn("FecVcto", GetType(String))


        Dim numventa As DataColumn = New DataColumn("NumVenta", GetType(String))
        ' Saldo is a String column, so the Decimal written to it is stored as text, while
        ' SaldoCuota holds the same TxtMoneda14 value as a Decimal.
        Dim ImporteSaldo As DataColumn = New DataColumn("Saldo", GetType(String))
        Dim ImporteRecibo As DataColumn = New DataColumn("ImpRecibo", GetType(Decimal)) 'Columna q se usa en el recibo 
        Dim CodigoPagare As DataColumn = New DataColumn("CodPagare", GetType(String))
        Dim Moneda As DataColumn = New DataColumn("Moneda", GetType(String)) 'Moneda Recibo
        Dim Codmoneda As DataColumn = New DataColumn("CodMoneda", GetType(Long)) 'cod Moneda Recibo
        Dim Codventa As DataColumn = New DataColumn("CodVenta", GetType(Long))
        Dim ImporteAfectar As DataColumn = New DataColumn("Importe", GetType(Decimal))
        Dim ImporteAfectarMonedaPrincipal As DataColumn = New DataColumn("ImpAfectarMonedaPrincipal", GetType(Decimal))
        Dim Cotizaciondebito As DataColumn = New DataColumn("CotizacionDebito", GetType(Decimal))
        Dim CotizacionDia As DataColumn = New DataColumn("CotizacionDia", GetType(Decimal))
        Dim CantidadDecimales As DataColumn = New DataColumn("CantidadDecimales", GetType(Long))
        Dim NroCuota As DataColumn = New DataColumn("Cuota", GetType(Long))
        Dim saldoMonedaPrincipal As DataColumn = New DataColumn("SaldoMonedaPrincipal", GetType(Decimal))
        Dim SaldoCuota As DataColumn = New DataColumn("SaldoCuota", GetType(Decimal))
        '18. Agregar columnas al DataTable. 
        detFactura.Columns.Add(column)


        detFactura.Columns.Add(TipoCompro)
        detFactura.Columns.Add(numventa)
        detFactura.Columns.Add(ImporteSaldo)
        detFactura.Columns.Add(Moneda)
        detFactura.Columns.Add(Codmoneda)
        detFactura.Columns.Add(Codventa)
        detFactura.Columns.Add(ImporteAfectar)
        detFactura.Columns.Add(ImporteRecibo)
        detFactura.Columns.Add(Cotizaciondebito)
        detFactura.Columns.Add(CotizacionDia)
        detFactura.Columns.Add(CantidadDecimales)
        detFactura.Columns.Add(NroCuota)
        detFactura.Columns.Add(FecVcto)
        detFactura.Columns.Add(saldoMonedaPrincipal)
        detFactura.Columns.Add(ImporteAfectarMonedaPrincipal)
        detFactura.Columns.Add(CodigoPagare)
        detFactura.Columns.Add(SaldoCuota)

    End Sub
    ''' <summary>
    ''' Turns the debit-panel fields into a detFactura row: TxtMoneda14 feeds
    ''' ImporteMonedaReciboOriginal, TxtMoneda11 SaldoConsulta, TxtMoneda25 CotizacionDia and
    ''' TxtMoneda9 ImporteMonedaRecibo.
    ''' </summary>
    Private Sub MakeDatasetFacturas()
        ' TextBox3 is disabled once a debit line is recorded.
        TextBox3.Enabled = False
        ' Empty boxes become 0 so the CType conversions do not fail; TxtMoneda25 gets no such
        ' default and must already hold a number.
        If TxtMoneda9.Text.Length = 0 Then TxtMoneda9.Text = 0
        If TxtMoneda11.Text.Length = 0 Then TxtMoneda11.Text = 0
        If TextBox9.Text.Length = 0 Then TextBox9.Text = 0
        If TxtMoneda14.Text.Length = 0 Then TxtMoneda14.Text = 0
        Dim SaldoConsulta, ImporteMonedaDebito, ImporteMonedaPrincipal, CotizacionDia, ImporteMonedaRecibo As Decimal
        Dim CantidadDecimales As Integer
        Dim ImporteMonedaReciboOriginal As Decimal
        ImporteMonedaReciboOriginal = CType(TxtMoneda14.Text, Decimal)
        SaldoConsulta = CType(TxtMoneda11.Text, Decimal)
        CotizacionDia = CType(TxtMoneda25.Text, Decimal)
        CantidadDecimales = DecimalMoneda(TextBox20.Tag)
        Dim ImporteSaldoTemp As Decimal
        ImporteSaldoTemp = 0
        ImporteSaldoTemp = Round(ImporteSaldoTemp, CantidadDecimales)
        ' saldoMonedaPrincipal for the row is ImporteMonedaReciboOriginal times SaldoConsulta, for
        ' example 1000 × 5 = 5000.
        ImporteMonedaDebito = Round(ImporteMonedaReciboOriginal * SaldoConsulta, candecimalMonedaPrincipal)

        ImporteSaldoTemp = CType(TxtMoneda9.Text, Decimal)
        ImporteMonedaRecibo = CType(TxtMoneda9.Text, Decimal)
        ' When TextBox6.Tag differs from TextBox20.Tag (the code stored in CodMoneda), the amount
        ' is converted: 300 × CotizacionDia 10 / SaldoConsulta 5 = 600. A SaldoConsulta of 0 makes
        ' this Decimal division raise DivideByZeroException.
        If TextBox6.Tag <> TextBox20.Tag Then
            ImporteSaldoTemp = Round((ImporteMonedaRecibo * CotizacionDia) / SaldoConsulta, CantidadDecimales)
        End If

        ImporteMonedaPrincipal = Round(CDbl(ImporteMonedaRecibo) * CDbl(TxtMoneda25.Text), candecimalMonedaPrincipal)
        Dim SaldoMonedaPrincipal As Decimal
        ' With the same figures, 1000 × 5 / 10 = 500; this value is only used in the comparison
        ' below and is not stored. A CotizacionDia of 0 raises DivideByZeroException here.
        SaldoMonedaPrincipal = Round((ImporteMonedaReciboOriginal * SaldoConsulta) / CotizacionDia, cantdecimalRecibo)

        ' The applied amount is capped at ImporteMonedaReciboOriginal: 1200 against 1000 becomes
        ' 1000. In the same-currency case a payment of 500 leaves ImporteSaldoTemp at 500, but
        ' because it equals the 500 computed above the full 1000 is applied.
        If ImporteSaldoTemp > ImporteMonedaReciboOriginal Then 'Asigna el Total si es mayor el Importe del Debito que Lo RESTANTE
            ImporteSaldoTemp = ImporteMonedaReciboOriginal
        ElseIf ImporteSaldoTemp < ImporteMonedaReciboOriginal Then
            If ImporteMonedaRecibo = SaldoMonedaPrincipal Then ImporteSaldoTemp = ImporteMonedaReciboOriginal
        End If

        Dim filas As DataRow
        '19. En primer lugar, creamos una fila nueva. Debido a que la tabla sabe qué tipo de 
        'filas puede crear Para esto, creamos un objeto utilizando el método 
        'NewRow de DataTable 
        '22. Aquí ya conocemos el total de filas en la tabla 
        If myDataSet2.Tables.Contains("detFactura") = False Then myDataSet2.Tables.Add(detFactura)

        ' With EstadoFactura 2 the existing row at index LineaFactu - 1 is overwritten, then
        ' LineaFactu and EstadoFactura go back to 0 so the next call appends; LineaFactu is
        ' 1-based and must point at an existing row.
        If EstadoFactura = 2 Then

            detFactura.Rows(LineaFactu - 1)("TipoCompro") = TextBox17.Text
            detFactura.Rows(LineaFactu - 1)("NumVenta") = TextBox18.Text
            detFactura.Rows(LineaFactu - 1)("Cuota") = TextBox19.Text
            detFactura.Rows(LineaFactu - 1)("Saldo") = CType(TxtMoneda14.Text, Decimal)
            detFactura.Rows(LineaFactu - 1)("Moneda") = TextBox20.Text
            detFactura.Rows(LineaFactu - 1)("CodMoneda") = TextBox20.Tag
            detFactura.Rows(LineaFactu - 1)("Codventa") = TextBox18.Tag
            detFactura.Rows(LineaFactu - 1)("Importe") = ImporteSaldoTemp
            detFactura.Rows(LineaFactu - 1)("CotizacionDebito") = TxtMoneda11.Text
            detFactura.Rows(LineaFactu - 1)("CotizacionDia") = TxtMoneda25.Text
            detFactura.Rows(LineaFactu - 1)("ImpRecibo") = ImporteMonedaRecibo
            detFactura.Rows(LineaFactu - 1)("CantidadDecimales") = CantidadDecimales
            detFactura.Rows(LineaFactu - 1)("FecVcto") = TextBox21.Text
            detFactura.Rows(LineaFactu - 1)("saldoMonedaPrincipal") = ImporteMonedaDebito
            detFactura.Rows(LineaFactu - 1)("CodPagare") = TextBox19.Tag
            detFactura.Rows(LineaFactu - 1)("SaldoCuota") = TxtMoneda14.Text
            detFactura.Rows(LineaFactu - 1)("ImpAfectarMonedaPrincipal") = ImporteMonedaPrincipal

            LineaFactu = 0
            EstadoFactura = 0


        Else
            '23. Ahora podemos iniciar el recorrido de las filas para establecer los 
            'valores 
            Dim LineaFacturaMax As Integer = detFactura.Rows.Count + 1
            ' New rows get Lin = row count + 1 and are then addressed by index Lin - 1, which
            ' relies on rows running 1, 2, 3 without gaps; the third row gets Lin 3 at index 2.
            filas = detFactura.NewRow
            filas("Lin") = LineaFacturaMax
            detFactura.Rows.Add(filas)

            detFactura.Rows(LineaFacturaMax - 1)("TipoCompro") = TextBox17.Text
            detFactura.Rows(LineaFacturaMax - 1)("NumVenta") = TextBox18.Text
            detFactura.Rows(LineaFacturaMax - 1)("Cuota") = TextBox19.Text
            detFactura.Rows(LineaFacturaMax - 1)("Saldo") = CType(TxtMoneda14.Text, Decimal)
            detFactura.Rows(LineaFacturaMax - 1)("Moneda") = TextBox20.Text
            detFactura.Rows(LineaFacturaMax - 1)("CodMoneda") = TextBox20.Tag
            detFactura.Rows(LineaFacturaMax - 1)("Codventa") = TextBox18.Tag
            detFactura.Rows(LineaFacturaMax - 1)("Importe") = ImporteSaldoTemp
            detFactura.Rows(LineaFacturaMax - 1)("CotizacionDebito") = TxtMoneda11.Text
            detFactura.Rows(LineaFacturaMax - 1)("CotizacionDia") = TxtMoneda25.Text
            detFactura.Rows(LineaFacturaMax - 1)("ImpRecibo") = ImporteMonedaRecibo
            detFactura.Rows(LineaFacturaMax - 1)("CantidadDecimales") = CantidadDecimales
            detFactura.Rows(LineaFacturaMax - 1)("FecVcto") = TextBox21.Text
            detFactura.Rows(LineaFacturaMax - 1)("saldoMonedaPrincipal") = ImporteMonedaDebito
            detFactura.Rows(LineaFacturaMax - 1)("ImpAfectarMonedaPrincipal") = ImporteMonedaPrincipal
            detFactura.Rows(LineaFacturaMax - 1)("CodPagare") = TextBox19.Tag
            detFactura.Rows(LineaFacturaMax - 1)("SaldoCuota") = TxtMoneda14.Text

        End If

    End Sub

    ''' <summary>
    ''' Sets how dgFacturas shows detFactura: the style's MappingName must equal the table name, and
    ''' only the ten columns given a style appear, with fixed widths, while the other columns stay
    ''' hidden.
    ''' </summary>
    Private Sub MakeStyleFacturas()

        Dim resaltaDetalle As New DataGridTableStyle
        resaltaDetalle.MappingName = "detFactura"
        resaltaDetalle.AlternatingBackColor = LightGray
        Dim Datagrid As DataGridTextBoxColumn
        Datagrid = New DataGridTextBoxColumn
        Datagrid.MappingName = "Lin"
        Datagrid.HeaderText = "Lin"
        Datagrid.Width = 20
        resaltaDetalle.GridColumnStyles.Add(Datagrid)

        Datagrid = New DataGridTextBoxColumn
        Datagrid.MappingName = "TipoCompro"
        Datagrid.HeaderText = "Comprobte"
        Datagrid.Width = 70
        resaltaDetalle.GridColumnStyles.Add(Datagrid)

        Datagrid = New DataGridTextBoxColumn
        Datagrid.MappingName = "Numventa"
        Datagrid.HeaderText = "Numero"
        Datagrid.Width = 90
        resaltaDetalle.GridColumnStyles.Add(Datagrid)

        Datagrid = New DataGridTextBoxColumn
        Datagrid.MappingName = "Cuota"
        Datagrid.HeaderText = "Nro.Cuota"
        Datagrid.Width = 90
        resaltaDetalle.GridColumnStyles.Add(Datagrid)

        Datagrid = New DataGridTextBoxColumn
        Datagrid.MappingName = "ImpRecibo"
        Datagrid.HeaderText = "Importe a Pagar"
        Datagrid.Width = 130
        resaltaDetalle.GridColumnStyles.Add(Datagrid)

        Datagrid = New DataGridTextBoxColumn
        Datagrid.MappingName = "Moneda"
        Datagrid.HeaderText = "Moneda"
        Datagrid.Width = 60
        resaltaDetalle.GridColumnStyles.Add(Datagrid)

        Datagrid = New DataGridTextBoxColumn
        Datagrid.MappingName = "CotizacionDebito"
        Datagrid.HeaderText = "Cotizacion"
        Datagrid.Width = 90
        resaltaDetalle.GridColumnStyles.Add(Datagrid)

        Datagrid = New DataGridTextBoxColumn
        Datagrid.MappingName = "Importe"
        Datagrid.HeaderText = "Importe Afectar"
        Datagrid.Width = 100
        resaltaDetalle.GridColumnStyles.Add(Datagrid)

        Datagrid = New DataGridTextBoxColumn
        Datagrid.MappingName = "FecVcto"
        Datagrid.HeaderText = "Vencimiento"
        Datagrid.Width = 90
        resaltaDetalle.GridColumnStyles.Add(Datagrid)

        Datagrid = New DataGridTextBoxColumn
        Datagrid.MappingName = "SaldoCuota"
        Datagrid.HeaderText = "Saldo Cuota Debito"
        Datagrid.Width = 90
        resaltaDetalle.GridColumnStyles.Add(Datagrid)

        resaltaDetalle.SelectionBackColor = PaleGreen
        ' The grid is read-only, and its styles are cleared before the new one is added, so
        ' calling this again replaces the layout instead of adding a second style.
        dgFacturas.ReadOnly = True
        dgFacturas.TableStyles.Clear()
        dgFacturas.TableStyles.Add(resaltaDetalle)
    End Sub
    ''' <summary>
    ''' Prepares the debit panel for another line by running limpiarFactura and returning focus to
    ''' TextBox17.
    ''' </summary>
    Public Sub AgregarNuevaFactura()

        limpiarFactura()
        TextBox17.Focus()
    End Sub

#End Region

End Class
