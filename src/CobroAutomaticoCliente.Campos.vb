Partial Public Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a frame of six labels around the control a (late bound: Location, Width, Height).
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' The same frame as MoverLinea, drawn with the labels of the debit panel.
    ''' </summary>
    Public Sub MoverLineaDeb(ByVal a As Object, ByVal Mostrar As Boolean)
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

        linea11.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea12.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        linea13.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        linea14.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        linea15.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        linea16.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    Public Sub AceptaFP()
        AgregarFP()
    End Sub

    ''' <summary>
    ''' Adds the payment line typed in the inputs to detFormaCobro (or rewrites line LineaFP when
    ''' EstadoFP is 2) and shows the table in dgformas.
    ''' </summary>
    Public Sub AgregarFP()
        If TextBox51.Text.Length = 0 OrElse Val(TextBox51.Tag) = 0 Then
            Call Mensaje("Ingrese Forma de Cobro")
            TextBox51.Focus()
            Exit Sub
        End If
        If TextBox50.Text.Length = 0 Then
            Call Mensaje("Ingrese la Moneda")
            TextBox50.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text.Length = 0 OrElse Not IsNumeric(TxtMoneda4.Text) OrElse CDec(TxtMoneda4.Text) <= 0 Then
            Call Mensaje("Ingrese Importe de Forma de Cobro")
            TxtMoneda4.Focus()
            Exit Sub
        End If
        If TxtMoneda5.Text.Length = 0 Then
            Call Mensaje("Ingrese Cotizacion")
            TxtMoneda5.Focus()
            Exit Sub
        End If

        MakeDatasetFormaCobro()
        MakeStyleFormaCobro()
        dgformas.DataSource = myDataSet.tables("detFormaCobro")
    End Sub

    ' The payment-line panel (PanelFP): payment form (TextBox51, TIPOFORMACOBRO), its currency
    ' (TextBox50) and rates, and the amount; Enter walks them and ends on cmdGrabar2.
    Private Sub TextBox51_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox51.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TextBox50_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox50.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox51_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox51.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox50.Focus()
        If KeyAscii = 42 And cmdGrabar.Enabled = True Then
            Dim ds As New DataSet
            buscar_tabla("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO")
            TextBox51.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", Val(campo_clave_tablas), EmpCodigo)
            TextBox51.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox51.Text = TextBox51.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Looks the typed payment form up in TIPOFORMACOBRO: its code goes to the Tag (0 when it does
    ''' not exist, and the focus comes back) and its description to TextBox24.
    ''' </summary>
    Private Sub TextBox51_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox51.Validated
        If TextBox51.Text.Length = 0 Then Exit Sub
        TextBox51.Text = TextBox51.Text.ToUpper
        TextBox24.Text = ""
        Dim res As Long
        res = sentFuncion.Validar_Tabla("CODFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", TextBox51.Text, EmpCodigo)
        TextBox51.Tag = res
        If res = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox51.Focus()
        Else
            TextBox24.Text = sentFuncion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "NUMFORCOBRO", TextBox51.Text, EmpCodigo)
        End If
    End Sub

    Private Sub TextBox50_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox50.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda5.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' While a receipt is being entered, looks the payment currency up (its code to the Tag, 0 when
    ''' it does not exist), loads its rates on the receipt date and proposes the part of the
    ''' receipt not yet paid as the amount.
    ''' </summary>
    Private Sub TextBox50_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox50.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        TextBox50.Text = TextBox50.Text.ToUpper
        TextBox25.Text = ""
        If TextBox50.Text.Length = 0 Then Exit Sub
        Dim res As Long
        res = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox50.Text, EmpCodigo)
        TextBox50.Tag = res
        If res = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox50.Focus()
        Else
            TextBox25.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox50.Text, EmpCodigo)
            MonedaCotizacion()
            If Val(TxtMoneda5.TxtMonedaBase) > 0 Then SaldoRecibo()
        End If
    End Sub

    ''' <summary>
    ''' The rates of the payment currency (TextBox50.Tag) on the receipt date (TextBox9): the
    ''' buying ones, as the receipt's own rates are by default.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Dim ds As DataSet
        ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox50.Tag, TextBox9.Text)
        If ds.Tables(0).Rows.Count = 0 Then
            TxtMoneda5.Text = ""
            TxtMoneda6.Text = ""
            Mensaje("No existe una cotización cargada para la fecha " & TextBox9.Text & " , por favor ingrese una")
        Else
            TxtMoneda5.TextoSQL(ds.Tables(0).Rows(0)("Cotizacion1Compra"))
            TxtMoneda6.TextoSQL(ds.Tables(0).Rows(0)("Cotizacion2Compra"))
        End If
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda6.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then cmdGrabar2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Clears the payment-line inputs; rates and amount go back to "0" and the cheque, card,
    ''' credit-note and free-text fields are hidden again.
    ''' </summary>
    Private Sub limpiarFP()
        TextBox50.Text = ""
        TextBox51.Text = ""
        TxtMoneda5.Text = CStr(0)
        TxtMoneda6.Text = CStr(0)
        TxtMoneda4.Text = CStr(0)
        TextBox24.Text = ""
        TextBox25.Text = ""
        Label22.Text = "Total " & SimboloMonedaRecibo
        lblDiferencia.Text = "Vuelto " & SimboloMonedaRecibo

        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox7.Visible = False
        TextBox8.Visible = False
        TextBox11.Visible = False
        TextBox13.Visible = False
        TextBox14.Visible = False
        Label60.Visible = False
        Label61.Visible = False
        Label63.Visible = False
        Label64.Visible = False

        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox22.Text = ""
        TextBox26.Text = ""
        TextBox27.Text = ""
        TextBox28.Text = ""
        TextBox29.Text = ""
        TextBox15.Visible = False
        TextBox16.Visible = False
        TextBox22.Visible = False
        TextBox26.Visible = False
        TextBox27.Visible = False
        TextBox28.Visible = False
        TextBox29.Visible = False
        Label17.Visible = False
        Label18.Visible = False
    End Sub

End Class
