Partial Public Class CobroAutomaticoCliente
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' The star key (Chr 42) opens a branch lookup, but only while cmdGrabar is enabled. Enter (Chr
    ''' 13) only moves focus to TextBox3. The code is checked later, in TextBox2_Validated, when
    ''' focus leaves the box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox3.Focus()
        If KeyAscii = 42 And cmdGrabar.Enabled = True Then
            Dim ds As New DataSet
            ' The key picked in buscar_tabla is read back from campo_clave_tablas right after the
            ' call. Val turns a blank or non-numeric value into 0 before DsRecorrerTabla uses it.
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' Existing bindings are cleared first, because WinForms throws when a second binding
            ' is added to the same Text property.
            TextBox2.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(campo_clave_tablas), EmpCodigo)
            ' The binding path expects the returned set to hold a table named "Table" with a
            ' NUMCODIGO column. Its value is pushed into Text when the binding is added, so the
            ' Trim on the next line acts on the looked-up code.
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox2.Text = TextBox2.Text.Trim
            ' Marking the event handled keeps the '*' itself from being typed into the box.
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down arrows walk the header fields in the same order as the Enter chain. From the
    ''' branch field, Up wraps back to the collector box TextBox10.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The text is upper-cased before the lookup, so the value sent to Validar_Tabla and the value
    ''' left in the box match. Label9 is cleared first so a stale branch name never stays beside a
    ''' rejected code.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        TextBox2.Text = TextBox2.Text.ToUpper
        Label9.Text = ""
        Dim res As Long
        res = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
        ' Tag keeps the internal CODSUCURSAL that Validar_Tabla returned. Zero is treated as "not
        ' found", and focus is sent back so the user cannot leave the field with an unknown
        ' branch.
        TextBox2.Tag = res
        If res = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox2.Focus()
        Else
            Dim cod As String
            cod = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            Label9.Text = cod
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 42 And cmdGrabar.Enabled = True Then
            Dim ds As New DataSet
            ' The client lookup shows the display expression as "APELLIDO,NOMBRE" with a comma,
            ' while the description in TextBox3_Validated joins the same two columns with a space.
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+','+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            TextBox3.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(campo_clave_tablas), EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox3.Text = TextBox3.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Validating the client also picks the client's collector, so the collector field follows
    ''' whichever client was entered last.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        TextBox3.Text = TextBox3.Text.ToUpper
        Label10.Text = ""
        Dim res As Long
        res = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
        TextBox3.Tag = res
        If res = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox3.Focus()
        Else
            Dim cod As String
            cod = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
            ' CODCOBRADOR is read from the client's own row into TextBox10.Tag. The next line
            ' depends on that Tag to fetch the matching NUMCOBRADOR from COBRADOR, so these two
            ' lines must stay in this order.
            TextBox10.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
            ' Only the collector number is written here. Label16 gets the collector's name only
            ' when TextBox10_Validated runs for that box.
            TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", TextBox10.Tag, EmpCodigo)
            Label10.Text = cod
        End If
    End Sub

    ''' <summary>
    ''' Date field for the receipt. Only digits, '/', Backspace (8), Enter (13) and '*' (42) get
    ''' through the filter.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Chars
        Chars = "0123456789/" & Chr(8) & Chr(13) & Chr(42)
        ' Any other character sets KeyAscii to 0, and the last line of the handler then swallows
        ' it by setting e.Handled.
        If InStr(Chars, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox30.Focus()
        ElseIf KeyAscii = 42 Then
            ' '*' fills the box with funFecha's value and is itself suppressed, so the star never
            ' reaches the text.
            TextBox9.Text = funFecha()
            Mensaje("Fecha de hoy cargada como fecha Comprobante")
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Receipt number field. It takes digits, Backspace and Enter, and Enter moves on to the date
    ''' box TextBox9.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Chars
        Chars = "0123456789" & Chr(8) & Chr(13) & Chr(42)
        If InStr(Chars, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Two modes, chosen by cmdGrabar.Enabled. In edit mode the number and the receipt type are
    ''' both required. In the other mode a blank number is accepted silently, and a filled one is
    ''' looked up and loaded.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim res As Long
        Dim nom As String
        If Me.cmdGrabar.Enabled = True Then
            If TextBox5.Text.Length = 0 Then
                Mensaje("El Numero del Comprobante no puede quedar en blanco")
                TextBox5.Focus()
                Exit Sub
            End If
            ' The type is checked here because the lookup below reads TextBox4.Tag, which only
            ' holds a CODCOMPROBANTE after TextBox4_Validated has found the type.
            If TextBox4.Text.Length = 0 Then
                Mensaje("Ingrese el Tipo de comprobante")
                TextBox4.Focus()
                Exit Sub
            End If
            TextBox5.Text = TextBox5.Text.ToUpper
            ' The field argument carries an extra filter. With TextBox4.Tag = 5 and number "A12",
            ' the match is CODCOMPROBANTE = 5 AND NUMCOMPROBANTE = "A12". The same number filed
            ' under another receipt type therefore counts as new.
            res = sentFuncion.Validar_Tabla("CODCOBRANZA", "COBRANZAS", "CODCOMPROBANTE = " & TextBox4.Tag & " AND NUMCOMPROBANTE", TextBox5.Text, EmpCodigo)
            TextBox5.Tag = res
            If res = 0 Then
                ' A result of 0 means no receipt with this type and number exists yet, so the
                ' entry goes ahead as a new one.
                Mensaje("Codigo Nuevo!!!")
            Else
                ' A receipt that already exists is pulled in only when the button caption is
                ' "&Grabar". Its CODCOBRANZA goes into TextBox1, and EncontrarCobro loads the
                ' receipt from that key.
                If Me.cmdGrabar.Text = "&Grabar" Then
                    TextBox1.Text = res
                    If Me.cmdGrabar.Enabled = True Then
                        Mensaje("Comprobante ya Existe..!!!")
                    End If
                    EncontrarCobro(TextBox1.Text)
                End If
            End If
        Else
            ' Outside edit mode the field works as a search. A blank number does nothing, while a
            ' typed number still needs a receipt type for the scoped lookup.
            If TextBox5.Text.Length > 0 Then
                If TextBox4.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox4.Focus()
                    Exit Sub
                End If
                TextBox5.Text = TextBox5.Text.ToUpper
                res = sentFuncion.Validar_Tabla("CODCOBRANZA", "COBRANZAS", "CODCOMPROBANTE = " & TextBox4.Tag & " AND NUMCOMPROBANTE", TextBox5.Text, EmpCodigo)
                TextBox5.Tag = res
                If res = 0 Then
                    Mensaje("Comprobante no Existe!!!")
                Else
                    ' The found CODCOBRANZA is put in TextBox1 before EncontrarCobro is called
                    ' with that same text.
                    TextBox1.Text = res
                    EncontrarCobro(TextBox1.Text)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty date is allowed. Any other text must pass IsDate, which parses according to the
    ''' current culture's date format, or focus returns to the box.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim <> "" Then
            If Not IsDate(TextBox9.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox9.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Currency field. Enter goes to TxtMoneda25, and '*' opens the MONEDA lookup using the same
    ''' bind-and-trim steps as the other code fields.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda25.Focus()
        If KeyAscii = 42 And cmdGrabar.Enabled = True Then
            Dim ds As New DataSet
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            TextBox6.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(campo_clave_tablas), EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox6.Text = TextBox6.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TxtMoneda25.Focus()
        End Select
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        TextBox6.Text = TextBox6.Text.ToUpper
        Label12.Text = ""
        Dim res As Long
        res = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        ' Tag must receive CODMONEDA before the else branch runs, because DecimalMoneda reads
        ' TextBox6.Tag to set the decimal count.
        TextBox6.Tag = res
        If res = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox6.Focus()
        Else
            Dim cod As String
            cod = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            ' The currency symbol is stored in SimboloMonedaRecibo before the labels are built.
            ' The captions for rate, amount, total and difference are then suffixed with it; for a
            ' symbol "$" the total label reads "Total  $".
            SimboloMonedaRecibo = sentFuncion.Descripcion_Tabla("SIMBOLO", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            Label12.Text = cod
            Label59.Text = "Cotización1 " + SimboloMonedaRecibo
            Label25.Text = "Importe  " + SimboloMonedaRecibo
            label30.Text = "Total  " + SimboloMonedaRecibo
            Label14.Text = "Diferencia  " + SimboloMonedaRecibo
            ' After the labels are set, MonedaCotizacionRecibo runs, and then cantdecimalRecibo is
            ' refreshed for the currency just chosen.
            MonedaCotizacionRecibo()
            cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Collector field. Enter continues to TxtMoneda2, and '*' opens the COBRADOR lookup.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda2.Focus()
        If KeyAscii = 42 And cmdGrabar.Enabled = True Then
            Dim ds As New DataSet
            buscar_tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR")
            TextBox10.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", Val(campo_clave_tablas), EmpCodigo)
            TextBox10.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox10.Text = TextBox10.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The collector is validated like the other code fields: its CODCOBRADOR goes into Tag, 0 is
    ''' rejected with focus sent back, and otherwise Label16 shows DESCOBRADOR.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        TextBox10.Text = TextBox10.Text.ToUpper
        Label16.Text = ""
        Dim res As Long
        res = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox10.Text, EmpCodigo)
        TextBox10.Tag = res
        If res = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox10.Focus()
        Else
            Dim cod As String
            cod = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox10.Text, EmpCodigo)
            Label16.Text = cod
        End If
    End Sub

    ''' <summary>
    ''' Receipt-type field. Enter moves on to the receipt number, whose validation depends on the
    ''' Tag set here.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox5.Focus()
        If KeyAscii = 42 And cmdGrabar.Enabled = True Then
            Dim ds As New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox4.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(campo_clave_tablas), EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox4.Text = TextBox4.Text.Trim
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' A blank type only shows a message. It does not return focus, and it leaves Tag and
        ' Label11 as they were.
        If TextBox4.Text.Length = 0 Then
            Mensaje("Tipo de Comprobante no puede quedar blanco")
        Else
            TextBox4.Text = TextBox4.Text.ToUpper
            Label11.Text = ""
            Dim res As Long
            ' Tag receives CODCOMPROBANTE. TextBox5_Validated later puts that value into its
            ' scoped COBRANZAS lookup.
            res = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
            TextBox4.Tag = res
            If res = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox4.Focus()
            Else
                Dim cod As String
                cod = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
                Label11.Text = cod
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter chain through the amount fields: TxtMoneda25, then TxtMoneda26, then TxtMoneda1, then
    ''' back up to the collector TextBox10.
    ''' </summary>
    Private Sub TxtMoneda25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda25.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda26.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda1.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox10.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' From TxtMoneda2, Enter jumps to TextBox51.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox51.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An empty amount is rejected and the handler exits before conversion.
    ''' </summary>
    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda4.Text.Length = 0 Then
            Mensaje("Ingrese Importe")
            TxtMoneda4.Focus()
            Exit Sub
        End If
        Dim x As Decimal
        x = CDec(TxtMoneda4.Text)
        ' The test is x <= 0, so a zero amount is rejected as well as a negative one.
        If x <= 0 Then
            Mensaje("Importe no puede ser menor a cero")
            TxtMoneda4.Focus()
        End If
        ' verificaformapago runs after the checks even when an amount was just rejected, because
        ' only the empty case exits early.
        verificaformapago()
    End Sub

    ''' <summary>
    ''' Builds the in-memory card-payment table detTarjeta. Each row carries the line number, card
    ''' and currency codes, and the amount both in its own currency (Importe) and in receipt terms
    ''' (ImpRecibo), together with two rates and a decimal count.
    ''' </summary>
    Private Sub MakeTablaTarjeta()
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim NumTarjeta As New DataColumn("NumTarjeta", GetType(String))
        Dim DesTarjeta As New DataColumn("DesTarjeta", GetType(String))
        Dim CodTarjeta As New DataColumn("CodTarjeta", GetType(Long))
        Dim Numerotarjeta As New DataColumn("Numerotarjeta", GetType(String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(Long))
        Dim Moneda As New DataColumn("Moneda", GetType(String))
        Dim Importe As New DataColumn("Importe", GetType(Decimal))
        Dim ImpRecibo As New DataColumn("ImpRecibo", GetType(Decimal))
        Dim Cotizacion1 As New DataColumn("Cotizacion1", GetType(Decimal))
        Dim Cotizacion2 As New DataColumn("Cotizacion2", GetType(Decimal))
        Dim CantidadDecimales As New DataColumn("CantidadDecimales", GetType(Long))
        Dim LineaFP As New DataColumn("LineaFP", GetType(Long))
        Dim CodTipoFP As New DataColumn("CodTipoFP", GetType(Long))

        detTarjeta = New DataTable("detTarjeta")
        ' Column order in the table comes from these Add calls, not from the declarations above.
        ' CodTipoFP is therefore the second column, right after Lin.
        detTarjeta.Columns.Add(Lin)
        detTarjeta.Columns.Add(CodTipoFP)
        detTarjeta.Columns.Add(NumTarjeta)
        detTarjeta.Columns.Add(DesTarjeta)
        detTarjeta.Columns.Add(Numerotarjeta)
        detTarjeta.Columns.Add(CodTarjeta)
        detTarjeta.Columns.Add(CodMoneda)
        detTarjeta.Columns.Add(Moneda)
        detTarjeta.Columns.Add(Importe)
        detTarjeta.Columns.Add(ImpRecibo)
        detTarjeta.Columns.Add(Cotizacion1)
        detTarjeta.Columns.Add(Cotizacion2)
        detTarjeta.Columns.Add(CantidadDecimales)
        detTarjeta.Columns.Add(LineaFP)
    End Sub


    ''' <summary>
    ''' Builds detCheque with the same amount, rate and payment-line columns as detTarjeta, plus
    ''' bank, cheque number, drawer and due date. The due date is kept as a string, not as a date.
    ''' </summary>
    Private Sub MakeTablaCheque()
        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim NumBanco As New DataColumn("NumBanco", GetType(String))
        Dim DesBanco As New DataColumn("DesBanco", GetType(String))
        Dim CodBanco As New DataColumn("CodBanco", GetType(Long))
        Dim NumeroCheque As New DataColumn("NumeroCheque", GetType(String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(Long))
        Dim Moneda As New DataColumn("Moneda", GetType(String))
        Dim Importe As New DataColumn("Importe", GetType(Decimal))
        Dim ImpRecibo As New DataColumn("ImpRecibo", GetType(Decimal))
        Dim Cotizacion1 As New DataColumn("Cotizacion1", GetType(Decimal))
        Dim Cotizacion2 As New DataColumn("Cotizacion2", GetType(Decimal))
        Dim CantidadDecimales As New DataColumn("CantidadDecimales", GetType(Long))
        Dim Vencimiento As New DataColumn("Vencimiento", GetType(String))
        Dim Librador As New DataColumn("Librador", GetType(String))
        Dim LineaFP As New DataColumn("LineaFP", GetType(Long))
        Dim CodTipoFP As New DataColumn("CodTipoFP", GetType(Long))

        detCheque = New DataTable("detCheque")
        ' As in the card table, CodTipoFP is added right after Lin, so the column order differs
        ' from the declaration order.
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
        detCheque.Columns.Add(CantidadDecimales)
        detCheque.Columns.Add(Vencimiento)
        detCheque.Columns.Add(Librador)
        detCheque.Columns.Add(LineaFP)
    End Sub

    ''' <summary>
    ''' Builds a DataGrid style for cheque rows that shows line, bank number and name, cheque
    ''' number, amount, due date and drawer. The codes, currency, rates and decimal count stay out
    ''' of view.
    ''' </summary>
    Private Sub MakeStyleCheque()
        ' create table style for datagrid 
        Dim myTableStyle2 As New DataGridTableStyle

        ' A DataGridTableStyle applies only to the table whose name matches MappingName.
        myTableStyle2.MappingName = "detcheque"
        myTableStyle2.AlternatingBackColor = Color.LightGray


        ' Set default column starting values.
        Dim DefaultTextBoxColumn As DataGridTextBoxColumn

        DefaultTextBoxColumn = New DataGridTextBoxColumn()
        With DefaultTextBoxColumn
            .MappingName = "Lin"
            .Width = 20
        End With
        myTableStyle2.GridColumnStyles.Add(DefaultTextBoxColumn)

        DefaultTextBoxColumn = New DataGridTextBoxColumn()
        With DefaultTextBoxColumn
            .MappingName = "NumBanco"
            .Width = 60
        End With
        myTableStyle2.GridColumnStyles.Add(DefaultTextBoxColumn)

        DefaultTextBoxColumn = New DataGridTextBoxColumn()
        With DefaultTextBoxColumn
            .MappingName = "DesBanco"
            .Width = 90
        End With
        myTableStyle2.GridColumnStyles.Add(DefaultTextBoxColumn)

        DefaultTextBoxColumn = New DataGridTextBoxColumn()
        With DefaultTextBoxColumn
            .MappingName = "NumeroCheque"
            .Width = 90
        End With
        myTableStyle2.GridColumnStyles.Add(DefaultTextBoxColumn)

        DefaultTextBoxColumn = New DataGridTextBoxColumn()
        With DefaultTextBoxColumn
            .MappingName = "Importe"
            .Width = 90
        End With
        myTableStyle2.GridColumnStyles.Add(DefaultTextBoxColumn)

        DefaultTextBoxColumn = New DataGridTextBoxColumn()
        With DefaultTextBoxColumn
            .MappingName = "Vencimiento"
            .Width = 60
        End With
        myTableStyle2.GridColumnStyles.Add(DefaultTextBoxColumn)

        DefaultTextBoxColumn = New DataGridTextBoxColumn()
        With DefaultTextBoxColumn
            .MappingName = "Librador"
            .Width = 200
        End With
        myTableStyle2.GridColumnStyles.Add(DefaultTextBoxColumn)

        ' Selected rows are drawn in pale green, and the other rows alternate with light gray.
        myTableStyle2.SelectionBackColor = Color.PaleGreen

    End Sub

    Private Sub MakeDatasetCheque()
        ' The Contains check makes the call repeatable, because adding a DataTable to a DataSet
        ' that already holds it throws.
        If myDataSet.Tables.Contains("detCheque") = False Then
            myDataSet.Tables.Add(detCheque)
        End If
    End Sub

    ''' <summary>
    ''' Accepting a cheque first makes sure detCheque is inside myDataSet, then calls TotalChe, and
    ''' finally returns focus to the bank field for the next entry.
    ''' </summary>
    Private Sub AceptaChe()
        Agregarche()
        TotalChe()
        TextBox7.Focus()
    End Sub

    ''' <summary>
    ''' Agregarche does nothing beyond registering detCheque in myDataSet through MakeDatasetCheque.
    ''' </summary>
    Public Sub Agregarche()
        MakeDatasetCheque()
    End Sub

    Public Sub AgregarNuevaChe()
        limpiarChe()
        TextBox7.Focus()
    End Sub

    ''' <summary>
    ''' Empties the five cheque input boxes and makes them and their four labels visible again, so a
    ''' new cheque can be typed from the bank field.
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
    ''' LineaChe counts from 1 while DataTable rows count from 0, so LineaChe = 1 reads Rows(0). A
    ''' LineaChe of 0, or one above the row count, raises an index error.
    ''' </summary>
    Public Sub CargarLineaChe()
        TextBox7.Text = detCheque.Rows(LineaChe - 1).Item("NumBanco")
        ' The bank code goes into Tag and the bank number into Text, which mirrors what the
        ' validated code fields keep.
        TextBox7.Tag = detCheque.Rows(LineaChe - 1).Item("CodBanco")
        TextBox8.Text = detCheque.Rows(LineaChe - 1).Item("DesBanco")
        TextBox11.Text = detCheque.Rows(LineaChe - 1).Item("NumeroCheque")
        TextBox13.Text = detCheque.Rows(LineaChe - 1).Item("Vencimiento")
        TextBox14.Text = detCheque.Rows(LineaChe - 1).Item("Librador")
        TextBox7.Focus()
        ' EstadoChe is set to 2 only after every field of the chosen row has been copied into the
        ' boxes.
        EstadoChe = 2
    End Sub

    Private Sub TotalChe()
    End Sub

End Class
