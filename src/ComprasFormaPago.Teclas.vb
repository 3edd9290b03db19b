' Handles keyboard entry and line removal for the payment-method part of a purchase form, working
' on the detFormaPago table and on the per-type detail tables dtCheque, dtTarjeta, dtNotaCredito
' and dtRetencion, which point to a payment line through their LINEA column. Enter moves focus
' down a fixed chain of fields, the arrow keys move up and down the same chain, and "*" opens a
' lookup through MdBuscador whose chosen key, number and description fill the field's Tag, Text
' and often a label. After the amount fields, the payment code typed in TextBox5 picks which
' detail tab opens, and the last field on each of the cheque, card and credit-note tabs returns
' focus to the accept button on TabPage2. Removing a line also removes its typed detail, renumbers
' every remaining line and its detail rows, and rebuilds the converted total.
Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts on the row at lineaPago only after the user confirms, then resets the edit flags and
    ''' entry panels whether or not the row was removed; with lineaPago below zero only the grid
    ''' refresh, focus move and button disable at the end run.
    ''' </summary>
    Private Sub EliminarDetalleFormaPago()

        If lineaPago >= 0 Then
            If MsgBox("¿Está seguro de eliminar esta Forma de Pago?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Compra") = MsgBoxResult.Yes Then

                Dim tipoPago As Object

                ' The code is read as Object and compared by value against each string case; CHE
                ' and CHRH share the cheque removal, and a code not listed falls through with no
                ' detail removal call before the row itself is deleted.
                tipoPago = detFormaPago.Rows(lineaPago).Item("NUMTIPOPAGO")

                Select Case tipoPago
                    Case "CHE"
                        EliminaCheque()
                    Case "CHRH"
                        EliminaCheque()
                    Case "TAR"
                        EliminaTarjeta()
                    Case "NC"
                        EliminaNotaCredito()
                    Case "RET"
                        EliminaRetencion()
                End Select

                Dim i As Integer
                Dim j As Integer

                detFormaPago.Rows(lineaPago).Delete()

                For j = 1 To detFormaPago.Rows.Count
                    For i = 1 To dtCheque.Rows.Count
                        If dtCheque.Rows(i - 1).Item("LINEA") = detFormaPago.Rows(j - 1).Item("LIN") Then
                            dtCheque.Rows(i - 1).Item("LINEA") = j
                        End If
                    Next i
                    For i = 1 To dtTarjeta.Rows.Count
                        If dtTarjeta.Rows(i - 1).Item("LINEA") = detFormaPago.Rows(j - 1).Item("LIN") Then
                            dtTarjeta.Rows(i - 1).Item("LINEA") = j
                        End If
                    Next i
                    For i = 1 To dtNotaCredito.Rows.Count
                        If dtNotaCredito.Rows(i - 1).Item("LINEA") = detFormaPago.Rows(j - 1).Item("LIN") Then
                            dtNotaCredito.Rows(i - 1).Item("LINEA") = j
                        End If
                    Next i
                    For i = 1 To dtRetencion.Rows.Count
                        If dtRetencion.Rows(i - 1).Item("LINEA") = detFormaPago.Rows(j - 1).Item("LIN") Then
                            dtRetencion.Rows(i - 1).Item("LINEA") = j
                        End If
                    Next i
                    detFormaPago.Rows(j - 1).Item("LIN") = j
                Next j

                ' Rebuilds the total from scratch by passing each line through the cotizacion1 and
                ' TxtImporteFormaPago boxes, so after the loop those boxes hold the values of the
                ' last line; with no lines left the loop does not run and the total becomes 0.
                importeIngresado = 0
                For i = 0 To detFormaPago.Rows.Count - 1
                    cotizacion1.Text = CStr(detFormaPago.Rows(i).Item("Cotizacion1"))
                    TxtImporteFormaPago.Text = CStr(detFormaPago.Rows(i).Item("IMPORTE"))
                    ' When the form's currency has zero decimals in the MONEDA table, amounts
                    ' round to whole units; otherwise they round to Principal.CANDECIMALESIMPORTE
                    ' places. The lookup depends only on NumMoneda, so every pass gets the same
                    ' answer.
                    If (Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", NumMoneda, CStr(Principal.EmpCodigo))) = 0 Then
                        canDecimalesRedondeoFormaPago = 0
                    Else
                        canDecimalesRedondeoFormaPago = Principal.CANDECIMALESIMPORTE
                    End If
                    ' Each line is converted into the form's currency as amount times its own rate
                    ' divided by the rate in TxtMonedaC1, and rounded before it is added. Example:
                    ' 100 at rate 7000 with TxtMonedaC1 at 1 and zero decimals adds 700000. The
                    ' text boxes are multiplied through implicit string-to-number conversion.
                    importeIngresado += Math.Round((TxtImporteFormaPago.Text * cotizacion1.Text) / TxtMonedaC1.Text, canDecimalesRedondeoFormaPago)
                Next
                TxtTotalFormaPago.Text = importeIngresado
                TxtTotalFormaPago.TextoSQL(TxtTotalFormaPago.Text)
                CalcularVuelto()

            Else

                ' Declining keeps the row and only clears its grid selection; the reset that
                ' follows still runs.
                dgFormaPago.UnSelect(linea)

            End If
            ' Whether or not the deletion went ahead, every edit flag is cleared and every entry
            ' panel emptied, so the next entry starts as a new line rather than an edit.
            modificarFormaPago = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
            modificarRetencion = False
            limpiarFormaDePago()
            LimpiarCheque()
            LimpiarTarjeta()
            LimpiarNotaCredito()
            LimpiarRetencion()
        End If
        ' Runs even when no line was selected, redrawing the grid and returning focus to the
        ' payment code field.
        MostrarDataGridFormaPago()
        TextBox5.Focus()
        cmdEliminaFormaPago.Enabled = False
    End Sub

    ''' <summary>
    ''' Empties the current payment line's entry fields and the lookup keys kept in their Tag; lines
    ''' already in detFormaPago and the detail panels are left alone.
    ''' </summary>
    Private Sub limpiarFormaDePago()
        TextBox5.Tag = 0
        TextBox5.Text = ""
        TextBox24.Tag = 0
        TextBox24.Text = ""
        Label55.Text = ""
        Label60.Text = ""
        TxtMoneda36.Text = ""
        TxtMoneda34.Text = ""
        TxtMoneda32.Text = ""
        TextBox1.Text = ""
        TextBox1.Tag = 0
        TextBox2.Text = ""
        TextBox2.Tag = 0
        Label2.Text = ""
    End Sub

    ''' <summary>
    ''' Starting a new line only clears the entry fields and puts focus on the payment code; nothing
    ''' is added to detFormaPago here.
    ''' </summary>
    Public Sub agregarNuevaFormaPago()

        limpiarFormaDePago()
        TextBox5.Focus()

    End Sub

    ''' <summary>
    ''' Reads IMPORTE and Cotizacion1 straight from the table with CDec, so unlike the deletion path
    ''' it leaves the amount and rate boxes untouched. Tot1 starts at zero, so an empty table gives
    ''' "0", and the result is written only through TextoSQL.
    ''' </summary>
    Private Sub MakeTotalesFormaPago()
        Dim i As Integer
        Dim Tot1 As Decimal

        ' This converts and rounds each line the same way as the total rebuilt in
        ' EliminarDetalleFormaPago. A line whose IMPORTE is DBNull makes CDec fail.
        If (Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", NumMoneda, CStr(Principal.EmpCodigo))) = 0 Then
            canDecimalesRedondeoFormaPago = 0
        Else
            canDecimalesRedondeoFormaPago = Principal.CANDECIMALESIMPORTE
        End If
        For i = 1 To detFormaPago.Rows.Count
            Tot1 = Tot1 + Math.Round((CDec(detFormaPago.Rows(i - 1).Item("IMPORTE")) * CDec(detFormaPago.Rows(i - 1).Item("Cotizacion1"))) / CDec(TxtMonedaC1.Text), canDecimalesRedondeoFormaPago)
        Next
        TxtTotalFormaPago.TextoSQL(CStr(Tot1))

    End Sub

    ''' <summary>
    ''' Clears the whole payment list: besides the entry fields it empties detFormaPago and unbinds
    ''' the grid and its table styles. It leaves TextBox24, Label55, TxtMoneda36 and TxtMoneda34 as
    ''' they are and does not touch the detail tables.
    ''' </summary>
    Private Sub limpiarDetalleFormaPago()
        TextBox5.Tag = 0
        TextBox5.Text = ""
        Label60.Text = ""
        TxtMoneda32.Text = ""
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Tag = 0
        TextBox2.Text = ""
        Label2.Text = ""
        detFormaPago.Rows.Clear()
        dgFormaPago.TableStyles.Clear()
        dgFormaPago.DataSource = Nothing
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter on the payment code decides the next field: an empty code leaves the section for
        ' cmdAceptar, the codes "EFE" and "AVxxx" go through the cash box and concept fields
        ' first, and any other code skips straight to the currency.
        If KeyAscii = 13 Then
            If TextBox5.Text.Trim = "" Then
                cmdAceptar.Focus()
            Else
                If TextBox5.Text.Trim = "EFE" Or TextBox5.Text.Trim = "AVxxx" Then
                    TextBox1.Focus()
                Else
                    TextBox24.Focus()
                End If
            End If
        End If

        ' "*" opens the payment type lookup limited to active types; setting e.Handled keeps the
        ' asterisk out of the box.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOPAGO", "DESTIPOPAGO", "CODTIPOPAGO", "NUMTIPOPAGO", "Buscar Forma de Pago", "ESTADO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key means nothing was picked in the lookup, so the field keeps its earlier
            ' value.
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox5.Text = MdBuscador.Campo_numero_tablas.Trim
                Label60.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        ' KeyAscii is a local copy and is never changed in this handler, so this only fires for a
        ' NUL character; this field applies no character filter.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 42 Then
            ' The cash box lookup joins CAJA with COBRADOR so the list shows the collector's name;
            ' only the number and key are copied back, with no label.
            MdBuscador.Buscar_Tabla("CAJA C INNER JOIN COBRADOR CO ON C.CODCOBRADOR = CO.CODCOBRADOR", "CO.DESCOBRADOR", "NUMCAJA", "NUMEROCAJA", "Buscar Cajas", "C.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox1.Text = MdBuscador.Campo_numero_tablas.Trim
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox24.Focus()
        End If

        If KeyAscii = 42 Then
            ' The cash concept comes from TIPOEGRESO with no extra filter and fills TextBox2 and
            ' Label2.
            MdBuscador.Buscar_Tabla("TIPOEGRESO", "DESTIPOEGRESO", "CODTIPOEGRESO", "NUMTIPOEGRESO", "Buscar Concepto de Caja", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox2.Text = MdBuscador.Campo_numero_tablas.Trim
                Label2.Text = MdBuscador.Campo_descripcion_tablas.Trim
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' From the currency, Enter moves through the three amount fields TxtMoneda36, TxtMoneda34
        ' and TxtMoneda32 in that order.
        If KeyAscii = 13 Then
            TxtMoneda36.Focus()
        End If

        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox24.Tag = MdBuscador.Campo_clave_tablas.Trim
                TextBox24.Text = MdBuscador.Campo_numero_tablas.Trim
                Label55.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' Enter on the last amount field routes by payment code: CHE and CHRH open TabPage3
            ' and prefill TextBox26 with the supplier and TextBox28 with Fecha1, TAR opens
            ' TabPage4, NC opens TabPage5 and RET opens TabPage6.
            Select Case TextBox5.Text.Trim
                Case "CHE"
                    Me.TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    TextBox26.Tag = CodProveedor
                    TextBox26.Text = DesProveedor
                    TextBox28.Text = Fecha1.Text
                Case "CHRH"
                    Me.TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    TextBox26.Tag = CodProveedor
                    TextBox26.Text = DesProveedor
                    TextBox28.Text = Fecha1.Text
                Case "TAR"
                    Me.TabControl1.SelectedTab = TabPage4
                    TextBox32.Focus()
                Case "NC"
                    Me.TabControl1.SelectedTab = TabPage5
                    TextBox33.Focus()
                Case "RET"
                    Me.TabControl1.SelectedTab = TabPage6
                    TextBox6.Focus()
                ' Any other code has no detail tab, so all four detail panels are cleared, leaving
                ' no detail data from an earlier entry, and focus goes to the accept button.
                Case Else
                    LimpiarCheque()
                    LimpiarTarjeta()
                    LimpiarNotaCredito()
                    LimpiarRetencion()
                    cmdAceptaFormaPago.Focus()
            End Select
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda36.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda34.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda34.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda32.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Only characters found in Principal.StringCadena are accepted; any other key sets
        ' KeyAscii to 0 and is swallowed by the e.Handled line at the end, so Enter and "*" act
        ' here only if that string contains them.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox29.Focus()
            End If

            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Here the picked key is compared with the string "0" and stored through Val, so
                ' the Tag holds a number that the account lookup on TextBox29 reads back.
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox30.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox30.Text = MdBuscador.Campo_numero_tablas
                    Label67.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' TextBox27 and TextBox26 only filter input and pass focus along the cheque chain, with no
    ''' lookup.
    ''' </summary>
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox26.Focus()
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
            If KeyAscii = 42 Then
                ' Debit type lookup; Enter then moves on to the cheque type in TextBox4.
                MdBuscador.Buscar_Tabla("TIPODEBITO", "DESTIPODEBITO", "CODTIPODEBITO", "NUMTIPODEBITO", "Buscar Tipo de Débito", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox3.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox3.Text = MdBuscador.Campo_numero_tablas
                    Label5.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox27.Focus()
            End If
            If KeyAscii = 42 Then
                ' Cheque type lookup; Enter then moves on to TextBox27.
                MdBuscador.Buscar_Tabla("TIPOCHEQUE", "DESTIPOCHEQUE", "CODTIPOCHEQUE", "NUMTIPOCHEQUE", "Buscar Tipo de Cheque", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox4.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox4.Text = MdBuscador.Campo_numero_tablas
                    Label7.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox28.Focus()
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' This date field has its own filter of digits, "/", "*", backspace, Enter and space
        ' instead of Principal.StringCadena.
        Dim filtroDatoTextBox28 As String = "0123456789/*" & vbBack & vbCr & " "

        If InStr(filtroDatoTextBox28, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' This inserts the separators as the date is typed. After two and after five
            ' characters, any key but backspace, "/" or Enter appends "/". Example: keys 0,1,0,2 give "01/02".
            If KeyAscii <> 8 And KeyAscii <> 47 And KeyAscii <> 13 And (TextBox28.Text.Length = 2 Or TextBox28.Text.Length = 5) Then
                TextBox28.AppendText("/")
            End If
            ' Enter ends cheque entry and returns to the accept button on TabPage2.
            If KeyAscii = 13 Then
                Me.TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaPago.Focus()
            End If
            If KeyAscii = 42 Then
                ' "*" replaces whatever was typed with the date thirty days from today in the
                ' system's short date format.
                TextBox28.Text = Now.AddDays(30).ToShortDateString
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Card type field: Enter goes to TextBox31, and "*" looks up TIPOTARJETA.
    ''' </summary>
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox31.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", "Buscar Tipo de Tarjetas", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox32.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox32.Text = MdBuscador.Campo_numero_tablas
                    Label68.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The last card field accepts any key, and Enter returns to the accept button on TabPage2.
    ''' </summary>
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TabControl1.SelectedTab = TabPage2
            cmdAceptaFormaPago.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim filtroDatoTextBox33 As String = "01234567890" & vbBack & vbCr

        ' The credit note field filters on Principal.StringCadena, and Enter returns to the accept
        ' button on TabPage2.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaPago.Focus()
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                ' The account list is limited to the bank chosen in TextBox30, read through Val of
                ' its Tag; with no bank picked, Val gives 0 and the filter uses CODBANCO = 0.
                MdBuscador.Buscar_Tabla("CUENTABANCARIA", "DESCRIPCION", "CODBANCO", "NUMCUENTA", "Buscar Cuenta Bancaria", "CODBANCO = " & Val(TextBox30.Tag) & " AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox29.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox29.Text = MdBuscador.Campo_numero_tablas
                    Label50.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        ' The arrow keys follow the same chain as Enter, and Fecha2 sits at both ends: Up from the
        ' payment code and Down from the last amount field both go there.
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox24.Focus()
        End Select
    End Sub

    Private Sub TextBox24_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox24.KeyDown
        ' Up from the currency goes back to the payment code, skipping the cash box and concept
        ' fields, which matches the Enter path for codes other than "EFE" and "AVxxx".
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda36.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda36.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox24.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda34.Focus()
        End If
    End Sub

    Private Sub TxtMoneda34_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda34.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda36.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            TxtMoneda32.Focus()
        End If
    End Sub

    Private Sub TxtMoneda32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda32.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda34.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            Fecha2.Focus()
        End If
    End Sub

    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        ' On the cheque tab the arrows step through bank, account, debit type, cheque type,
        ' TextBox27 and TextBox26 in the same order as Enter.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox29.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox27.Focus()
        End Select
    End Sub

    Private Sub TextBox27_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox27.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub

End Class
