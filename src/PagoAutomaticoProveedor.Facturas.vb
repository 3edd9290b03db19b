' Records the invoices paid by a supplier payment and handles the payment-method entry keys for
' the PagoAutomaticoProveedor form. AgregarFactura validates the invoice text boxes, then
' MakeDatasetFacturas writes them into a detFactura row in myDataSet2, and MakeStyleFacturas binds
' that table to dgFacturas. Clicking a grid row sets LineaFactu (1-based) and, through
' CargarLineaFactura, EstadoFactura = 2, so the next save overwrites that row instead of
' appending. The payment-method handlers move focus with Up/Down, validate and save rows through
' AceptaFP and TotalFP, and delete and renumber detFormaPago rows.
Option Strict Off
Option Explicit On

Imports System.data
Imports System.data.OleDb
Imports System.Drawing.Color
Imports System.Drawing.Font
Imports System.Drawing.FontStyle


Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Drawing.Image


Partial Public Class PagoAutomaticoProveedor
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "



#End Region

#Region " Facturas "

#Region "Formulario"


    ''' <summary>
    ''' Computes the amounts for one invoice line and either overwrites the row being edited or
    ''' appends a new one. With Option Strict Off, text boxes are converted to Decimal implicitly.
    ''' Empty boxes are first set to 0 so the conversions do not throw on an empty string.
    ''' </summary>
    Private Sub MakeDatasetFacturas()

        Dim cantDec, NumeroFila As Integer
        Dim easiente As DataRow
        Dim Saldo, SaldoRecibo, PagoRecibo As Decimal
        Dim ImpRe, SaldoFAC, Coti, ImpAfectar, ImpAfectarMP As Decimal

        TextBox3.Enabled = False

        If TxtMoneda9.Text.Length = 0 Then
            TxtMoneda9.Text = 0
        End If
        If TxtMoneda11.Text.Length = 0 Then
            TxtMoneda11.Text = 0
        End If
        If TextBox9.Text.Length = 0 Then
            TextBox9.Text = 0
        End If
        If TxtMoneda14.Text.Length = 0 Then
            TxtMoneda14.Text = 0
        End If
    
        ' PagoRecibo is the outstanding amount (TxtMoneda14), Saldo is the invoice rate
        ' (TxtMoneda11) and Coti is the day rate (TxtMoneda25). TxtMoneda25 gets no default, so an
        ' empty box makes this conversion throw.
        PagoRecibo = TxtMoneda14.Text
        Saldo = TxtMoneda11.Text
        Coti = TxtMoneda25.Text


        cantDec = DecimalMoneda(CLng(TextBox20.Tag)) 'moneda de la factura

        ImpAfectar = Math.Round(ImpAfectar, cantDec)

        ' The outstanding amount is converted to the main currency at the invoice rate. Example:
        ' 150 at rate 2 gives 300, rounded to candecimalMonedaPrincipal.
        SaldoFAC = Math.Round((PagoRecibo * Saldo), candecimalMonedaPrincipal)
        '######################################## casos por pagar #####1-----CASO
        ImpAfectar = TxtMoneda9.Text
        ImpRe = TxtMoneda9.Text
        ' When the currency in TextBox6.Tag differs from the invoice currency in TextBox20.Tag,
        ' the receipt amount is re-expressed in the invoice currency. Example: 100 × 40 / 20 =
        ' 200. Decimal division throws DivideByZeroException if Saldo is 0.
        If TextBox6.Tag <> TextBox20.Tag Then
            ImpAfectar = Math.Round(ImpRe * Coti / Saldo, cantDec)
        End If
        ' The main-currency amount always uses the day rate, whether or not the currencies differ.
        ImpAfectarMP = Math.Round(ImpRe * TxtMoneda25.Text, candecimalMonedaPrincipal)
        ' This is the receipt amount that would settle the whole outstanding balance. It runs
        ' unconditionally, so a day rate of 0 throws here even when both currencies match.
        SaldoRecibo = Math.Round(PagoRecibo * Saldo / Coti, cantdecimalRecibo)
        '############################################################
        If ImpAfectar > PagoRecibo Then 'en el caso de egreso no afectar mas de lo debito
            ImpAfectar = PagoRecibo
        ElseIf ImpAfectar < PagoRecibo Then
            If ImpRe = SaldoRecibo Then
                ImpAfectar = PagoRecibo
            End If
        End If
        ' The table is attached on the first call only, because adding a DataTable that already
        ' belongs to the DataSet throws ArgumentException.
        If myDataSet2.Tables.Contains("detFactura") = False Then
            myDataSet2.Tables.Add(detFactura)
        End If

        ' Edit mode, set by CargarLineaFactura. LineaFactu is 1-based, so the row index is
        ' LineaFactu - 1.
        If EstadoFactura = 2 Then
            detFactura.Rows(LineaFactu - 1)("TipoCompro") = TextBox17.Text
            detFactura.Rows(LineaFactu - 1)("NumCompra") = TextBox18.Text
            detFactura.Rows(LineaFactu - 1)("Cuota") = TextBox19.Text
            detFactura.Rows(LineaFactu - 1)("Saldo") = PagoRecibo
            detFactura.Rows(LineaFactu - 1)("Moneda") = TextBox20.Text
            detFactura.Rows(LineaFactu - 1)("CodMoneda") = TextBox20.Tag
            detFactura.Rows(LineaFactu - 1)("Codcompra") = TextBox18.Tag
            detFactura.Rows(LineaFactu - 1)("Importe") = ImpAfectar
            detFactura.Rows(LineaFactu - 1)("CotizacionDebito") = TxtMoneda11.Text
            detFactura.Rows(LineaFactu - 1)("CotizacionDia") = TxtMoneda25.Text
            detFactura.Rows(LineaFactu - 1)("ImpRecibo") = ImpRe
            detFactura.Rows(LineaFactu - 1)("CantidadDecimales") = cantDec
            detFactura.Rows(LineaFactu - 1)("FecVcto") = TextBox21.Text
            detFactura.Rows(LineaFactu - 1)("saldoMonedaPrincipal") = SaldoFAC
            detFactura.Rows(LineaFactu - 1)("CodPagare") = TextBox19.Tag
            detFactura.Rows(LineaFactu - 1)("SaldoCuota") = TxtMoneda14.Text
            detFactura.Rows(LineaFactu - 1)("ImpAfectarMonedaPrincipal") = ImpAfectarMP
            ' Both flags are reset so the next save appends unless another row is selected first.
            LineaFactu = 0
            EstadoFactura = 0

        Else
            ' Lin is set to Count + 1 and the row is appended. As long as rows are only appended,
            ' Lin equals position + 1, which dgFacturas_MouseUp relies on when it reads Lin back
            ' as LineaFactu.
            NumeroFila = detFactura.Rows.Count + 1
            easiente = detFactura.NewRow()
            easiente("Lin") = NumeroFila
            ' The row is added before its fields are filled, so the assignments below address it
            ' by index at the end of the table.
            detFactura.Rows.Add(easiente)

            detFactura.Rows(NumeroFila - 1)("TipoCompro") = TextBox17.Text
            detFactura.Rows(NumeroFila - 1)("NumCompra") = TextBox18.Text
            detFactura.Rows(NumeroFila - 1)("Cuota") = TextBox19.Text
            detFactura.Rows(NumeroFila - 1)("Saldo") = PagoRecibo
            detFactura.Rows(NumeroFila - 1)("Moneda") = TextBox20.Text
            detFactura.Rows(NumeroFila - 1)("CodMoneda") = TextBox20.Tag
            detFactura.Rows(NumeroFila - 1)("Codcompra") = TextBox18.Tag
            detFactura.Rows(NumeroFila - 1)("Importe") = ImpAfectar
            detFactura.Rows(NumeroFila - 1)("CotizacionDebito") = TxtMoneda11.Text
            detFactura.Rows(NumeroFila - 1)("CotizacionDia") = TxtMoneda25.Text
            detFactura.Rows(NumeroFila - 1)("ImpRecibo") = ImpRe
            detFactura.Rows(NumeroFila - 1)("CantidadDecimales") = cantDec
            detFactura.Rows(NumeroFila - 1)("FecVcto") = TextBox21.Text
            detFactura.Rows(NumeroFila - 1)("saldoMonedaPrincipal") = SaldoFAC
            detFactura.Rows(NumeroFila - 1)("ImpAfectarMonedaPrincipal") = ImpAfectarMP
            detFactura.Rows(NumeroFila - 1)("CodPagare") = TextBox19.Tag
            detFactura.Rows(NumeroFila - 1)("SaldoCuota") = TxtMoneda14.Text


        End If

    End Sub

    ''' <summary>
    ''' Builds the DataGrid style for detFactura. MappingName must equal the table name or the grid
    ''' ignores the style. Columns not listed here, such as CodMoneda, Codcompra and CodPagare, stay
    ''' in the table but are not shown.
    ''' </summary>
    Private Sub MakeStyleFacturas()
        Dim Ts As New DataGridTableStyle
        Dim ColTextoFact As DataGridTextBoxColumn

        Ts.MappingName = "detFactura"
        Ts.AlternatingBackColor = Color.LightGray

        ColTextoFact = New DataGridTextBoxColumn
        ColTextoFact.MappingName = "Lin"
        ColTextoFact.HeaderText = "Lin"
        ColTextoFact.Width = 20
        Ts.GridColumnStyles.Add(ColTextoFact)

        ColTextoFact = New DataGridTextBoxColumn
        ColTextoFact.MappingName = "TipoCompro"
        ColTextoFact.HeaderText = "Comprobte"
        ColTextoFact.Width = 70
        Ts.GridColumnStyles.Add(ColTextoFact)

        ColTextoFact = New DataGridTextBoxColumn
        ColTextoFact.MappingName = "NumCompra"
        ColTextoFact.HeaderText = "Numero"
        ColTextoFact.Width = 90
        Ts.GridColumnStyles.Add(ColTextoFact)

        ColTextoFact = New DataGridTextBoxColumn
        ColTextoFact.MappingName = "Cuota"
        ColTextoFact.HeaderText = "Nro.Cuota"
        ColTextoFact.Width = 90
        Ts.GridColumnStyles.Add(ColTextoFact)

        ColTextoFact = New DataGridTextBoxColumn
        ColTextoFact.MappingName = "ImpRecibo"
        ColTextoFact.HeaderText = "Importe a Pagar"
        ColTextoFact.Width = 130
        Ts.GridColumnStyles.Add(ColTextoFact)

        ColTextoFact = New DataGridTextBoxColumn
        ColTextoFact.MappingName = "Moneda"
        ColTextoFact.HeaderText = "Moneda"
        ColTextoFact.Width = 60
        Ts.GridColumnStyles.Add(ColTextoFact)

        ColTextoFact = New DataGridTextBoxColumn
        ColTextoFact.MappingName = "CotizacionDebito"
        ColTextoFact.HeaderText = "Cotizacion"
        ColTextoFact.Width = 90
        Ts.GridColumnStyles.Add(ColTextoFact)

        ColTextoFact = New DataGridTextBoxColumn
        ColTextoFact.MappingName = "Importe"
        ColTextoFact.HeaderText = "Importe Afectar"
        ColTextoFact.Width = 100
        Ts.GridColumnStyles.Add(ColTextoFact)

        ColTextoFact = New DataGridTextBoxColumn
        ColTextoFact.MappingName = "FecVcto"
        ColTextoFact.HeaderText = "Vencimiento"
        ColTextoFact.Width = 90
        Ts.GridColumnStyles.Add(ColTextoFact)

        ColTextoFact = New DataGridTextBoxColumn
        ColTextoFact.MappingName = "SaldoCuota"
        ColTextoFact.HeaderText = "Saldo Cuota Debito"
        ColTextoFact.Width = 90
        Ts.GridColumnStyles.Add(ColTextoFact)

        Ts.SelectionBackColor = Color.PaleGreen
        dgFacturas.ReadOnly = True

        ' The collection is cleared first because this runs on every save, and adding a second
        ' style with the same MappingName throws ArgumentException.
        dgFacturas.TableStyles.Clear()
        dgFacturas.TableStyles.Add(Ts)

    End Sub


