Imports System.Drawing.Printing

Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

#Region "Seleccion de Cliente"

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the typed character is not in StringCadena, so the code is set to
        ' 0. That stops the Enter and '*' branches below from running and lets the last check
        ' swallow the key. Enter and '*' therefore work here only if StringCadena contains them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        ' Enter moves to the first header field that is still empty, in the order TextBox3,
        ' TextBox4, Fecha1. When all three are filled, focus goes straight to the product field
        ' TextBox9.
        If KeyAscii = 13 Then
            If TextBox3.Text = "" Then
                TextBox3.Focus()
            ElseIf TextBox4.Text = "" Then
                TextBox4.Focus()
            ElseIf Fecha1.FechaCadena = "" Then
                Fecha1.Focus()
            Else
                TextBox9.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' The search gets the CLIENTES table, an APELLIDO, NOMBRE display expression, the key
            ' and number columns, and extra RUC and NUMCEDULA columns. Its result comes back
            ' through the shared Campo_clave_tablas, Campo_numero_tablas and
            ' Campo_descripcion_tablas fields read below.
            Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", _
            "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            ' A key of "0" counts as no selection, so the current client stays as it was.
            ' Otherwise the key goes to Tag, the number to Text and the description to Label19.
            If Not Campo_clave_tablas = "0" Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            ' Marking the event handled keeps the '*' out of the box, whether or not a row was
            ' chosen.
            e.Handled = True
        End If

        ' Swallows every key that the StringCadena filter above rejected.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves on to TextBox13 whether or not a voucher type was typed; the code is checked
        ' later, in TextBox3_Validated.
        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If


        If KeyAscii = 42 Then
            ' Same lookup pattern as the client field, against TIPOCOMPROBANTE. A returned key of
            ' "0" leaves TextBox3, its Tag and Label20 unchanged.
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", _
            "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox20.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

#End Region
#Region "Moneda"

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' On a chosen row, the key, number and description fill TextBox6.Tag, TextBox6 and
        ' Label21. That Tag is what SugerirPrecio compares with each price row's CODMONEDA.
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", _
            "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = "0" Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' TxtMoneda1 and TxtMoneda2 form an Enter chain that ends in the product field.
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region
#Region "Producto"

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 42 Then
            ' The product search opens only while cmdGrabar is enabled, the same gate the
            ' Validated handlers check before reading tables. The '*' is swallowed either way.
            If Me.cmdGrabar.Enabled Then
                BuscarProductos()

            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then
            ' MANEJAVENC for the product in TextBox9.Tag decides whether the line uses Fecha3 and
            ' TextBox45. A value of 1 unlocks and focuses them. Any other value locks and clears
            ' them, so no value stays from an earlier product, and jumps to TxtMoneda3.
            If funcion.Descripcion_Tabla("MANEJAVENC", "PRODUCTOS", "CODPRODUCTO", CStr(TextBox9.Tag), EmpCodigo) = 1 Then
                Fecha3.ReadOnly = False
                TextBox45.ReadOnly = False
                Fecha3.Focus()
            Else
                Fecha3.ReadOnly = True
                TextBox45.ReadOnly = True
                Fecha3.Text = ""
                TextBox45.Text = ""
                TxtMoneda3.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        ' Arrow keys move between line fields without needing Enter: Up goes from the product to
        ' TextBox7, Down to Fecha3.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                Me.Fecha3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        ' Up returns to the product field and Down goes on to TxtMoneda3, the same target as
        ' Enter.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            ' "linea" is written into txtFocus before it takes focus, so the text is already in
            ' place when focus arrives. TxtMoneda6 does the same on Enter.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TxtMoneda6.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            ' Down from TxtMoneda6 wraps back to the product field, which closes the arrow-key
            ' cycle through the line fields.
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

#End Region

