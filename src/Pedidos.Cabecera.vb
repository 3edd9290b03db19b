' Header section of the order (Pedidos) form: key and validation handlers for the voucher type,
' order number, date, seller, customer, payment condition, shipping address, currency and the
' first product fields. Each KeyPress handler drops characters that are not in
' Principal.StringCadena, moves focus to the next field on Enter (13) and opens a Buscar_Tabla
' lookup on '*' (42), reading the picked row back from Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas. The Validated handlers check the typed code against its table and then
' load dependent data, such as the next voucher number, the printer, the seller's price list or
' the customer's defaults. Most dependent loading only runs while cmdGrabar is enabled.
Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' The typed character becomes its code as a Short, so the handler can compare it with 13
        ' and 42 and clear it to 0 the same way the other fields do.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is not in Principal.StringCadena, so that key is
        ' swallowed before any Enter or '*' handling.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            ' Enter skips TextBox4 and goes straight to TextBox7, so the order number is normally
            ' filled in by TextBox3_Validated, not typed.
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
            ' The lookup only opens while the voucher type can be edited; '*' is swallowed either
            ' way.
            If KeyAscii = 42 And Not TextBox3.ReadOnly Then
                Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of 0 after the lookup is treated as no selection and clears the code, its
                ' Tag and its description label.
                If Campo_clave_tablas = 0 Then
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                Else
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            ' KeyAscii only becomes 0 in the rejected branch, so this line has no effect inside
            ' the Else.
            If KeyAscii = 0 Then e.Handled = True

        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' The order number field only filters characters and passes Enter on to the date; it has
        ' no lookup.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 0 Then e.Handled = True

        End If
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            ' '*' on the date shows the date control's own message instead of opening a lookup.
            If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje)
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
            If KeyAscii = 0 Then e.Handled = True

        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            ' The seller lookup has no ReadOnly guard, unlike the voucher type and customer
            ' lookups.
            If KeyAscii = 42 Then
                Call Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox7.Tag = 0
                    TextBox7.Text = ""
                    Label29.Text = ""
                Else
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                    Label29.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            If KeyAscii = 0 Then e.Handled = True

        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Rejected keys here only zero KeyAscii; the check after the If block sets e.Handled for
        ' them.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
            If KeyAscii = 42 Then
                ' When the customer field is read-only, '*' is still swallowed but no lookup
                ' opens.
                If Not TextBox2.ReadOnly Then
                    Call Buscar_Tabla("CLIENTES", "LTRIM(RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "")
                    If Campo_clave_tablas = 0 Then
                        TextBox2.Tag = 0
                        TextBox2.Text = ""
                        Label19.Text = ""
                    Else
                        TextBox2.Tag = Campo_clave_tablas
                        ' The customer number and full name are read again by key from CLIENTES
                        ' for the current EmpCodigo, instead of being taken from the lookup's own
                        ' fields.
                        TextBox2.Text = funcion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                        Label19.Text = funcion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
                    End If
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
            If KeyAscii = 42 Then
                ' The payment condition lookup passes an extra column, ISNULL(PORCENTAJE, 0)
                ' titled Porcentaje, so a missing percentage shows as 0.
                Call Buscar_Tabla("CONDICIONPAGO", "DESCONDICION", "CODCONDICION", "NUMCONDICION", "Buscar Condicion", "", "", "", "ISNULL(PORCENTAJE, 0)", "Porcentaje", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox24.Tag = 0
                    TextBox24.Text = ""
                    Label43.Text = ""
                Else
                    TextBox24.Tag = Campo_clave_tablas
                    TextBox24.Text = Campo_numero_tablas
                    Label43.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            If KeyAscii = 0 Then e.Handled = True

        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
            If KeyAscii = 0 Then e.Handled = True

        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            ' Here '*' is handled before Enter; since a key cannot be both, the order only matters
            ' for readability.
            If KeyAscii = 42 Then
                Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox6.Tag = 0
                    TextBox6.Text = ""
                    Label21.Text = ""
                Else
                    TextBox6.Tag = Campo_clave_tablas
                    TextBox6.Text = Campo_numero_tablas
                    Label21.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
            If KeyAscii = 0 Then e.Handled = True

        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
            e.Handled = True
        Else
            If KeyAscii = 42 Then
                ' The product lookup restricts rows with the PRODUCTOACTIVO = 1 AND CODEMPRESA =
                ' filter and adds the original code and the entry date, shown as dd/mm/yyyy (style
                ' 103).
                Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox9.Tag = 0
                    TextBox9.Text = ""
                    TextBox10.Text = ""
                Else
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    TextBox10.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            If KeyAscii = 13 Then
                ' While the order can still be saved, Enter on an empty product code asks whether
                ' to save the order as cash (Contado) and then jumps to the save button; with a
                ' product it continues to TxtMoneda3.
                If cmdGrabar.Enabled Then
                    If TextBox9.Text = "" Then
                        Dim msg As MsgBoxResult
                        ' Yes selects RadioButton1 and No selects RadioButton2, so both answers
                        ' still set one of the two options before focus goes to cmdGrabar.
                        msg = MsgBox("¿Desea grabar el Pedido como Contado?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pedidos")
                        If msg = vbYes Then
                            RadioButton1.Checked = True
                        Else
                            RadioButton2.Checked = True
                        End If
                        cmdGrabar.Focus()
                    Else
                        TxtMoneda3.Focus()
                    End If
                Else
                    ' When cmdGrabar is disabled, Enter always jumps to it, whatever the product
                    ' field holds.
                    cmdGrabar.Focus()
                End If
            End If
            If KeyAscii = 0 Then e.Handled = True

        End If
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' The amount fields apply no character filter, unlike the header fields; Enter only moves
        ' focus along TxtMoneda3, TxtMoneda29 and TxtMoneda30.
        If KeyAscii = 13 Then
            TxtMoneda29.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda30.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' txtFocus gets the text "linea" before it can receive focus, so it carries that
            ' marker whichever branch follows.
            txtFocus.Text = "linea"
            ' A read-only TxtMoneda4 is skipped and focus goes straight to txtFocus.
            If Not TxtMoneda4.ReadOnly Then
                TxtMoneda4.Focus()
            Else
                txtFocus.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub


    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        ' The branch code is checked against SUCURSAL for the company; its key in TextBox17.Tag is
        ' used later to pick the numbering row for this machine.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))

        ' Numbering and printer setup only run while saving is possible and the voucher type is
        ' editable.
        If cmdGrabar.Enabled And Not TextBox3.ReadOnly Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try
                    ' The filter text ends in IP and IpMaquina is passed as its value, so the
                    ' DETPC row depends on the branch, the voucher type and this machine's
                    ' address.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        ' The next number is the last one used plus one; for example, ULTIMO 120
                        ' gives 121.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        ' The proposed number must not pass RANGO2; with RANGO2 150, ULTIMO 149
                        ' gives 150, which is accepted, while ULTIMO 150 gives 151, which is
                        ' rejected and clears the number.
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Mensaje("Rango fuera de los limites establecidos")
                            TextBox4.Text = ""
                            Exit Sub
                        Else
                            ' The duplicate check is called directly because the number was set in
                            ' code; if it clears TextBox4, the printer check is skipped.
                            TextBox4_Validated(Nothing, Nothing)
                            If TextBox4.Text = "" Then Exit Sub
                            ' An empty or "0" printer name counts as undefined for this machine.
                            If nomImpresora = "" Or nomImpresora = "0" Then
                                Mensaje("Esta maquina no tiene definida una impresora válida")
                            Else

                                Dim PrintDoc As New System.Drawing.Printing.PrintDocument()
                                PrintDoc.PrinterSettings.PrinterName = nomImpresora
                                ' The name is checked against the installed printers through
                                ' PrinterSettings.IsValid; an unknown name clears nomImpresora so
                                ' later steps do not use it.
                                If Not PrintDoc.PrinterSettings.IsValid Then
                                    Mensaje("La impresora especificada no es válida")
                                    nomImpresora = ""
                                End If
                                ' The PrintDocument is only used to test the name, so it is
                                ' disposed right away.
                                PrintDoc.Dispose()

                            End If
                        End If
                    Else
                        Mensaje("Rango no definido")
                        TextBox4.Text = ""
                        Exit Sub
                    End If

                Catch
                    ' Any failure while reading the printer or the range resets the voucher type,
                    ' its label, the number and the printer, so the user has to pick the type
                    ' again.
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                End Try
            Else
                ' With no voucher type chosen, the printer and the proposed number are cleared.
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        If TextBox4.Text = "" Then Exit Sub
        ' An order with this voucher type and number already existing for the company, for example
        ' type 3 with number 121, counts as a duplicate.
        If funcion.Validar_Tabla("CODPEDIDO", "PEDIDO", "CODCOMPROBANTE = " & TextBox3.Tag & " " & "AND NUMPEDIDO", TextBox4.Text, EmpCodigo) > 0 Then
            Mensaje("Número de Pedido ya existe")
            TextBox3.Tag = 0
            TextBox3.Text = ""
            Label20.Text = ""
            TextBox4.Text = ""
            TextBox3.Focus()
        End If
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date control supplies its own validation message, and Mensaje shows it.
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))
        If Not cmdGrabar.Enabled Then Exit Sub
        If TextBox7.Text = "" Then Exit Sub
        ' The seller's commission percentage is kept in comision for the rest of the form.
        comision = funcion.TraeImporte("PORCENCOMI", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
        ' The seller's price list is read from VENDEDORLISTAPRECIO without a company filter; a
        ' result of 0 or less leaves TextBox21 unchanged.
        TextBox21.Tag = funcion.Validar_Tabla_Sin_Empresa("CODLISTA", "VENDEDORLISTAPRECIO", "CODVENDEDOR", TextBox7.Tag)
        If TextBox21.Tag > 0 Then
            TextBox21.Text = funcion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", TextBox21.Tag, EmpCodigo)
            ' TextBox21_Validated is run directly so the list is applied as if the user had typed
            ' it.
            TextBox21_Validated(Nothing, Nothing)
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "LTRIM(RTRIM(NOMBRE) + ' ' + RTRIM(APELLIDO))", "NUMCLIENTE", EmpCodigo))

        If Not cmdGrabar.Enabled Then Exit Sub
        If TextBox2.Text = "" Then Exit Sub
        Dim tipoatributo As String
        ' Single quotes in the customer number are doubled so the value stays inside the SQL
        ' string literal.
        tipoatributo = funcion.ExecuteScalar("select RTRIM(ta1.DESTIPOATRIBUTO1) from clientes c join TIPOATRIBUTO1 ta1 on ta1.CODTIPOATRIBUTO1 = c.CODTIPOATRIBUTO1 where c.NUMCLIENTE = '" + TextBox2.Text.Replace("'", "''") + "' ")
        ' An inactive customer blocks the order: the field is cleared, focus goes back to it and
        ' no defaults are loaded.
        If tipoatributo = "INACTIVO" Then
            Mensaje("Cliente inactivo, no puede realizar ventas ni pedidos..")
            TextBox2.Tag = 0
            TextBox2.Text = ""
            Label19.Text = ""
            TextBox2.Focus()
            Exit Sub
        End If
        ' The customer's shipping address fills TextBox18 whenever the customer changes.
        TextBox18.Text = funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)

        ' The exemption flag is read with the trimmed customer number, unlike the other reads in
        ' this handler.
        ClienteExento = funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)

        ' The customer's default payment condition key drives the cash or credit option; a key of
        ' 0 or less shows a warning and sends focus back to the customer.
        TextBox24.Tag = funcion.Validar_Tabla("CODCONDICIONPAGO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
        If TextBox24.Tag > 0 Then
            ' Inside this branch the key is above 0, so only key 1 selects RadioButton1 with
            ' modalidad 0; any higher key, such as 3, selects RadioButton2 with modalidad 1.
            If TextBox24.Tag = 0 Or TextBox24.Tag = 1 Then
                RadioButton1.Checked = True
                modalidad = 0
            Else
                RadioButton2.Checked = True
                modalidad = 1
            End If
        Else
            Mensaje("Este Cliente no tiene definida una Condición de Pago... Verifique")
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated
        ' Only the code is validated here; the cash or credit option set from the customer is not
        ' recalculated.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox24, Label43, "CODCONDICION", "CONDICIONPAGO", "DESCONDICION", "NUMCONDICION", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If Not cmdGrabar.Enabled Then Exit Sub
        ' An empty currency loads the default one; otherwise the currency's decimals, quote
        ' decimals and quote are loaded in this order.
        If TextBox6.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            DecimalCotizacion()
            MonedaCotizacion()
        End If
    End Sub

End Class
