' Handles payment entry and debit selection on a customer collection form. The code typed in
' TextBox51 decides which group of fields verificaformapago shows. Key and validation handlers
' then move through those fields with Enter, open a lookup with '*', and check the typed codes
' against the BANCO and TIPOTARJETA tables. SaldoRecibo works out how much of the receipt is not
' yet covered by the rows in detFormaCobro. MakeTableFacturas, MakeDatasetFacturas and
' MakeStyleFacturas build, fill and display the detFactura debit table, which MakeDatasetFacturas
' attaches to myDataSet2. When EstadoFP or EstadoFactura is 2, these routines keep or overwrite
' existing data instead of starting fresh.
Imports System.Data.SqlClient
Imports Stock.Funcines
Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form

    Private Sub verificaformapago()
        ' Each code is matched both as letters and as a digit: CHE and 2, TAR and 4, NC and 3, EFE
        ' and 1 run identical branches, so a change to one branch must be copied to its twin. Any
        ' other code, including empty text after Trim, falls to the observation field.
        Select Case TextBox51.Text.Trim
            Case "CHE"
                ' When EstadoFP is 2 the cheque fields are only made visible, so the values
                ' already in them stay for editing. Otherwise limpiarChe runs and the date and
                ' TextBox14 get defaults from funFecha and Label10.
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
                    Call limpiarChe()
                    TextBox7.Focus()
                    TextBox13.Text = funFecha()
                    TextBox14.Text = Label10.Text
                End If

            Case "TAR"
                ' Same show-or-reset split as the CHE branch, here for the card fields; TextBox22
                ' holds the description that TextBox15_Validated fills in.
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
            Case "NC"
                ' The NC fields follow the same split; outside edit mode limpiarNC also sets
                ' TextBox26.Tag back to 0.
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
            ' No extra fields are needed for EFE, so focus goes straight to cmdGrabar2.
            Case "EFE"
                cmdGrabar2.Focus()
            Case "2"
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
                    Call limpiarChe()
                    TextBox7.Focus()
                    TextBox13.Text = funFecha()
                    TextBox14.Text = Label10.Text
                End If

            Case "4"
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
            Case "3"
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
            Case "1"
                cmdGrabar2.Focus()
            Case Else
                If EstadoFP = 2 Then           'Determinar si entramos en modo Insertar o Modificar.
                    TextBox29.Visible = True
                    Label17.Visible = True
                    Label17.Text = "Observación"
                    TextBox29.Focus()
                Else
                    TextBox29.Text = ""
                    TextBox29.Visible = True
                    Label17.Text = "Observación"
                    Label17.Visible = True
                    TextBox29.Focus()
                End If

        End Select
    End Sub

    Private Sub cmdAcepta1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Asc gives the typed character's code: 13 is Enter and 42 is '*'. Enter advances to
        ' TextBox11 and '*' opens a lookup.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then TextBox11.Focus()


        ' buscar_tabla receives the BANCO table and column names. Afterwards campo_clave_tablas is
        ' read as the chosen key, and DsRecorrerTabla fetches that row, whose NUMCODIGO column is
        ' bound to TextBox7.Text. DataBindings is cleared first because WinForms throws if a
        ' second binding is added to the same Text property.
        If KeyAscii = 42 Then
            Dim myData As New DataSet
            buscar_tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO")
            TextBox7.DataBindings.Clear()
            myData.Dispose()
            myData.Clear()
            myData = sentFuncion.DsRecorrerTabla("NUMBANCO", "BANCO", "CODBANCO", Val(campo_clave_tablas), Principal.EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", myData, "Table.NUMCODIGO"))
            TextBox7.Text = TextBox7.Text.Trim
            ' Marking the event handled keeps the '*' itself from being typed into the box.
            e.Handled = True
        End If

        ' A key whose code is 0 is swallowed.
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim numcod As Long
        Dim descod As String
        ' Uppercasing happens before the lookup, so the code is always compared in upper case.
        TextBox7.Text = TextBox7.Text.ToUpper
        TextBox8.Text = ""


        ' Empty text is accepted with no lookup. Otherwise Validar_Tabla asks for the CODBANCO of
        ' the BANCO row whose NUMBANCO matches the text within Principal.EmpCodigo, and 0 means no
        ' match. The result is stored in TextBox7.Tag, and TextBox8 is filled only on a match, so
        ' it stays blank for a bad code.
        If TextBox7.Text.Length > 0 Then
            numcod = sentFuncion.Validar_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox7.Text, Principal.EmpCodigo)
            TextBox7.Tag = numcod
            If numcod = 0 Then
                Call Mensaje("Codigo no existe...Verifique!!!")
                ' Focus is pushed back so the user must correct the code; the wrong text is left
                ' in place.
                TextBox7.Focus()
            Else
                descod = sentFuncion.Descripcion_Tabla("DESBANCO", "BANCO", "NUMBANCO", TextBox7.Text, Principal.EmpCodigo)
                TextBox8.Text = descod
            End If
        End If


    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter chains TextBox7, TextBox11, TextBox13 and TextBox14, then back to TextBox7.
        If KeyAscii = 13 Then TextBox13.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox14.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim <> "" Then
            ' An empty date is allowed; any non-empty text that IsDate rejects, for example "abc",
            ' brings a message and returns focus here.
            If Not IsDate(TextBox13.Text) Then
                Call Mensaje("No ha ingresado una fecha correcta")
                TextBox13.Focus()
            End If
        End If

    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter on the last cheque field loops back to TextBox7 rather than leaving the group.
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox14_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated

        ' Whenever TextBox14 passes validation, focus is sent to cmdGrabar2.
        cmdGrabar2.Focus()

    End Sub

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
    ''' Empties the three card fields and shows them with their labels for a new card entry;
    ''' verificaformapago calls it outside edit mode.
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

    Private Sub textbox22_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then TextBox16.Focus()

        ' Same lookup pattern as TextBox7, against TIPOTARJETA keyed by CODTARJETA and bound to
        ' NUMCODIGO.
        If KeyAscii = 42 Then
            Dim myData As New DataSet
            buscar_tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE")
            TextBox15.DataBindings.Clear()
            myData.Dispose()
            myData.Clear()
            myData = sentFuncion.DsRecorrerTabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", Val(campo_clave_tablas), Principal.EmpCodigo)
            TextBox15.DataBindings.Add(New Binding("Text", myData, "Table.NUMCODIGO"))
            TextBox15.Text = TextBox15.Text.Trim
            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Dim numcod As Long
        Dim descod As String
        TextBox15.Text = TextBox15.Text.ToUpper
        TextBox22.Text = ""

        ' As with the bank code, CODTARJETA goes into the Tag, 0 rejects the entry, and on a match
        ' TextBox22 gets DESTARJETA.
        If TextBox15.Text.Length > 0 Then
            numcod = sentFuncion.Validar_Tabla("CODTARJETA", "TIPOTARJETA", "NUMTIPOTARJE", TextBox15.Text, Principal.EmpCodigo)
            TextBox15.Tag = numcod
            If numcod = 0 Then
                Call Mensaje("Codigo no existe...Verifique!!!")
                TextBox15.Focus()
            Else
                descod = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "NUMTIPOTARJE", TextBox15.Text, Principal.EmpCodigo)
                TextBox22.Text = descod
            End If
        End If

    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' After the card number, Enter moves to cmdGrabar2.
        If KeyAscii = 13 Then cmdGrabar2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated
        ' TxtMoneda5 is the divisor that gives TxtMoneda4, so the remainder is recomputed each
        ' time it is validated.
        Call SaldoRecibo()
    End Sub
    ''' <summary>
    ''' Puts in TxtMoneda4 the part of the receipt not covered by detFormaCobro rows. The receipt
    ''' TxtMoneda1 is multiplied by TxtMoneda25, and each row's Importe times Cotizacion1 is
    ''' subtracted. The rest is divided by TxtMoneda5 and rounded to the decimals of the
    ''' TextBox50.Tag currency. Example: receipt 100, TxtMoneda25 1, one row of 30 at rate 1,
    ''' TxtMoneda5 1 gives 70.
    ''' </summary>
    Private Sub SaldoRecibo()
        If TextBox50.Text.Length > 0 Then
            ' Nothing is recalculated while EstadoFP is 2, so TxtMoneda4 keeps its value during an
            ' edit.
            If EstadoFP <> 2 Then
                Dim cantdec As Integer
                Dim masimporte As Decimal
                Dim importerecibo As Decimal
                Dim importeanterior As Decimal
                Dim i As Integer
                Dim cotizacionrecibo As Decimal

                ' The text of the fields is multiplied and divided directly through VB's implicit
                ' string-to-number conversion. An empty TxtMoneda1 is set to 0 here, but
                ' TxtMoneda25 and TxtMoneda5 must already hold numbers.
                If TxtMoneda1.Text.Length = 0 Then TxtMoneda1.Text = 0

                cotizacionrecibo = 0
                cantdec = DecimalMoneda(TextBox50.Tag)
                cotizacionrecibo = Math.Round(TxtMoneda1.Text * TxtMoneda25.Text, cantdecimalRecibo)  'importe del recibo
                masimporte = 0
                If detFormaCobro.Rows.Count > 0 Then
                    For i = 0 To detFormaCobro.Rows.Count - 1
                        ' Each row is converted with its own Cotizacion1 and rounded before it is
                        ' subtracted, so the total can differ slightly from rounding once at the
                        ' end.
                        masimporte = detFormaCobro.Rows(i).Item("Importe")
                        masimporte = masimporte * detFormaCobro.Rows(i).Item("Cotizacion1")
                        masimporte = Math.Round(masimporte, cantdecimalRecibo)
                        cotizacionrecibo = cotizacionrecibo - masimporte
                    Next i
                End If
                importerecibo = TxtMoneda1.Text 'importe del recibo
                importeanterior = Math.Round(cotizacionrecibo / TxtMoneda25.Text, cantdecimalRecibo)
                TxtMoneda4.Text = Math.Round(cotizacionrecibo / TxtMoneda5.Text, cantdec)

                ' importeanterior is the remainder converted back with TxtMoneda25. When it
                ' differs from the receipt, importerecibo becomes the receipt minus TxtMoneda4,
                ' and a negative result clears TxtMoneda4. Example: receipt 100, TxtMoneda25 5,
                ' one row worth 100, TxtMoneda5 2 gives remainder 400, TxtMoneda4 200 and
                ' importeanterior 80, so importerecibo is -100 and TxtMoneda4 becomes 0.
                If importerecibo <> importeanterior Then
                    importerecibo = TxtMoneda1.Text - TxtMoneda4.Text
                End If
                If importerecibo < 0 Then TxtMoneda4.Text = 0

                TxtMoneda4.TextoText(TxtMoneda4.Text)

            End If
        End If
    End Sub

    Private Sub cmdAcepta2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub cmdFormaCobro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFormaCobro.Click

        ' Only one of the three panels is visible at a time; this shows PanelFP.
        PanelFP.Visible = True
        Panelcheque.Visible = False
        PanelDebitos.Visible = False

    End Sub

    Private Sub cmdDebitos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDebitos.Click


        ' When TextBox12 is "0" and cmdGrabar is enabled, the debit panel is refused with the
        ' message and focus goes back to TextBox51. Otherwise TotalFacturas runs before
        ' PanelDebitos is shown above the other panels.
        If TextBox12.Text = "0" And cmdGrabar.Enabled = True Then
            Call Mensaje("Usted esta Ingresando un Recibo Anticipado")
            TextBox51.Focus()
        Else
            TotalFacturas()
            PanelFP.Visible = False
            Panelcheque.Visible = False
            PanelDebitos.Visible = True
            PanelDebitos.BringToFront()
            TextBox17.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Resets and shows the NC fields, setting TextBox26.Tag to 0 along with the text; Label17 gets
    ''' "Compte." with a period, while the edit branch of verificaformapago writes "Compte".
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

