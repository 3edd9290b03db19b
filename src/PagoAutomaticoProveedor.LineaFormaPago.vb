' Handles the payment-method entry area of the supplier payment form. Enter moves focus through
' TextBox51, TextBox50, TxtMoneda5, TxtMoneda6 and TxtMoneda4 to cmdGrabar2, and each GotFocus
' passes the focused box to MoverLinea. Validated handlers turn the typed payment-type and
' currency numbers into internal codes kept in Tag. They also fill in descriptions and, for the
' currency, the exchange rates for the date in TextBox9. AceptaFP adds the entered line to the
' detFormaPago grid and then clears the fields. CargarLineaFP loads a stored line back into the
' same fields.
Partial Public Class PagoAutomaticoProveedor
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region
    ''' <summary>
    ''' Draws an outline from six line controls around control a, which is late-bound and must
    ''' expose Location, Width and Height. For a at (100,50), 80 wide: the left edge runs x=98 from
    ''' y=25 to 70. The top runs from 98 to 162 at y=25, then steps down at x=162 to y=48 and
    ''' continues to x=179. The right edge then drops to y=70. The bottom is placed at Y+19 whatever
    ''' a's Height is. BringToFront keeps the lines painted over neighbouring controls.
    ''' </summary>
    Public Sub MoverLineaDeb(ByVal a As Object, ByVal Mostrar As Boolean)
        Me.linea11.BringToFront()
        Me.Linea12.BringToFront()
        Me.linea13.BringToFront()
        Me.linea14.BringToFront()
        Me.linea15.BringToFront()
        Me.linea16.BringToFront()

        Me.linea11.Visible = Mostrar
        Me.Linea12.Visible = Mostrar
        Me.linea13.Visible = Mostrar
        Me.linea14.Visible = Mostrar
        Me.linea15.Visible = Mostrar
        Me.linea16.Visible = Mostrar

        Me.linea11.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Me.Linea12.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Me.linea13.SetBounds((a.Location.X + a.Width) - 1, a.Location.Y - 2, 3, (a.Height + 2))
        Me.linea14.SetBounds((a.Location.X + a.Width) - 16, a.Location.Y - 2, 15, 3)
        Me.linea15.SetBounds((a.Location.X + a.Width) - 18, a.Location.Y - 25, 3, 25)
        Me.linea16.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Each GotFocus handler below passes the focused box itself, so MoverLinea works on whichever
    ''' field is active.
    ''' </summary>
    Private Sub TextBox51_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox51.GotFocus
        Call MoverLinea(sender, True)
    End Sub

    Private Sub TextBox50_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox50.GotFocus
        Call MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda5_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        Call MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda6_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        Call MoverLinea(sender, True)
    End Sub

    Private Sub TxtMoneda4_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        Call MoverLinea(sender, True)
    End Sub

    Private Sub TextBox51_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox51.KeyPress

        ' Asc gives 13 for Enter, 42 for '*' and 0 for a null character.
        Dim sKeyAscii As Short = Asc(e.KeyChar)
        Dim dtsDatos As System.Data.DataSet
        If sKeyAscii = 13 Then ' pulsó la tecla enter
            Me.TextBox50.Focus()
        End If

        ' The '*' lookup runs only while cmdGrabar is enabled. Otherwise the asterisk is typed
        ' like any other key.
        If sKeyAscii = 42 And cmdGrabar.Enabled = True Then ' asterisco
            dtsDatos = New System.Data.DataSet

            ' The key chosen in the search is then read from Campo_clave_tablas, which the two
            ' lookups below pass through Val.
            Call MdBuscador.Buscar_Tabla("TIPOPAGO", "DESTIPOPAGO", "CODTIPOPAGO", _
                "NUMTIPOPAGO", "Buscar Forma de Pago", "", "", "", _
                "", "", "", "", "", "", "", "", "")
            ' Text can hold only one binding, so the previous one must be removed before a new one
            ' is added.
            TextBox51.DataBindings.Clear()
            dtsDatos.Dispose()
            dtsDatos.Clear()
            dtsDatos = sentFuncion.DsRecorrerTabla("NUMTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", Val(Campo_clave_tablas), EmpCodigo)
            ' Binds Text to the first row of the returned "Table". The Trim on the next line then
            ' works on that bound value.
            TextBox51.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsDatos, "Table.NUMCODIGO"))

            TextBox51.Text = TextBox51.Text.Trim
            Me.TextBox24.Text = sentFuncion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", Val(Campo_clave_tablas), EmpCodigo)
            ' Marks the '*' as handled so it is not inserted into the box.
            e.Handled = True
        End If

        If sKeyAscii = 0 Then ' si es una ctrl+tecla especial, no la esta tecleando el usuario
            e.Handled = True 'abandona el procedimiento como si se hubiese pulsado una tecla alfabética
        End If

    End Sub

    Private Sub TextBox51_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox51.Validated
        Dim sCodTipoPago As Long, sDesTipoPago As String
        ' The form's main amount in TxtMoneda1 must be filled before a payment type is validated.
        ' Otherwise focus is sent there and nothing else happens.
        If TxtMoneda1.Text.Length = 0 Then Call Mensaje("Ingrese Importe") : TxtMoneda1.Focus() : Exit Sub

        If TextBox51.Text.Length > 0 Then
            TextBox51.Text = TextBox51.Text.ToUpper

            TextBox24.Text = ""

            ' Validar_Tabla maps the typed NUMTIPOPAGO to CODTIPOPAGO, and 0 means no match. Tag
            ' keeps that code, including 0 on failure.
            sCodTipoPago = sentFuncion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", TextBox51.Text, EmpCodigo)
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

        Dim sKeyAscii As Short = Asc(e.KeyChar)

        If sKeyAscii = 13 Then ' pulsó la tecla enter
            TxtMoneda5.Focus()
        End If

        ' Unlike TextBox51, the currency box has no lookup, so a '*' here is simply swallowed.
        If sKeyAscii = 42 And cmdGrabar.Enabled = True Then ' asterisco
            e.Handled = True
        End If

        If sKeyAscii = 0 Then ' si es una ctrl+tecla especial, no la esta tecleando el usuario
            e.Handled = True 'abandona el procedimiento como si se hubiese pulsado una tecla alfabética
        End If

    End Sub

    Private Sub TextBox50_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox50.Validated
        Dim sCodMoneda As Long, sDesMoneda As String
        TextBox50.Text = TextBox50.Text.ToUpper
        ' The description is cleared first, so an empty or unknown code leaves it blank.
        TextBox25.Text = ""

        If TextBox50.Text.Length > 0 Then
            sCodMoneda = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", _
                             TextBox50.Text, EmpCodigo)
            ' Tag must be set before MonedaCotizacion runs, because that method reads the currency
            ' code from TextBox50.Tag.
            TextBox50.Tag = sCodMoneda
            If sCodMoneda = 0 Then
                Call Mensaje("Codigo no existe...Verifique!!!")
            Else
                sDesMoneda = sentFuncion.Descripcion_Tabla _
                    ("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox50.Text, EmpCodigo)
                TextBox25.Text = sDesMoneda

                Call MonedaCotizacion()

                ' SaldoRecibo runs only after a valid currency, once its rates have been loaded.
                SaldoRecibo()

            End If
        End If
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim dtsDatos As New DataSet
            ' The rates are looked up by company, currency code and the date text in TextBox9.
            dtsDatos = sentFuncion.Moneda_Cotizacion(EmpCodigo, Me.TextBox50.Tag, Me.TextBox9.Text)
            TxtMoneda5.DataBindings.Clear()
            TxtMoneda6.DataBindings.Clear()

            TxtMoneda5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsDatos, "Table.Cotizacion1Compra"))
            TxtMoneda6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsDatos, "Table.Cotizacion2Compra"))

            ' Adding each binding copied the first row's rate into Text. Clearing them straight
            ' away leaves that text in place but unbound, so later edits do not write back to
            ' dtsDatos.
            TxtMoneda5.DataBindings.Clear()
            TxtMoneda6.DataBindings.Clear()

            Me.TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            Me.TxtMoneda6.TextoSQL(TxtMoneda6.Text)
        Catch
            TxtMoneda5.Text = ""
            TxtMoneda6.Text = ""
        Finally
            ' This runs after success or failure, so one warning covers both a missing rate and an
            ' exception.
            If TxtMoneda5.Text.Length = 0 Or TxtMoneda6.Text.Length = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & Me.TextBox9.Text & " , por favor ingrese una")
            End If

        End Try
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim sKeyAscii As Short = Asc(e.KeyChar)

        ' Enter moves on to the second rate. TxtMoneda6 then moves to the amount, and the amount
        ' moves to cmdGrabar2.
        If sKeyAscii = 13 Then ' pulsó la tecla enter
            TxtMoneda6.Focus()
        End If

        If sKeyAscii = 0 Then ' si es una ctrl+tecla especial, no la esta tecleando el usuario
            e.Handled = True 'abandona el procedimiento como si se hubiese pulsado una tecla alfabética
        End If

    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim sKeyAscii As Short = Asc(e.KeyChar)

        If sKeyAscii = 13 Then ' pulsó la tecla enter
            TxtMoneda4.Focus()
        End If

        If sKeyAscii = 0 Then ' si es una ctrl+tecla especial, no la esta tecleando el usuario
            e.Handled = True 'abandona el procedimiento como si se hubiese pulsado una tecla alfabética
        End If

    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim sKeyAscii As Short = Asc(e.KeyChar)

        If sKeyAscii = 13 Then ' pulsó la tecla enter
            Me.cmdGrabar2.Focus()
        End If

        If sKeyAscii = 0 Then ' si es una ctrl+tecla especial, no la esta tecleando el usuario
            e.Handled = True 'abandona el procedimiento como si se hubiese pulsado una tecla alfabética
        End If

    End Sub

    ''' <summary>
    ''' Set by AgregarFP to report whether a line was actually added. AceptaFP reads it to decide
    ''' whether to clear the fields.
    ''' </summary>
    Private mFPAgregada As Boolean

    Public Sub AceptaFP()
        ' AgregarNuevaFP runs only when AgregarFP completes. The entered fields are then
        ' cleared and focus returns to TextBox51.
        AgregarFP()
        If mFPAgregada Then AgregarNuevaFP()
    End Sub

    Public Sub AgregarFP()

        ' Reset first, so every early Exit Sub below leaves it False.
        mFPAgregada = False
        Dim sTotalFP As Decimal
        Dim sCotizacion1 As Decimal
        ' Both values are parsed before the checks below. Text that cannot convert to Decimal
        ' raises an exception here, before any message is shown.
        If TxtMoneda4.Text.Length > 0 Then sTotalFP = CType(TxtMoneda4.Text, Decimal)
        If TxtMoneda5.Text.Length > 0 Then sCotizacion1 = CType(TxtMoneda5.Text, Decimal)
        ' The checks run in screen order, and the first missing field gets the message and the
        ' focus.
        If TextBox51.Text.Length = 0 Then Call Mensaje("Ingrese Forma de Pago") : TextBox51.Focus() : Exit Sub
        If TextBox50.Text.Length = 0 Then Call Mensaje("Ingrese la Moneda") : TextBox50.Focus() : Exit Sub
        If TxtMoneda4.Text.Length = 0 Then Call Mensaje("Ingrese Importe de Forma de Pago") : TxtMoneda4.Focus() : Exit Sub
        ' A filled but non-positive amount is rejected. For example, "0" passes the length check
        ' above but fails here.
        If sTotalFP <= 0 Then Call Mensaje("Ingrese Importe de Forma de Pago") : TxtMoneda4.Focus() : Exit Sub
        ' Only the first rate is required. TxtMoneda6 is not checked.
        If TxtMoneda5.Text.Length = 0 Then Call Mensaje("Ingrese Cotizacion") : TxtMoneda5.Focus() : Exit Sub

        Call MakeDatasetFormaPago()
        Call MakeStyleFormaPago()

        ' The grid is rebound to detFormaPago in myDataSet after the two Make calls, so it shows
        ' the rebuilt table.
        Me.dgformas.DataSource = Me.myDataSet.tables("detFormaPago")
        mFPAgregada = True

    End Sub

    Public Sub AgregarNuevaFP()

        limpiarFP()
        Me.TextBox51.Focus()
    End Sub

    Private Sub limpiarFP()
        TextBox50.Text = ""
        TextBox51.Text = ""
        ' The rate and amount boxes are reset to "0", not to empty. After a clear, the length
        ' checks in AgregarFP pass, and only the sTotalFP <= 0 check still catches an unentered
        ' amount.
        TxtMoneda5.Text = 0
        TxtMoneda6.Text = 0
        TxtMoneda4.Text = 0
        TextBox24.Text = ""
        TextBox25.Text = ""
        ' The captions are rebuilt with the receipt currency symbol from SimboloMonedaRecibo.
        Label22.Text = "Total " & SimboloMonedaRecibo
        lblDiferencia.Text = "Vuelto" & SimboloMonedaRecibo

        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        ' The cheque fields and their labels are hidden again along with being emptied.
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
        ' LineaFP is 1-based, so LineaFP = 1 loads row 0 of detFormaPago.
        TextBox51.Text = detFormaPago.Rows(LineaFP - 1)("TipoPago")
        TextBox50.Text = detFormaPago.Rows(LineaFP - 1)("Moneda")
        TxtMoneda5.Text = detFormaPago.Rows(LineaFP - 1)("Cotizacion1")
        TxtMoneda6.Text = detFormaPago.Rows(LineaFP - 1)("Cotizacion2")
        TxtMoneda4.Text = detFormaPago.Rows(LineaFP - 1)("Importe")

        EstadoFP = 2
        'Datos Cheque
        TextBox7.Text = detFormaPago.Rows(LineaFP - 1)("NumBanco")
        ' As with the payment type and currency, Text shows the bank number while Tag holds the
        ' internal bank code.
        TextBox7.Tag = detFormaPago.Rows(LineaFP - 1)("CodBanco")
        TextBox8.Text = detFormaPago.Rows(LineaFP - 1)("DesBanco")
        TextBox11.Text = detFormaPago.Rows(LineaFP - 1)("NumeroCheque")
        TextBox13.Text = detFormaPago.Rows(LineaFP - 1)("Vencimiento")
        TextBox14.Text = detFormaPago.Rows(LineaFP - 1)("Beneficiario")

        EstadoChe = 2

        ' Setting Text in code does not raise Validated. TextBox24, TextBox25 and the Tags of
        ' TextBox51 and TextBox50 keep their previous values until the user leaves those boxes.
        TextBox51.Focus()

    End Sub

End Class