#Region "Validated"

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        ' The result text of funcion.validacion_codigo_tabla_dependiente goes straight to
        ' Mensajes. The checks below run only if cmdGrabar is still enabled after that call.
        Mensajes(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
        If Me.cmdGrabar.Enabled = True Then
            If TextBox2.Text.Length > 0 Then
                ' A Tag of 0 means no client was resolved, so the client-dependent values below
                ' are left untouched.
                If Not (TextBox2.Tag = 0) Then

                    ' SugerirPrecio compares tipoCliente, through Val, with each price row's
                    ' CODTIPOCLIENTE. Prices suggested before a client is validated therefore
                    ' match against whatever tipoCliente held before.
                    tipoCliente = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                    ClienteExento = funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                    ' The vendor fields are cleared first, so a client without a vendor does not
                    ' keep the previous client's vendor.
                    TextBox13.Text = ""
                    Label29.Text = ""
                    TextBox13.Tag = funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                    ' A vendor code of 0 means the client row has none. The message is shown and
                    ' the handler stops with TextBox13 and Label29 left empty.
                    If TextBox13.Tag = 0 Then
                        Mensajes("El cliente no tiene cargado un Vendedor...")
                        Return

                    Else
                        ' Two chained lookups: the vendor number comes from CODVENDEDOR, then the
                        ' description is found by that number.
                        TextBox13.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CStr(TextBox13.Tag), EmpCodigo)
                        Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Mensajes(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", _
           "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        If Me.cmdGrabar.Enabled = True Then

            ' The printer is looked up only when TextBox3 is editable and has a resolved code.
            ' Otherwise nomImpresora (when the Tag is 0) and TextBox4 are cleared instead.
            If TextBox3.ReadOnly = False Then
                If Not (TextBox3.Tag = 0) Then

                    nomImpresora = ""
                    Try
                        ' Extra conditions are appended to the column argument, so the DETPC row
                        ' is chosen by the branch in TextBox11.Tag, the voucher code and this
                        ' machine's IpMaquina.
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox11.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)

                    Catch
                        ' On failure the voucher type, its label and the number are cleared.
                        ' Because Finally still runs, the user also sees the no-valid-printer
                        ' message right after this one.
                        Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox4.Text = ""

                    Finally
                        ' An empty result and "0" both count as no printer configured for this
                        ' machine.
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensajes("Esta maquina no tiene definida una impresora válida")
                        Else

                            ' The PrintDocument exists only so PrinterSettings.IsValid can report
                            ' whether the named printer is installed. A name that fails is
                            ' blanked, so nomImpresora stays non-empty only when a printer passed
                            ' this check. The document is disposed right away.
                            Dim Imp As New PrintDocument
                            Imp.PrinterSettings.PrinterName = nomImpresora
                            If Not Imp.PrinterSettings.IsValid Then
                                Mensajes("La impresora especificada no es válida")
                                nomImpresora = ""
                            End If
                            Imp.Dispose()
                        End If
                    End Try

                Else
                    nomImpresora = ""
                    TextBox4.Text = ""
                End If
            Else
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        If Me.cmdGrabar.Enabled = True Then

            If TextBox4.Text <> "" Then
                ' Validar_Tabla gets the company code with a CODCOMPROBANTE condition appended.
                ' Any result above 0 counts as an existing sale, so the box is cleared and focus
                ' sent back to it.
                If funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                    Mensajes("Número de Comprobante ya Existe.!!!")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Me.cmdGrabar.Enabled = True Then
            ' An empty currency box reloads the default currency instead of reporting an error.
            If TextBox6.Text.Trim.Length > 0 Then
                TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                ' A Tag of 0 means NUMMONEDA was not found, so the message is shown and focus
                ' returns to the box.
                If TextBox6.Tag = 0 Then
                    Mensajes("Codigo no existe...Verifique!!!")
                    TextBox6.Focus()
                Else

                    Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                    ' MonedaCotizacion runs only after the Tag and Label21 hold the newly
                    ' validated currency.
                    MonedaCotizacion()
                End If
            Else
                MonedaPredeterminada()

            End If
        End If

    End Sub

#End Region

