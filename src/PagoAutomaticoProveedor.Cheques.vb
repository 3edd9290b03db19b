' Runs the payment-method entry for an automatic supplier payment form: it moves focus between
' fields on the keyboard, looks up voucher types and banks, checks dates, exchange rates and
' amounts, and defines the in-memory cheque and invoice tables. Enter moves focus along fixed
' chains of fields. The '*' key opens a table search, and the key chosen there
' (Campo_clave_tablas) is used to bind the field to the matching code. Validating the amount calls
' verificaformapago, which reads the payment type in TextBox51 and, depending on EstadoFP, either
' reveals the cheque fields as they are or clears them and prefills due date and beneficiary.
' SaldoRecibo suggests the pending amount from TxtMoneda1 times TxtMoneda25 minus the lines
' already in detFormaPago, and all of this shares form-level state such as detCheque, detFactura,
' myDataSet, EstadoFP, EstadoChe and LineaChe.
Partial Public Class PagoAutomaticoProveedor
    Inherits System.Windows.Forms.Form

#Region "Forma de pago"
    '****************Paneles de ingreso de forma de pago
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        ' Asc gives the character code: 13 is Enter, 42 is '*' and 0 is the NUL character; each
        ' branch below tests one of these.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        ' The voucher-type search opens only while cmdGrabar is enabled; otherwise '*' falls
        ' through to the code-0 test and is typed normally.
        If KeyAscii = 42 And cmdGrabar.Enabled = True Then
            Dim dsDatos As New DataSet
            ' Buscar_Tabla shows a search over TIPOCOMPROBANTE and leaves the chosen key in
            ' Campo_clave_tablas; a zero key leaves both the text box and Label11 unchanged.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            ' DataBindings.Add throws if the Text property is already bound, so the binding from
            ' an earlier search is removed before a new one is added.
            TextBox4.DataBindings.Clear()
            dsDatos.Dispose()
            dsDatos.Clear()
            If Campo_clave_tablas <> 0 Then
                dsDatos = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
                ' The box shows the NUMCODIGO value from the returned table, while Label11 gets
                ' the description looked up by the same key.
                TextBox4.DataBindings.Add(New Binding("Text", dsDatos, "Table.NUMCODIGO"))
                Label11.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            End If
            ' Marking the key handled keeps the '*' itself from being inserted into the text.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows step backwards to TextBox3 or forwards to TextBox5, the same target Enter
    ''' uses.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' The shared helper gets the save button, the box and its label, and whatever text it
        ' returns is passed straight to Mensaje.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox4, Label11, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Enter walks the amount fields in the order TxtMoneda25, TxtMoneda26, TxtMoneda1, TxtMoneda2
    ''' and then TextBox51, the payment-type box.
    ''' </summary>
    Private Sub TxtMoneda25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda25.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            TxtMoneda26.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda26.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            TxtMoneda1.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            TxtMoneda2.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            TextBox51.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        ' Each check only shows a message and moves focus. The method still goes on to
        ' verificaformapago in every case except an empty amount.
        Dim Importe As Decimal
        If TxtMoneda5.Text.Length = 0 Then
            Mensaje("Cotizacion no puede quedar en blanco....")
            TxtMoneda5.Focus()
        End If
        If TxtMoneda6.Text.Length = 0 Then
            Mensaje("Cotizacion no puede quedar en blanco....")
            TxtMoneda6.Focus()
        End If
        If TxtMoneda4.Text.Length = 0 Then
            Mensaje("Ingrese Importe")
            Exit Sub
        End If
        ' The Decimal is filled by Visual Basic's implicit string conversion under the current
        ' culture, so text that is not a number raises an exception here.
        Importe = TxtMoneda4.Text
        ' The test is less-or-equal, so an amount of exactly 0 is rejected too.
        If Importe <= 0 Then
            Mensaje("Importe no puede ser menor a cero")
            TxtMoneda4.Focus()
        End If
        verificaformapago()
    End Sub
#End Region

#Region " Cheque "
    ''' <summary>
    ''' Each call points detCheque at a new, empty table with 16 columns; the column order of the
    ''' table follows the Add calls below, not the Dim lines.
    ''' </summary>
    Private Sub MakeTablaCheque()
        Dim Lin, NumBanco, CodBanco, NumeroCheque, CodMoneda As DataColumn
        Dim DesBanco, Moneda As DataColumn
        Dim Beneficiario, Vencimiento, Numero, CodTipoFP As DataColumn
        Dim ImpRecibo, Cotizacion1, Cotizacion2, CantDecimales, Importe As DataColumn
        Dim LineaFP As DataColumn

        detCheque = New DataTable("detCheque")
        Lin = New DataColumn("Lin", System.Type.GetType("System.Int64"))
        NumBanco = New DataColumn("NumBanco", System.Type.GetType("System.String"))
        DesBanco = New DataColumn("DesBanco", System.Type.GetType("System.String"))
        CodBanco = New DataColumn("CodBanco", System.Type.GetType("System.Int64"))
        NumeroCheque = New DataColumn("NumeroCheque", System.Type.GetType("System.String"))
        CodMoneda = New DataColumn("CodMoneda", System.Type.GetType("System.Int64"))
        Moneda = New DataColumn("Moneda", System.Type.GetType("System.String"))
        Importe = New DataColumn("Importe", System.Type.GetType("System.Decimal"))
        ImpRecibo = New DataColumn("ImpRecibo", System.Type.GetType("System.Decimal"))
        Cotizacion1 = New DataColumn("Cotizacion1", System.Type.GetType("System.Decimal"))
        Cotizacion2 = New DataColumn("Cotizacion2", System.Type.GetType("System.Decimal"))
        ' The column is named CantidadDecimales, not CantDecimales, so any code reading rows must
        ' use that name.
        CantDecimales = New DataColumn("CantidadDecimales", System.Type.GetType("System.Int64"))
        ' The due date is stored as text, so it keeps whatever format was typed;
        ' TextBox13_Validated only checks it with IsDate.
        Vencimiento = New DataColumn("Vencimiento", System.Type.GetType("System.String"))
        Beneficiario = New DataColumn("Beneficiario", System.Type.GetType("System.String"))
        LineaFP = New DataColumn("LineaFP", System.Type.GetType("System.Int64"))
        CodTipoFP = New DataColumn("CodTipoFP", System.Type.GetType("System.Int64"))

        detCheque.Columns.Add(Lin)
        detCheque.Columns.Add(CodTipoFP)
        detCheque.Columns.Add(NumBanco)
        detCheque.Columns.Add(DesBanco)
        detCheque.Columns.Add(NumeroCheque)
        detCheque.Columns.Add(CodBanco)
        detCheque.Columns.Add(CodMoneda)
        detCheque.Columns.Add(Moneda)
        detCheque.Columns.Add(Importe)
        detCheque.Columns.Add(ImpRecibo)
        detCheque.Columns.Add(Cotizacion1)
        detCheque.Columns.Add(Cotizacion2)
        detCheque.Columns.Add(CantDecimales)
        detCheque.Columns.Add(Vencimiento)
        detCheque.Columns.Add(Beneficiario)
        detCheque.Columns.Add(LineaFP)
    End Sub
    ''' <summary>
    ''' Describes seven visible columns with fixed pixel widths; the codes, quotes, currency and
    ''' LineaFP columns of detCheque get no column style.
    ''' </summary>
    Private Sub MakeStyleCheque()
        Dim ColumnaTextBox As DataGridTextBoxColumn
        Dim myGridStyle As New DataGridTableStyle
        myGridStyle.MappingName = "detcheque"
        myGridStyle.AlternatingBackColor = Color.LightGray
        ColumnaTextBox = New DataGridTextBoxColumn
        ColumnaTextBox.MappingName = "Lin"
        ColumnaTextBox.Width = 20
        myGridStyle.GridColumnStyles.Add(ColumnaTextBox)
        ColumnaTextBox = New DataGridTextBoxColumn
        ColumnaTextBox.MappingName = "NumBanco"
        ColumnaTextBox.Width = 60
        myGridStyle.GridColumnStyles.Add(ColumnaTextBox)
        ColumnaTextBox = New DataGridTextBoxColumn
        ColumnaTextBox.MappingName = "DesBanco"
        ColumnaTextBox.Width = 90
        myGridStyle.GridColumnStyles.Add(ColumnaTextBox)
        ColumnaTextBox = New DataGridTextBoxColumn
        ColumnaTextBox.MappingName = "NumeroCheque"
        ColumnaTextBox.Width = 90
        myGridStyle.GridColumnStyles.Add(ColumnaTextBox)
        ColumnaTextBox = New DataGridTextBoxColumn
        ColumnaTextBox.MappingName = "Importe"
        ColumnaTextBox.Width = 90
        myGridStyle.GridColumnStyles.Add(ColumnaTextBox)
        ColumnaTextBox = New DataGridTextBoxColumn
        ColumnaTextBox.MappingName = "Vencimiento"
        ColumnaTextBox.Width = 60
        myGridStyle.GridColumnStyles.Add(ColumnaTextBox)
        ColumnaTextBox = New DataGridTextBoxColumn
        ColumnaTextBox.MappingName = "Beneficiario"
        ColumnaTextBox.Width = 200
        myGridStyle.GridColumnStyles.Add(ColumnaTextBox)

        myGridStyle.SelectionBackColor = Color.PaleGreen
    End Sub
    Private Sub MakeDatasetCheque()
        ' A DataSet rejects a second table with the same name, so the table is only added when
        ' none named detCheque is there yet.
        If myDataSet.Tables.Contains("detCheque") = False Then
            myDataSet.Tables.Add(detCheque)
        End If
    End Sub

    ''' <summary>
    ''' Steps run in order: the table is made part of myDataSet, totals are refreshed, then focus
    ''' returns to the bank field for the next cheque.
    ''' </summary>
    Private Sub AceptaChe()
        Agregarche()
        TotalChe()
        TextBox7.Focus()
    End Sub
    Public Sub Agregarche()
        MakeDatasetCheque()
    End Sub
    Public Sub AgregarNuevaChe()
        limpiarChe()
        TextBox7.Focus()
    End Sub
    ''' <summary>
    ''' Empties the five cheque inputs and shows them with their four labels; TextBox7.Tag is not
    ''' reset, so it keeps the last bank code until TextBox7_Validated writes it again.
    ''' </summary>
    Private Sub limpiarChe()
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""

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
    End Sub
    ''' <summary>
    ''' LineaChe counts from 1 while Rows counts from 0, so LineaChe = 1 loads row 0; a LineaChe of
    ''' 0 or above the row count raises an index error.
    ''' </summary>
    Public Sub CargarLineaChe()
        ' The visible bank number goes to Text and the internal bank code to Tag, matching what
        ' TextBox7_Validated stores after a lookup.
        TextBox7.Text = detCheque.Rows(LineaChe - 1).Item("NumBanco")
        TextBox7.Tag = detCheque.Rows(LineaChe - 1).Item("CodBanco")
        TextBox8.Text = detCheque.Rows(LineaChe - 1).Item("DesBanco")
        TextBox11.Text = detCheque.Rows(LineaChe - 1).Item("NumeroCheque")
        TextBox13.Text = detCheque.Rows(LineaChe - 1).Item("Vencimiento")
        TextBox14.Text = detCheque.Rows(LineaChe - 1).Item("Beneficiario")

        TextBox7.Focus()

        ' EstadoChe is set to 2 only after an existing row has been copied into the fields.
        EstadoChe = 2
    End Sub

    Private Sub TotalChe()
    End Sub

    ''' <summary>
    ''' The trimmed TextBox51 text picks the path: "CHE" and "2" open the cheque fields, "EFE" and
    ''' "1" jump to cmdGrabar2, and any other value does nothing.
    ''' </summary>
    Private Sub verificaformapago()
        Select Case TextBox51.Text.Trim
            Case "CHE"
                ' With EstadoFP = 2 the fields are only made visible, so values already loaded
                ' stay; any other state clears them and fills defaults.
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
                    ' Today's short date is written in the current culture's format, so it passes
                    ' the IsDate check in TextBox13_Validated.
                    TextBox13.Text = Now.ToShortDateString
                    ' The beneficiary defaults to the text currently in Label10 and can be
                    ' overwritten.
                    TextBox14.Text = Label10.Text
                End If
            Case "EFE"
                cmdGrabar2.Focus()
            ' Same handling as "CHE", so the cheque fields open for either code.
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
                    limpiarChe()
                    TextBox7.Focus()
                    TextBox13.Text = Now.ToShortDateString
                    TextBox14.Text = Label10.Text
                End If
            Case "1"
                cmdGrabar2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter skips TextBox8 (the bank description) and goes to the cheque number; unlike TextBox4,
    ''' the '*' search here does not depend on cmdGrabar.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 42 Then
            Dim dsDatos As New DataSet
            Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox7.DataBindings.Clear()
            dsDatos.Dispose()
            dsDatos.Clear()
            If Campo_clave_tablas <> 0 Then
                dsDatos = sentFuncion.DsRecorrerTabla("NUMBANCO", "BANCO", "CODBANCO", Val(Campo_clave_tablas), EmpCodigo)
                TextBox7.DataBindings.Add(New Binding("Text", dsDatos, "Table.NUMCODIGO"))
                ' Trims the value that the binding has just put in the box.
                TextBox7.Text = TextBox7.Text.Trim
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The description is cleared first, so a failed or skipped lookup never leaves an old bank
    ''' name showing; an empty box skips the lookup and leaves Tag unchanged.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        TextBox7.Text = TextBox7.Text.ToUpper()
        TextBox8.Text = ""
        Dim codigo As Long
        Dim Monto As String
        If TextBox7.Text.Length > 0 Then
            ' Tag receives the bank code even when it is 0, so a code that is not found also
            ' overwrites any earlier valid code.
            codigo = sentFuncion.Validar_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox7.Text, EmpCodigo)
            TextBox7.Tag = codigo
            If codigo = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                ' The description is looked up by the typed NUMBANCO text, not by the code just
                ' stored in Tag.
                Monto = sentFuncion.Descripcion_Tabla("DESBANCO", "BANCO", "NUMBANCO", TextBox7.Text, EmpCodigo)
                TextBox8.Text = Monto
            End If
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox14.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' An empty due date is accepted; only non-empty text that IsDate rejects under the current
    ''' culture triggers the message.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim <> "" Then
            If IsDate(TextBox13.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox13.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter here wraps back to the bank field, closing the loop TextBox7, TextBox11, TextBox13,
    ''' TextBox14.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        ' Once the beneficiary passes validation, focus moves on to cmdGrabar2.
        cmdGrabar2.Focus()
    End Sub
    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus
        ' Each cheque field passes itself to MoverLinea with True when it gains focus.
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
    ''' With no Handles clause this runs only if it is attached elsewhere with AddHandler; the same
    ''' holds for the TextBox16 and TextBox22 handlers.
    ''' </summary>
    Private Sub TextBox15_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox16_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub
    '****************Paneles de ingreso de forma de pago
    Private Sub TextBox22_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        MoverLinea(sender, True)
    End Sub
#End Region

    '*************Verificar que hay saldo en los repecion 
    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated
        ' Val reads only the leading number, so "abc" gives 0 and is rejected, and "1,5" reads as
        ' 1; only a non-zero rate reaches SaldoRecibo, which divides by it.
        If Val(TxtMoneda5.Text) = 0 Then
            Mensaje("Cotizacion debe ser mayor a cero")
            TxtMoneda5.Focus()
        Else
            SaldoRecibo()
        End If
    End Sub

    '************verifica que no sobre saldo
    Private Sub SaldoRecibo()
        Dim i, cantdecimales As Integer
        Dim ImpFactura, ImpCalculoTL, Saldo As Decimal
        Dim importe, ImporteTL As Decimal
        ' Nothing is suggested unless TextBox50 has text and EstadoFP is not 2, so an amount
        ' loaded for an existing line is not overwritten.
        If TextBox50.Text.Length > 0 Then
            If EstadoFP <> 2 Then
                If TxtMoneda1.Text.Length = 0 Then
                    ' An empty total becomes 0 so the multiplication below has a number to work
                    ' with.
                    TxtMoneda1.Text = 0
                End If
                Saldo = 0
                ' The currency's decimal count from DecimalMoneda rounds the suggested amount,
                ' while cantdecimalRecibo rounds every value on the receipt side.
                cantdecimales = DecimalMoneda(TextBox50.Tag)
                ' The starting balance is the total times its rate, for example 1000 at rate 1
                ' gives 1000.
                Saldo = Math.Round(TxtMoneda1.Text * TxtMoneda25.Text, cantdecimalRecibo)
                ImpCalculoTL = 0
                If detFormaPago.Rows.Count > 0 Then
                    For i = 0 To detFormaPago.Rows.Count - 1
                        ' Each payment line already entered is converted with its Cotizacion1 and
                        ' subtracted; lines of 300 at rate 1 and 100 at rate 2 take 1000 down to
                        ' 500.
                        ImpCalculoTL = detFormaPago.Rows(i).Item("Importe")
                        ImpCalculoTL = ImpCalculoTL * detFormaPago.Rows(i).Item("Cotizacion1")
                        ImpCalculoTL = Math.Round(ImpCalculoTL, cantdecimalRecibo)
                        Saldo = Saldo - ImpCalculoTL
                    Next
                End If

                importe = TxtMoneda1.Text
                ' ImporteTL turns the remaining balance back into the total's currency, 500 / 1 =
                ' 500 in the example.
                ImporteTL = Math.Round(Saldo / TxtMoneda25.Text, cantdecimalRecibo)
                ' The suggested amount is the balance divided by the payment currency's rate, so
                ' 500 at rate 2 fills TxtMoneda4 with 250.
                TxtMoneda4.Text = Math.Round(Saldo / TxtMoneda5.Text, cantdecimales)
                ' When the total differs from the converted balance, importe becomes total minus
                ' suggestion, 1000 - 250 = 750 in the example, and the suggestion stays.
                If importe <> ImporteTL Then
                    importe = TxtMoneda1.Text - TxtMoneda4.Text
                End If
                ' A negative result resets the suggested amount to 0.
                If importe < 0 Then
                    TxtMoneda4.Text = 0
                End If
                TxtMoneda4.TextoText(TxtMoneda4.Text)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The payment-method panel and the debit panel are shown one at a time.
    ''' </summary>
    Private Sub cmdFormaPago_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFormaPago.Click
        PanelFP.Visible = True
        PanelDebitos.Visible = False
    End Sub

    Private Sub cmdDebitos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDebitos.Click
        ' Totals are recomputed before the debit panel is shown and brought in front of the other
        ' controls, with focus on TextBox17.
        TotalFacturas()
        PanelFP.Visible = False
        PanelDebitos.Visible = True
        PanelDebitos.BringToFront()
        TextBox17.Focus()
    End Sub
    ''' <summary>
    ''' Builds detFactura with 18 columns; most amounts, balances and rates are String columns and
    ''' only CotizacionDebito is Decimal, so sums over them need conversion.
    ''' </summary>
    Private Sub MakeTableFacturas()
        Dim Lin, TipoCompra, NumCompra, CantDecimales, Cuota As DataColumn
        Dim CodMoneda, CodCompra As DataColumn
        Dim Saldo, CotizacionDebito, Importe, ImpRecibo, ImpAfectarMonedaPrincipal As DataColumn
        Dim CotizacionDia, Moneda, CodPagare As DataColumn
        Dim SaldoCuota, FecVcto, SaldoMonedaPrincipal As DataColumn
        'Definicion de Tablas y columnas
        detFactura = New DataTable("detFactura")
        Lin = New DataColumn("Lin", System.Type.GetType("System.Int64"))
        ' The column is named TipoCompro, not TipoCompra, so code reading rows must use that name.
        TipoCompra = New DataColumn("TipoCompro", System.Type.GetType("System.String"))
        NumCompra = New DataColumn("NumCompra", System.Type.GetType("System.String"))
        Saldo = New DataColumn("Saldo", System.Type.GetType("System.String"))
        Moneda = New DataColumn("Moneda", System.Type.GetType("System.String"))
        CodMoneda = New DataColumn("CodMoneda", System.Type.GetType("System.Int64"))
        CodCompra = New DataColumn("CodCompra", System.Type.GetType("System.Int64"))
        Importe = New DataColumn("Importe", System.Type.GetType("System.String"))
        ImpRecibo = New DataColumn("ImpRecibo", System.Type.GetType("System.String"))
        CotizacionDebito = New DataColumn("CotizacionDebito", System.Type.GetType("System.Decimal"))
        CotizacionDia = New DataColumn("CotizacionDia", System.Type.GetType("System.String"))
        CantDecimales = New DataColumn("CantidadDecimales", System.Type.GetType("System.Int64"))
        SaldoCuota = New DataColumn("SaldoCuota", System.Type.GetType("System.String"))
        SaldoMonedaPrincipal = New DataColumn("SaldoMonedaPrincipal", System.Type.GetType("System.String"))
        ImpAfectarMonedaPrincipal = New DataColumn("ImpAfectarMonedaPrincipal", System.Type.GetType("System.String"))
        Cuota = New DataColumn("Cuota", System.Type.GetType("System.Int64"))
        FecVcto = New DataColumn("FecVcto", System.Type.GetType("System.String"))
        CodPagare = New DataColumn("CodPagare", System.Type.GetType("System.String"))
        detFactura.Columns.Add(Lin)
        detFactura.Columns.Add(TipoCompra)
        detFactura.Columns.Add(NumCompra)
        detFactura.Columns.Add(Saldo)
        detFactura.Columns.Add(Moneda)
        detFactura.Columns.Add(CodMoneda)
        detFactura.Columns.Add(CodCompra)
        detFactura.Columns.Add(Importe)
        detFactura.Columns.Add(ImpRecibo)
        detFactura.Columns.Add(CotizacionDebito)
        detFactura.Columns.Add(CotizacionDia)
        detFactura.Columns.Add(CantDecimales)
        detFactura.Columns.Add(Cuota)
        detFactura.Columns.Add(FecVcto)
        detFactura.Columns.Add(SaldoMonedaPrincipal)
        detFactura.Columns.Add(ImpAfectarMonedaPrincipal)
        detFactura.Columns.Add(CodPagare)
        detFactura.Columns.Add(SaldoCuota)
    End Sub
End Class