#End Region

#Region "Procedimiento"

    ''' <summary>
    ''' Returns the invoice entry to append mode with empty fields, so the next AgregarFactura adds
    ''' a new row.
    ''' </summary>
    Public Sub AgregarNuevaFactura()
        limpiarFactura()
        LineaFactu = 0
        EstadoFactura = 0
        TextBox17.Focus()
    End Sub

    ''' <summary>
    ''' Reverse of MakeDatasetFacturas for the selected row. TxtMoneda25 is not restored, so on save
    ''' the amounts are recomputed with whatever day rate is currently on the form.
    ''' </summary>
    Public Sub CargarLineaFactura()

        ' LineaFactu is 1-based. Text fields and the Tags are restored from the row.
        TextBox17.Text = detFactura.Rows(LineaFactu - 1)("TipoCompro")
        TextBox20.Tag = detFactura.Rows(LineaFactu - 1)("CodMoneda")
        TextBox18.Tag = detFactura.Rows(LineaFactu - 1)("Codcompra")
        TextBox19.Tag = detFactura.Rows(LineaFactu - 1)("CodPagare")
        TextBox18.Text = detFactura.Rows(LineaFactu - 1)("NumCompra")
        TextBox19.Text = detFactura.Rows(LineaFactu - 1)("Cuota")
        TxtMoneda9.Text = detFactura.Rows(LineaFactu - 1)("ImpRecibo")
        TextBox20.Text = detFactura.Rows(LineaFactu - 1)("Moneda")
        TxtMoneda11.Text = detFactura.Rows(LineaFactu - 1)("CotizacionDebito")
        TxtMoneda14.Text = detFactura.Rows(LineaFactu - 1)("SaldoCuota")
        TextBox21.Text = detFactura.Rows(LineaFactu - 1)("FecVcto")
        TextBox17.Focus()
        ' Edit mode must be set before TotalFacturas, which subtracts the loaded row's ImpRecibo
        ' from the total.
        EstadoFactura = 2
        TotalFacturas()

    End Sub

    Public Sub AgregarFactura()

        ' Checks run in field order. The first empty field shows a message, gets focus, and stops
        ' the save.
        If TextBox17.Text.Length = 0 Then
            Mensaje("Ingrese Tipo de Comprobante")
            TextBox17.Focus()
        ElseIf TextBox18.Text.Length = 0 Then
            Mensaje("Ingrese Número de Comprobante")
            TextBox18.Focus()
        ElseIf TextBox19.Text.Length = 0 Then
            Mensaje("Ingrese el Número de Cuota")
            TextBox19.Focus()
        ElseIf TxtMoneda9.Text.Length = 0 Then
            Mensaje("Ingrese Monto a Cobrar")
            TxtMoneda9.Focus()
        ElseIf TxtMoneda11.Text.Length = 0 AndAlso TextBox6.Tag <> TextBox20.Tag Then
            Mensaje("Ingrese la Cotización")
            TxtMoneda11.Focus()
        Else
            ' Row update, style and binding must run in this order, because the table is attached
            ' to myDataSet2 inside MakeDatasetFacturas.
            MakeDatasetFacturas()
            MakeStyleFacturas()
            Me.dgFacturas.DataSource = myDataSet2.tables("detFactura")
        End If

    End Sub

    ''' <summary>
    ''' Resets the invoice fields. The Tags go back to 0 so later CLng(TextBox20.Tag) calls convert
    ''' without error.
    ''' </summary>
    Private Sub limpiarFactura()

        TextBox17.Text = ""
        TextBox23.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TextBox20.Text = ""
        TextBox20.Tag = 0
        TxtMoneda13.Text = ""
        TxtMoneda13.Tag = 0
        TxtMoneda14.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda11.Text = ""
        TextBox21.Text = ""

        TextBox17.Focus()
    End Sub

    ''' <summary>
    ''' Sums ImpRecibo over all rows and shows the total and what is left of TxtMoneda1 to allocate.
    ''' </summary>
    Private Sub TotalFacturas()
        Dim i As Integer
        Dim TotalImporte, pagaraf As Decimal
        TotalImporte = 0
        pagaraf = 0

        For i = 1 To detFactura.Rows.Count
            TotalImporte = TotalImporte + detFactura.Rows(i - 1)("ImpRecibo")
        Next

        ' In edit mode, the row being edited is left out of the total. Example: rows 100 and 50
        ' with the second loaded: 150 − 50 = 100, and with TxtMoneda1 = 500 the remainder is 400.
        If EstadoFactura = 2 Then TotalImporte = TotalImporte - TxtMoneda9.Text
        pagaraf = TxtMoneda1.Text - TotalImporte

        TxtMoneda12.TextoText(TotalImporte)
        TxtMoneda15.TextoText(pagaraf)

    End Sub
#End Region


#Region "Eventos"

    ''' <summary>
    ''' Maps a click on dgFacturas to a detFactura row and loads it for editing.
    ''' </summary>
    Private Sub dgFacturas_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgFacturas.MouseUp
        Try
            Dim myGrid As DataGrid
            Dim myHitInfo As DataGrid.HitTestInfo

            myGrid = sender
            myHitInfo = myGrid.HitTest(e.X, e.Y)
            ' Si hacen Click sobre la linea del encabezado
            ' salta la excepcion abajo
            LineaFactu = dgFacturas.Item(myHitInfo.Row, 0)
            dgFacturas.Select(myHitInfo.Row)
            CargarLineaFactura()

        Catch

        Finally

        End Try
    End Sub