#Region " Facturas "

    ''' <summary>
    ''' Creates a new, empty detFactura with 18 columns; it must run before MakeDatasetFacturas
    ''' writes rows. Saldo, FecVcto and CodPagare are String columns, so values written to them are
    ''' stored as text.
    ''' </summary>
    Private Sub MakeTableFacturas()
        detFactura = New DataTable("detFactura")
        Dim NCol(17) As DataColumn
        Dim myCol As Integer = 0

        ' First column

        NCol(myCol) = New DataColumn("Lin", GetType(System.Int64))


        ' Second column
        myCol += 1
        NCol(myCol) = New DataColumn("TipoCompro", GetType(System.String))


        ' third column
        myCol += 1
        NCol(myCol) = New DataColumn("NumVenta", GetType(System.String))


        myCol += 1
        NCol(myCol) = New DataColumn("Saldo", GetType(System.String))

        myCol += 1
        NCol(myCol) = New DataColumn("Moneda", GetType(System.String))

        myCol += 1
        NCol(myCol) = New DataColumn("CodMoneda", GetType(System.Int64))

        myCol += 1
        NCol(myCol) = New DataColumn("CodVenta", GetType(System.Int64))

        myCol += 1
        NCol(myCol) = New DataColumn("Importe", GetType(System.Decimal))

        myCol += 1
        NCol(myCol) = New DataColumn("ImpRecibo", GetType(System.Decimal))

        myCol += 1
        NCol(myCol) = New DataColumn("CotizacionDebito", GetType(System.Decimal))

        myCol += 1
        NCol(myCol) = New DataColumn("CotizacionDia", GetType(System.Decimal))

        myCol += 1
        NCol(myCol) = New DataColumn("CantidadDecimales", GetType(System.Int64))

        myCol += 1
        NCol(myCol) = New DataColumn("SaldoCuota", GetType(System.Decimal))

        myCol += 1
        NCol(myCol) = New DataColumn("SaldoMonedaPrincipal", GetType(System.Decimal))

        myCol += 1
        NCol(myCol) = New DataColumn("ImpAfectarMonedaPrincipal", GetType(System.Decimal))

        myCol += 1
        NCol(myCol) = New DataColumn("Cuota", GetType(System.Int64))

        myCol += 1
        NCol(myCol) = New DataColumn("FecVcto", GetType(System.String))

        myCol += 1
        NCol(myCol) = New DataColumn("CodPagare", GetType(System.String))

        ' Columns are added out of index order, so the table ends with Cuota, FecVcto,
        ' SaldoMonedaPrincipal, ImpAfectarMonedaPrincipal, CodPagare and SaldoCuota. This code
        ' reads columns only by name, and the grid's visible order comes from MakeStyleFacturas.
        detFactura.Columns.Add(NCol(0))
        detFactura.Columns.Add(NCol(1))
        detFactura.Columns.Add(NCol(2))
        detFactura.Columns.Add(NCol(3))
        detFactura.Columns.Add(NCol(4))
        detFactura.Columns.Add(NCol(5))
        detFactura.Columns.Add(NCol(6))
        detFactura.Columns.Add(NCol(7))
        detFactura.Columns.Add(NCol(8))
        detFactura.Columns.Add(NCol(9))
        detFactura.Columns.Add(NCol(10))
        detFactura.Columns.Add(NCol(11))
        detFactura.Columns.Add(NCol(15))
        detFactura.Columns.Add(NCol(16))
        detFactura.Columns.Add(NCol(13))
        detFactura.Columns.Add(NCol(14))
        detFactura.Columns.Add(NCol(17))
        detFactura.Columns.Add(NCol(12))

    End Sub

    ''' <summary>
    ''' Turns the debit panel fields into one detFactura row. TxtMoneda9 is stored as ImpRecibo,
    ''' TxtMoneda14 as Saldo and SaldoCuota, TxtMoneda11 as CotizacionDebito and TxtMoneda25 as
    ''' CotizacionDia. Importe holds the amount converted to the debit currency.
    ''' </summary>
    Private Sub MakeDatasetFacturas()
        ' TextBox3 is disabled as soon as any line is added or edited.
        TextBox3.Enabled = False

        Dim Nfilas As Integer
        Dim CotizacionDia As Decimal
        Dim cantdec As Integer
        Dim CotizacionDebito As Decimal
        Dim saldoDebito As Decimal
        Dim ImporteDebito As Decimal
        Dim importeRecibo As Decimal
        Dim Importeafectar As Decimal
        Dim saldoMonedaprincipal As Decimal
        Dim importecuota As Decimal

        ' Empty numeric fields are set to 0 so the CDec calls below do not fail on empty text.
        If TxtMoneda9.Text.Length = 0 Then TxtMoneda9.Text = 0
        If TxtMoneda11.Text.Length = 0 Then TxtMoneda11.Text = 0
        If TextBox9.Text.Length = 0 Then TextBox9.Text = ""
        If TxtMoneda14.Text.Length = 0 Then TxtMoneda14.Text = 0

        saldoDebito = CDec(TxtMoneda14.Text)
        CotizacionDebito = CDec(TxtMoneda11.Text)
        CotizacionDia = CDec(TxtMoneda25.Text)
        cantdec = DecimalMoneda(TextBox20.Tag)
        ImporteDebito = Math.Round(ImporteDebito, cantdec)
        ' The debit balance times its rate, rounded to candecimalMonedaPrincipal, is stored as
        ' SaldoMonedaPrincipal.
        saldoMonedaprincipal = Math.Round(saldoDebito * CotizacionDebito, candecimalMonedaPrincipal)
        importeRecibo = CDec(TxtMoneda9.Text)

        ImporteDebito = CDec(TxtMoneda9.Text)

        ' When TextBox6.Tag and TextBox20.Tag differ, the amount is converted as receipt times
        ' CotizacionDia divided by CotizacionDebito, rounded to the debit currency decimals; for
        ' example 100 at day rate 1 and debit rate 4 gives 25. CotizacionDebito must be non-zero
        ' here, or Decimal division throws DivideByZeroException.
        If TextBox6.Tag <> TextBox20.Tag Then
            ImporteDebito = Math.Round((importeRecibo * CotizacionDia) / CotizacionDebito, cantdec)
        End If
        'MONEDA PRINCIPAL
        importecuota = Math.Round(importeRecibo * TxtMoneda25.Text, candecimalMonedaPrincipal)
        ' The balance times the debit rate divided by the day rate gives Importeafectar. A day
        ' rate of 0 throws here on every call.
        Importeafectar = Math.Round((saldoDebito * CotizacionDebito) / CotizacionDia, cantdecimalRecibo)

        ' The debit amount never exceeds the balance. When the receipt equals Importeafectar the
        ' whole balance is taken, so rounding leaves no remainder. Example with 2 decimals and
        ' different currencies: balance 10, debit rate 1 and day rate 3 give Importeafectar 3.33;
        ' a receipt of 3.33 converts to 9.99, which is raised to 10.
        If ImporteDebito > saldoDebito Then
            ImporteDebito = saldoDebito
        Else
            If ImporteDebito < saldoDebito Then
                If importeRecibo = Importeafectar Then
                    ImporteDebito = saldoDebito
                End If
            End If
        End If

        ' The table is attached to myDataSet2 on first use only; adding a second table with the
        ' same name would throw.
        If myDataSet2.Tables.Contains("detFactura") = False Then
            myDataSet2.Tables.Add(detFactura)
        End If
        ' In edit mode LineaFactu is the 1-based position of the row to overwrite and must lie
        ' between 1 and the row count. Both state values are then set back to 0 so the next call
        ' appends.
        If EstadoFactura = 2 Then
            detFactura.Rows(LineaFactu - 1)("TipoCompro") = TextBox17.Text
            detFactura.Rows(LineaFactu - 1)("NumVenta") = TextBox18.Text
            detFactura.Rows(LineaFactu - 1)("Cuota") = TextBox19.Text
            detFactura.Rows(LineaFactu - 1)("Saldo") = saldoDebito
            detFactura.Rows(LineaFactu - 1)("Moneda") = TextBox20.Text
            detFactura.Rows(LineaFactu - 1)("CodMoneda") = TextBox20.Tag
            ' "Codventa" and "saldoMonedaPrincipal" differ in case from the column names; DataRow
            ' falls back to a case-insensitive name match, so they reach those columns.
            detFactura.Rows(LineaFactu - 1)("Codventa") = TextBox18.Tag
            detFactura.Rows(LineaFactu - 1)("Importe") = ImporteDebito
            ' Text values are written into Decimal columns and converted by the DataRow;
            ' non-numeric text throws.
            detFactura.Rows(LineaFactu - 1)("CotizacionDebito") = TxtMoneda11.Text
            detFactura.Rows(LineaFactu - 1)("CotizacionDia") = TxtMoneda25.Text
            detFactura.Rows(LineaFactu - 1)("ImpRecibo") = importeRecibo
            detFactura.Rows(LineaFactu - 1)("CantidadDecimales") = cantdec
            detFactura.Rows(LineaFactu - 1)("FecVcto") = TextBox21.Text
            detFactura.Rows(LineaFactu - 1)("saldoMonedaPrincipal") = saldoMonedaprincipal
            detFactura.Rows(LineaFactu - 1)("CodPagare") = TextBox19.Tag
            detFactura.Rows(LineaFactu - 1)("SaldoCuota") = TxtMoneda14.Text
            detFactura.Rows(LineaFactu - 1)("ImpAfectarMonedaPrincipal") = importecuota
            LineaFactu = 0
            EstadoFactura = 0

        Else
            ' The new row gets Lin equal to the row count plus one. It is then filled through
            ' Rows(Nfilas - 1), which is the row just added because Rows.Add appends at the end.
            Nfilas = detFactura.Rows.Count + 1
            Dim dRowArticulo As DataRow = detFactura.NewRow()
            dRowArticulo("Lin") = Nfilas
            detFactura.Rows.Add(dRowArticulo)
            detFactura.Rows(Nfilas - 1)("TipoCompro") = TextBox17.Text
            detFactura.Rows(Nfilas - 1)("NumVenta") = TextBox18.Text
            detFactura.Rows(Nfilas - 1)("Cuota") = TextBox19.Text
            detFactura.Rows(Nfilas - 1)("Saldo") = saldoDebito
            detFactura.Rows(Nfilas - 1)("Moneda") = TextBox20.Text
            detFactura.Rows(Nfilas - 1)("CodMoneda") = TextBox20.Tag
            detFactura.Rows(Nfilas - 1)("Codventa") = TextBox18.Tag
            detFactura.Rows(Nfilas - 1)("Importe") = ImporteDebito
            detFactura.Rows(Nfilas - 1)("CotizacionDebito") = TxtMoneda11.Text
            detFactura.Rows(Nfilas - 1)("CotizacionDia") = TxtMoneda25.Text
            detFactura.Rows(Nfilas - 1)("ImpRecibo") = importeRecibo
            detFactura.Rows(Nfilas - 1)("CantidadDecimales") = cantdec
            detFactura.Rows(Nfilas - 1)("FecVcto") = TextBox21.Text
            detFactura.Rows(Nfilas - 1)("saldoMonedaPrincipal") = saldoMonedaprincipal
            detFactura.Rows(Nfilas - 1)("ImpAfectarMonedaPrincipal") = importecuota
            detFactura.Rows(Nfilas - 1)("CodPagare") = TextBox19.Tag
            detFactura.Rows(Nfilas - 1)("SaldoCuota") = TxtMoneda14.Text
        End If

    End Sub

    ''' <summary>
    ''' Shows 10 of the 18 columns in dgFacturas. MappingName must equal the table name "detFactura"
    ''' for the style to apply. "Importe a Pagar" displays ImpRecibo and "Importe Afectar" displays
    ''' Importe.
    ''' </summary>
    Private Sub MakeStyleFacturas()
        ' TABLA STYLE
        Dim dgf As New DataGridTableStyle()
        ' Base Style
        dgf.MappingName = "detFactura"
        dgf.AlternatingBackColor = Color.LightGray
        ' First column
        Dim csLin As New DataGridTextBoxColumn()
        csLin.MappingName = "Lin"
        csLin.HeaderText = "Lin"
        csLin.Width = 20
        dgf.GridColumnStyles.Add(csLin)
        ' Second column
        Dim cstipocompro As New DataGridTextBoxColumn()
        cstipocompro.MappingName = "TipoCompro"
        cstipocompro.HeaderText = "Comprobte"
        cstipocompro.Width = 70
        dgf.GridColumnStyles.Add(cstipocompro)
        ' third column
        Dim csnumventa As New DataGridTextBoxColumn()
        csnumventa.MappingName = "Numventa"
        csnumventa.HeaderText = "Numero"
        csnumventa.Width = 90
        dgf.GridColumnStyles.Add(csnumventa)

        Dim cscuota As New DataGridTextBoxColumn()
        cscuota.MappingName = "Cuota"
        cscuota.HeaderText = "Nro.Cuota"
        cscuota.Width = 90
        dgf.GridColumnStyles.Add(cscuota)

        Dim csimporte As New DataGridTextBoxColumn()
        csimporte.MappingName = "ImpRecibo"
        csimporte.HeaderText = "Importe a Pagar"
        csimporte.Width = 130
        dgf.GridColumnStyles.Add(csimporte)


        Dim csmoneda As New DataGridTextBoxColumn()
        csmoneda.MappingName = "Moneda"
        csmoneda.HeaderText = "Moneda"
        csmoneda.Width = 60
        dgf.GridColumnStyles.Add(csmoneda)

        Dim csMonedacotizac As New DataGridTextBoxColumn()
        csMonedacotizac.MappingName = "CotizacionDebito"
        csMonedacotizac.HeaderText = "Cotizacion"
        csMonedacotizac.Width = 90
        dgf.GridColumnStyles.Add(csMonedacotizac)

        Dim csImporteafectar As New DataGridTextBoxColumn()
        csImporteafectar.MappingName = "Importe"
        csImporteafectar.HeaderText = "Importe Afectar"
        csImporteafectar.Width = 100
        dgf.GridColumnStyles.Add(csImporteafectar)

        Dim csvencimiento As New DataGridTextBoxColumn()
        csvencimiento.MappingName = "FecVcto"
        csvencimiento.HeaderText = "Vencimiento"
        csvencimiento.Width = 90
        dgf.GridColumnStyles.Add(csvencimiento)


        Dim csSaldoCuota As New DataGridTextBoxColumn()
        csSaldoCuota.MappingName = "SaldoCuota"
        csSaldoCuota.HeaderText = "Saldo Cuota Debito"
        csSaldoCuota.Width = 90
        dgf.GridColumnStyles.Add(csSaldoCuota)
        ' Add new TableStyle to DataGrid
        dgf.SelectionBackColor = Color.PaleGreen
        dgFacturas.ReadOnly = True
        ' Existing styles are cleared first because the collection rejects a second style with the
        ' same MappingName.
        dgFacturas.TableStyles.Clear()
        dgFacturas.TableStyles.Add(dgf)

    End Sub

    ''' <summary>
    ''' Starts a new debit line by running limpiarFactura and then moving focus to TextBox17, whose
    ''' text becomes TipoCompro in MakeDatasetFacturas.
    ''' </summary>
    Public Sub AgregarNuevaFactura()
        limpiarFactura()
        TextBox17.Focus()

    End Sub

#End Region
End Class
