' Manages the payment-method line of a receipt form, where the user enters a payment type, a
' currency, two exchange rates and an amount. When any of these boxes gains focus, MoverLinea
' moves six thin line controls so they frame it. Pressing Enter moves focus through TextBox51,
' TextBox50, TxtMoneda5, TxtMoneda6 and TxtMoneda4, then to cmdGrabar2. On validation, codes are
' looked up in the TIPOPAGO and MONEDA tables for EmpCodigo, and each box's internal code is kept
' in its Tag; a valid currency loads its rates for the receipt date. AceptaFP checks the line,
' binds dgformas to myDataSet's detFormaPago table and, on success, clears the line, while
' CargarLineaFP loads row LineaFP back into the boxes.
Partial Public Class Paganzas
    Inherits System.Windows.Forms.Form

#Region "Funciones Generales"

#Region "Recibo"

#Region "Forma De Pago"
    'FUNCION PARA VARIOS TXT
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        ' All six lines are brought to the front first, so they are drawn on top of the focused
        ' box and its neighbours.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        ' Every handler in this file passes True, so the frame is always shown on focus.
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        ' Because a is typed Object, Location, Width and Height are resolved at run time. For a
        ' box at (100, 50) that is 80 wide and 20 high, the lines get these bounds: Linea1 (98,
        ' 25, 3, 45), Linea2 (98, 69, 84, 3), Linea3 (179, 48, 3, 22), Linea4 (164, 48, 15, 3),
        ' Linea5 (162, 25, 3, 25) and Linea6 (98, 25, 64, 3).
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Each GotFocus handler passes its sender, so the frame follows whichever box has focus.
    ''' </summary>
    Private Sub TextBox51_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox51.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox50_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox50.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda5_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda6_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda4_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox51_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox51.KeyPress
        ' The key is compared by its character code: 13 is Enter and 42 is the asterisk.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim DtsTipoPagos As DataSet

        If KeyAscii = 13 Then TextBox50.Focus()
        ' The asterisk opens the payment-type search only while cmdGrabar is enabled; after the
        ' search, Campo_clave_tablas is read as the chosen CODTIPOPAGO.
        If KeyAscii = 42 And cmdGrabar.Enabled = True Then
            DtsTipoPagos = New DataSet
            Call MdBuscador.Buscar_Tabla("TIPOPAGO", "DESTIPOPAGO", "CODTIPOPAGO", "NUMTIPOPAGO", "Buscar Forma de Pago", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Old bindings are cleared first, because adding a second Text binding to the same
            ' control property raises an error.
            TextBox51.DataBindings.Clear()
            DtsTipoPagos.Dispose()
            DtsTipoPagos.Clear()
            ' The row whose CODTIPOPAGO equals Val(Campo_clave_tablas) is fetched, and its
            ' NUMCODIGO is then shown through the binding.
            DtsTipoPagos = sentFuncion.DsRecorrerTabla("NUMTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", Val(Campo_clave_tablas), EmpCodigo)
            TextBox51.DataBindings.Add(New System.Windows.Forms.Binding("Text", DtsTipoPagos, "Table.NUMCODIGO"))
            TextBox24.Text = sentFuncion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", Val(Campo_clave_tablas), EmpCodigo)
            ' The Tag holds the internal code, matching what the Validated handler stores.
            TextBox51.Tag = Campo_clave_tablas
            ' Marking the key handled keeps the asterisk out of the box.
            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox51_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox51.Validated
        Dim sCodTipoPago As Long, sDesTipoPago As String
        ' A payment type is only checked once the receipt amount in TxtMoneda1 is filled in;
        ' otherwise focus goes back there and no lookup runs.
        If TxtMoneda1.Text.Length = 0 Then
            Call Mensaje("Ingrese del Recibo")
            Call TxtMoneda1.Focus()
            Exit Sub
        End If
        If TextBox51.Text.Length > 0 Then
            ' The text is uppercased before the lookup so that the typed number matches
            ' NUMTIPOPAGO.
            TextBox51.Text = TextBox51.Text.ToUpper
            TextBox24.Text = ""
            sCodTipoPago = sentFuncion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", TextBox51.Text, EmpCodigo)
            ' The Tag is set even when the result is 0, so an earlier valid code does not stay
            ' behind after a failed lookup.
            TextBox51.Tag = sCodTipoPago
            If sCodTipoPago = 0 Then
                Call Mensaje("Codigo no existe...Verifique!!!")
                TextBox51.Focus()
            Else
                sDesTipoPago = sentFuncion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", TextBox51.Text, EmpCodigo)
                TextBox24.Text = sDesTipoPago
            End If
        End If
    End Sub

    Private Sub TextBox50_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox50.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda5.Focus()
        End If
    End Sub


    Private Sub TextBox50_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox50.Validated
        Dim sCodMoneda As Long, sDesMoneda As String

        ' Currency checks run only while cmdGrabar is enabled.
        If Me.cmdGrabar.Enabled = True Then

            ' The description is cleared first, so a failed lookup leaves it blank.
            TextBox25.Text = ""

            If TextBox50.Text.Length > 0 Then
                sCodMoneda = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox50.Text, EmpCodigo)
                ' A result of 0 from Validar_Tabla means the number was not found, as the next
                ' check shows.
                TextBox50.Tag = sCodMoneda 'CODMONEDA VE GUARDANDO EN EL TAG
                If sCodMoneda = 0 Then
                    Call Mensaje("Codigo no existe...Verifique!!!")
                    TextBox50.Focus()
                Else
                    sDesMoneda = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox50.Text, EmpCodigo)
                    TextBox25.Text = sDesMoneda
                    ' The rates are loaded before SaldoRecibo, because the condition below reads
                    ' TxtMoneda5.
                    MonedaCotizacion()
                    ' AndAlso stops an empty string from reaching the numeric comparison with 0.
                    If TxtMoneda5.Text.Length > 0 AndAlso TxtMoneda5.Text > 0 Then
                        SaldoRecibo()
                    End If
                End If
            End If

        End If
    End Sub

    'BUSCA LA COTIZACION DE LA MONEDA SEGUN LA FECHA DEL RECIBO
    Private Sub MonedaCotizacion()
        Try
            Dim DtsMCotizacion As New DataSet
            ' The query uses the company, the currency code in TextBox50.Tag and the receipt date
            ' in TextBox9; if the Tag cannot be converted by CLng, control goes to Catch.
            DtsMCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox50.Tag), TextBox9.Text)
            'VERIFICAR = SI NO LIMPIO EL DATASET NO SE MUESTRA LA CONSULTA 
            TxtMoneda5.DataBindings.Clear()
            TxtMoneda6.DataBindings.Clear()
            ' Each box is bound to a column of the result's "Table", so it shows the first row's
            ' selling rates.
            TxtMoneda5.DataBindings.Add(New System.Windows.Forms.Binding("Text", DtsMCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda6.DataBindings.Add(New System.Windows.Forms.Binding("Text", DtsMCotizacion, "Table.Cotizacion2Venta"))

            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        Catch ex As Exception
            ' On any error, the bindings and text are cleared so the boxes do not keep an earlier
            ' currency's rates.
            TxtMoneda5.DataBindings.Clear()
            TxtMoneda6.DataBindings.Clear()
            TxtMoneda5.Text = ""
            TxtMoneda6.Text = ""
            ' Finally still runs after this Exit Sub, so a failure also shows the missing-rate
            ' message.
            Exit Sub
        Finally
            ' Because of Or, an empty value in either rate box shows the message.
            If TxtMoneda5.Text.Length = 0 Or TxtMoneda6.Text.Length = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & TextBox9.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            ' The amount is the last field, so Enter moves on to cmdGrabar2.
            cmdGrabar2.Focus()
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' This flag becomes True only at the end of AgregarFP, after every check has passed; AceptaFP
    ''' reads it to decide whether to clear the line.
    ''' </summary>
    Private mFPAgregada As Boolean

    Public Sub AceptaFP()
        ' If a check fails, the flag stays False, so the line is not cleared and the user keeps
        ' the values typed so far.
        AgregarFP()
        If mFPAgregada Then AgregarNuevaFP()
    End Sub

    Public Sub AgregarFP()
        ' Resetting the flag here means every early Exit Sub below leaves it False.
        mFPAgregada = False
        Dim ImporteFP As Decimal, CotVenta As Decimal

        If TextBox51.Text.Length = 0 Then
            Call Mensaje("Ingrese Forma de Pago")
            TextBox51.Focus()
            Exit Sub
        End If

        If TextBox50.Text.Length = 0 Then
            Call Mensaje("Ingrese la Moneda")
            TextBox50.Focus()
            Exit Sub
        End If

        If TxtMoneda4.Text.Length = 0 Then
            Call Mensaje("Ingrese Importe de Forma de Pago")
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' Only the length was checked, so text that is not numeric makes CDec throw here.
        ImporteFP = CDec(TxtMoneda4.Text)

        ' Zero and negative amounts are rejected, including the "0" that limpiarFP writes.
        If ImporteFP <= 0 Then
            Call Mensaje("Ingrese Importe de Forma de Pago")
            TxtMoneda4.Focus()
            Exit Sub
        End If

        If TxtMoneda5.Text.Length = 0 Then
            Call Mensaje("Ingrese Cotizacion")
            TxtMoneda5.Focus()
            Exit Sub
        End If

        CotVenta = CDec(TxtMoneda5.Text)

        MakeDatasetFormaPago()
        MakeStyleFormaPago()
        ' The grid is rebound after the two Make methods run, so it shows the current detFormaPago
        ' table.
        dgformas.DataSource = myDataSet.tables("detFormaPago")
        mFPAgregada = True

    End Sub

    Public Sub AgregarNuevaFP()
        limpiarFP()
        TextBox51.Focus()
    End Sub

    Private Sub limpiarFP()
        TextBox50.Text = ""
        TextBox51.Text = ""
        ' The rate and amount boxes are reset to "0" instead of an empty string, so the amount
        ' still has to be replaced before AgregarFP accepts a new line.
        TxtMoneda5.Text = CStr(0)
        TxtMoneda6.Text = CStr(0)
        TxtMoneda4.Text = CStr(0)
        TextBox24.Text = ""
        TextBox25.Text = ""
        ' The total and change labels take the receipt currency's symbol from SimboloMonedaRecibo.
        Label22.Text = "Total " & SimboloMonedaRecibo
        lblDiferencia.Text = "Vuelto" & SimboloMonedaRecibo
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""

        ' The bank and cheque boxes are emptied and hidden, along with their labels.
        TextBox7.Visible = False
        TextBox8.Visible = False
        TextBox11.Visible = False
        TextBox13.Visible = False
        TextBox14.Visible = False

        Label60.Visible = False
        Label61.Visible = False
        Label63.Visible = False
        Label64.Visible = False
    End Sub

    Public Sub CargarLineaFP()
        ' LineaFP is one-based, so LineaFP = 1 reads row 0 of detFormaPago.
        TextBox51.Text = detFormaPago.Rows(LineaFP - 1).Item("TipoPago")
        TextBox50.Text = detFormaPago.Rows(LineaFP - 1).Item("Moneda")
        TxtMoneda5.Text = detFormaPago.Rows(LineaFP - 1).Item("Cotizacion1")
        TxtMoneda6.Text = detFormaPago.Rows(LineaFP - 1).Item("Cotizacion2")
        TxtMoneda4.Text = detFormaPago.Rows(LineaFP - 1).Item("Importe")
        EstadoFP = 2
        TextBox7.Text = detFormaPago.Rows(LineaFP - 1).Item("NumBanco")
        TextBox7.Tag = detFormaPago.Rows(LineaFP - 1).Item("CodBanco")
        TextBox8.Text = detFormaPago.Rows(LineaFP - 1).Item("DesBanco")
        ' codigoBanco and NumeroCheque are filled from the same row as the boxes, so they match
        ' the loaded line.
        codigoBanco = detFormaPago.Rows(LineaFP - 1).Item("CodBanco")
        TextBox11.Text = detFormaPago.Rows(LineaFP - 1).Item("NumeroCheque")
        NumeroCheque = detFormaPago.Rows(LineaFP - 1).Item("NumeroCheque")
        TextBox13.Text = detFormaPago.Rows(LineaFP - 1).Item("Vencimiento")
        TextBox14.Text = detFormaPago.Rows(LineaFP - 1).Item("Beneficiario")
        EstadoChe = 2

        ' Focus returns to the payment-type box, the start of the Enter chain.
        TextBox51.Focus()
    End Sub

#End Region

#End Region

#End Region

End Class