#End Region

#End Region

#Region "formas de pago"

#Region "eventos"
    ''' <summary>
    ''' Saves a payment-method row. A bank in TextBox7 is required when TextBox51 is "CHE" or "2".
    ''' </summary>
    Private Sub cmdGrabar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar2.Click

        Select Case TextBox51.Text
            Case "CHE"
                If TextBox7.Text.Length = 0 Then
                    Mensaje("Ingrese el Banco")
                    TextBox7.Focus()
                    Exit Sub
                End If
            Case "2"
                If TextBox7.Text.Length = 0 Then
                    Mensaje("Ingrese el Banco")
                    TextBox7.Focus()
                    Exit Sub
                End If
        End Select

        AceptaFP()
        TotalFP()
        ' Fields are cleared only if AceptaFP set mFPAgregada. Otherwise the entry stays on screen
        ' for correction.
        If Not mFPAgregada Then Exit Sub
        limpiarFP()
        TotalFP()
        TextBox51.Focus()

    End Sub

    ''' <summary>
    ''' The KeyDown handlers below move focus with Up/Down and ignore other keys. TextBox51,
    ''' TextBox50, TxtMoneda5, TxtMoneda6 and TxtMoneda4 form a loop, and so do TextBox7, TextBox11,
    ''' TextBox13 and TextBox14.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox6.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TxtMoneda25_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda25.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda26.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TxtMoneda26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda26.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda25.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda26.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox51.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TextBox51_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox51.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox50.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TextBox50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox50.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox51.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox50.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TextBox51.Focus()
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' TextBox24, TextBox25 and TextBox8 pass focus on as soon as they receive it, so the cursor
    ''' never stays in them.
    ''' </summary>
    Private Sub TextBox24_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.GotFocus
        TextBox50.Focus()
    End Sub

    Private Sub TextBox25_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.GotFocus
        TxtMoneda5.Focus()
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox11.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TextBox8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.GotFocus
        TextBox7.Focus()
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox13.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox14.Focus()
            Case Else

        End Select

    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox7.Focus()
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' LineaFP = -1 means no row is selected, so CmdBorrar2 refuses to delete until a row is
    ''' chosen.
    ''' </summary>
    Private Sub CmdNuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuevo2.Click

        limpiarFP()
        LineaFP = -1
        EstadoFP = 0
        TextBox51.Focus()

    End Sub

    Private Sub CmdBorrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBorrar2.Click
        Dim fMsg As frmMensaje
        ' LineaFP is 1-based, so any value of 0 or less means no selection.
        If LineaFP <= 0 Then
            Mensaje("No ha selecionado ningún detalle para eliminar")
        Else
            fMsg = New frmMensaje
            fMsg.lblMensaje.Text = "Desea eliminar la Forma de Pago " & TextBox51.Text.Trim & "?"
            fMsg.ShowDialog()
            If fMsg.DialogResult = DialogResult.Yes Then
                Dim ds As New DataSet
                Dim i As Integer
                ' The 1-based line is converted to the row index before deleting.
                i = LineaFP - 1
                detFormaPago.Rows(i).Delete()
                Dim j As Integer
                ' Lin values are renumbered 1..Count so they keep matching row positions after the
                ' deletion.
                For j = 0 To detFormaPago.Rows.Count - 1
                    detFormaPago.Rows(j)("Lin") = j + 1
                Next
                ' With no payment rows left, TextBox6, TxtMoneda25 and TxtMoneda26 are editable
                ' again.
                If detFormaPago.Rows.Count = 0 Then
                    TextBox6.Enabled = True
                    TxtMoneda25.Enabled = True
                    TxtMoneda26.Enabled = True
                End If
                MakeStyleFormaPago()
                dgformas.DataSource = myDataSet.tables("detFormaPago")

                limpiarFP()
                EstadoFP = 0
                TotalFP()
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' whatever the answer.
            fMsg.Dispose()
        End If
    End Sub

    Private Sub CmdCargar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCargar1.Click

        AgregarFP()

    End Sub

#End Region

#Region "procedimientos"

    ''' <summary>
    ''' Converts the receipt amount into the invoice currency and shows it in TxtMoneda13, rounded
    ''' to the decimals of the currency in TextBox20.Tag.
    ''' </summary>
    Private Sub CalcularImporteFactura()
        Dim cand As Integer
        cand = DecimalMoneda(CLng(TextBox20.Tag))
        ' Double arithmetic means a zero TxtMoneda11 yields Infinity or NaN instead of an
        ' exception. Example: 100 × 40 / 20 = 200, rounded to the invoice currency's decimals.
        TxtMoneda13.Text = Math.Round(CDbl(TxtMoneda9.Text) * CDbl(TxtMoneda25.Text) / CDbl(TxtMoneda11.Text), cand)
        ' The rounded text is passed to both TxtMoneda13 setters so its two representations stay
        ' in step.
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
        TxtMoneda13.TextoText(TxtMoneda13.Text)
    End Sub


#End Region

#End Region

End Class