#Region "SUGERIR PRECIO"

    ''' <summary>
    ''' Returns the first matching price from up to six passes of decreasing strictness over the
    ''' product's price rows for the branch, or 0 when nothing matches. RetornarPrioridad ends up
    ''' holding the matched row's CODPRIORIDAD.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal

        Dim Precio1 As Decimal
        Dim Precio2 As Decimal
        Dim CodMoneda As Long
        Dim PrecioIva As Decimal
        Dim PrecioSaved As Decimal

        PrecioSaved = 0
        ' Rows come from sentVentas.Producto_Precio for this company, product and branch. Their
        ' order decides which row wins when several match in the same pass.
        detPrecio = sentVentas.Producto_Precio(CodProducto, EmpCodigo, CodSucursal)

        Dim a As Integer = 1
        Dim d As Integer

        ' a counts passes 1 to 6. A match sets a to 6 and leaves the row loop, so the increment
        ' below makes it 7 and ends the loop. Example: a match in pass 2 gives a = 6, then 7, and
        ' passes 3 to 6 never run.
        Do While a < 7
            For d = 0 To detPrecio.Rows.Count - 1

                CodMoneda = detPrecio.Rows(d)("CODMONEDA")
                ' These two calls get each row's own currency before that row is tested, ahead of
                ' the conversions below that read Candecimales, TxtMoneda1 and TxtMoneda24.
                DecimalPrecio(CodMoneda)
                CotizacionMonedaPrecio(CodMoneda)

                txtPrecio.Text = detPrecio.Rows(d)("PRECIOVENTA")
                txtPrecio.TextoSQL(txtPrecio.Text)

                ' PrecioIva keeps the row's stored price after TextoSQL has processed the text;
                ' the converting passes start from it.
                PrecioIva = CDec(txtPrecio.Text)
                ' Reset for every row, so if rows exist but none matches, RetornarPrioridad ends
                ' at 0. With no rows it keeps its previous value.
                RetornarPrioridad = 0
                Select Case a
                    Case 1
                        ' Pass 1 requires the client type, the document currency in TextBox6.Tag
                        ' and the requested priority to match, and takes the stored price as is.
                        If detPrecio.Rows(d)("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(d)("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(d)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = detPrecio.Rows(d)("PRECIOVENTA")
                            txtPrecio.TextoSQL(txtPrecio.Text)

                            PrecioSaved = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(d)("CODPRIORIDAD")
                            a = 6
                            Exit For
                        End If

                    Case 2
                        ' Pass 2 drops the currency test, so the price is converted as PrecioIva ×
                        ' TxtMoneda24 ÷ TxtMoneda1, rounded to Candecimales. For example, 10 ×
                        ' 7000 ÷ 1 = 70000. TxtMoneda1 must be non-zero and both boxes must parse,
                        ' or CDec or Decimal.Divide throws.
                        If detPrecio.Rows(d)("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(d)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = detPrecio.Rows(d)("PRECIOVENTA")
                            txtPrecio.TextoSQL(txtPrecio.Text)

                            Precio1 = CDec(TxtMoneda1.Text)
                            Precio2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = Math.Round(Decimal.Divide((Decimal.Multiply(PrecioIva, Precio2)), Precio1), Candecimales)

                            PrecioSaved = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(d)("CODPRIORIDAD")
                            a = 6
                            Exit For
                        End If

                    Case 3
                        ' Pass 3 matches the client type and document currency with any priority,
                        ' and keeps the stored price without conversion.
                        If detPrecio.Rows(d)("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(d)("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(d)("PRECIOVENTA")
                            txtPrecio.TextoSQL(txtPrecio.Text)

                            PrecioSaved = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(d)("CODPRIORIDAD")
                            a = 6
                            Exit For
                        End If

                    Case 4
                        ' Passes 4 and 5 accept the currency held in TextBox15.Tag or
                        ' TextBox16.Tag instead, and convert the price as in pass 2.
                        If detPrecio.Rows(d)("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(d)("CODMONEDA") = TextBox15.Tag Then
                            Precio1 = CDec(TxtMoneda1.Text)
                            Precio2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = Math.Round(Decimal.Divide((Decimal.Multiply(PrecioIva, Precio2)), Precio1), Candecimales)

                            PrecioSaved = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(d)("CODPRIORIDAD")
                            a = 6
                            Exit For
                        End If

                    Case 5
                        If detPrecio.Rows(d)("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(d)("CODMONEDA") = TextBox16.Tag Then
                            Precio1 = CDec(TxtMoneda1.Text)
                            Precio2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = Math.Round(Decimal.Divide((Decimal.Multiply(PrecioIva, Precio2)), Precio1), Candecimales)

                            PrecioSaved = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(d)("CODPRIORIDAD")
                            a = 6
                            Exit For
                        End If

                    Case 6
                        ' Pass 6 matches on client type alone, so the first row for that type is
                        ' taken and converted as in pass 2.
                        If detPrecio.Rows(d)("CODTIPOCLIENTE") = Val(tipoCliente) Then
                            Precio1 = CDec(TxtMoneda1.Text)
                            Precio2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = Math.Round(Decimal.Divide((Decimal.Multiply(PrecioIva, Precio2)), Precio1), Candecimales)

                            PrecioSaved = CDec(txtPrecio.Text)
                            RetornarPrioridad = detPrecio.Rows(d)("CODPRIORIDAD")
                            a = 6
                            Exit For
                        End If
                End Select
            Next
            a = a + 1
        Loop

        ' 0 here means no pass matched, which is also the result when detPrecio has no rows.
        Return PrecioSaved

    End Function

#End Region
#Region "Inicializar"

    Private Sub MonedaPredeterminada()

        Try
            Dim DatsetMoneda As New DataSet

            ' funcion.Predeterminado gets the code, number and description columns of MONEDA for
            ' this company, plus "PRIORIDAD".
            DatsetMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            ' Bindings are cleared first because adding a second binding to the same property
            ' throws, and TextBox6_Validated calls this again each time the box is left empty.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()

            ' The member paths expect the DataSet's table to be named "Table". Binding Tag to
            ' CODMONEDA gives the same Tag that the manual lookup in TextBox6_Validated sets.
            Label21.DataBindings.Add(New Binding("Text", DatsetMoneda, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", DatsetMoneda, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", DatsetMoneda, "Table.CODMONEDA"))

            ' The rate is refreshed only after the bindings have put the default currency into
            ' TextBox6 and its Tag.
            MonedaCotizacion()

        Catch
            ' Any failure leaves the currency empty with a Tag of 0, the same state
            ' TextBox6_Validated treats as not found.
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try


    End Sub

#End Region

End Class
