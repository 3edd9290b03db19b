Imports System.Drawing.Printing

Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter walks to the first of TextBox3, TextBox4 or Fecha1 that is still empty, and to
    ''' TextBox9 once all three hold values. An asterisk opens a customer lookup instead of typing.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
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
        ' Code 42 is the asterisk. The search call gets the table, the display expression, the
        ' key, number and title, plus extra RUC and Cédula columns to search by; the unused slots
        ' are passed as empty strings.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            ' A key of "0" means the lookup returned no selection, so the box and its label keep
            ' their current values.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                ' The internal key goes into Tag and the visible customer number into Text.
                ' TextBox2_Validated later reads both.
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label19.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Suppressing the asterisk keeps it out of the customer number.
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox13. An asterisk searches the voucher-type table, which has no extra
    ''' search columns. Keys are not filtered here, so any character can be typed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox13.Focus()
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to the date field. Unlike its neighbours, this handler carries no Handles
    ''' clause.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Fecha1.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter from the date goes to TextBox20, not back to the currency or the product fields.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox20.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An asterisk searches the currency table and fills Tag, Text and Label21 the same way the
    ''' customer lookup does. Enter then moves to TextBox8.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then TextBox8.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The two exchange-rate boxes chain on Enter: TxtMoneda1 goes to TxtMoneda2, and TxtMoneda2
    ''' goes to TextBox9.
    ''' </summary>
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda2.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An asterisk opens the product search only while cmdGrabar is enabled, the same gate the
    ''' Validated handlers use. It is swallowed either way, so it never lands in the text.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled Then BuscarProductos()
            e.Handled = True
        End If
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down arrows move between line-entry fields as an alternative to Enter. KeyDown fires
    ''' before KeyPress and does not mark the key handled.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda3.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter on TxtMoneda4 (and on TxtMoneda6 below) ends the row by writing the marker "linea"
    ''' into txtFocus before giving it focus. Code that reacts to txtFocus can then tell that a line
    ''' was completed.
    ''' </summary>
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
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
        If KeyAscii = 13 Then TxtMoneda6.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Down from the last field wraps back to TextBox9, so arrow navigation loops through the line
    ''' fields.
    ''' </summary>
    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Runs after focus leaves the customer box. The shared validator checks the number against
    ''' CLIENTES for the current company, passes cmdGrabar, the box and Label19 to it, and its
    ''' returned text is handed to Mensajes.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensajes(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+RTRIM(NOMBRE)", "NUMCLIENTE", CStr(Principal.EmpCodigo)))
        ' The customer's details are loaded only while saving is enabled, the box is not empty and
        ' a non-zero key is in Tag.
        If cmdGrabar.Enabled Then
            If TextBox2.Text.Length > 0 Then
                If Not TextBox2.Tag = 0 Then
                    ' tipoCliente and ClienteExento are form-level state. SugerirPrecio compares
                    ' every price row against tipoCliente, so a new customer changes which prices
                    ' match.
                    tipoCliente = Principal.funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), CStr(Principal.EmpCodigo))
                    ClienteExento = CInt(Principal.funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), CStr(Principal.EmpCodigo)))
                    ' The old salesperson is cleared first, so a customer without one does not
                    ' keep the previous customer's salesperson.
                    TextBox13.Text = ""
                    Label29.Text = ""
                    TextBox13.Tag = Principal.funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text, CStr(Principal.EmpCodigo))
                    ' A salesperson key of 0 means the CLIENTES row has none. The user is told,
                    ' and TextBox13 and Label29 stay blank.
                    If TextBox13.Tag = 0 Then
                        Mensajes("El cliente no tiene cargado un Vendedor...")
                    Else
                        ' The salesperson number is looked up by key, and the name is then looked
                        ' up by that number.
                        TextBox13.Text = Principal.funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CStr(TextBox13.Tag), CStr(Principal.EmpCodigo))
                        Label29.Text = Principal.funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, CStr(Principal.EmpCodigo))
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the voucher type, then finds the printer set up for this machine, branch and voucher
    ''' type. The result goes into Principal.nomImpresora, shared with the rest of the program.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim Impresora As PrintDocument
        Mensajes(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(Principal.EmpCodigo)))
        ' Skipped when the box is read-only or saving is disabled, so the stored printer name is
        ' left untouched then.
        If cmdGrabar.Enabled And Not TextBox3.ReadOnly Then
            If Not TextBox3.Tag = 0 Then
                Principal.nomImpresora = ""
                Try
                    ' The column argument carries extra conditions on the branch (TextBox11.Tag)
                    ' and the voucher code, ending in IP. Principal.IpMaquina is passed as the
                    ' value for that last column.
                    Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox11.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, CStr(Principal.EmpCodigo))
                Catch ex As Exception
                    Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    Principal.nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' A result of "" or "0" counts as no printer defined for this machine.
                    If Principal.nomImpresora = "" Or Principal.nomImpresora = "0" Then
                        Mensajes("Esta maquina no tiene definida una impresora válida")
                    Else
                        Impresora = New PrintDocument
                        Impresora.PrinterSettings.PrinterName = Principal.nomImpresora
                        ' Setting PrinterName on a throwaway PrintDocument lets
                        ' PrinterSettings.IsValid check that the printer is installed. If it is
                        ' not, the name is emptied so nothing later tries to print to it.
                        If Not Impresora.PrinterSettings.IsValid Then
                            Mensajes("La impresora especificada no es válida")
                            Principal.nomImpresora = ""
                        End If
                        ' The document is only used for this check, so it is disposed right away.
                        Impresora.Dispose()
                    End If
                End Try
            Else
                ' With no voucher type chosen, no printer applies and TextBox4 is cleared.
                Principal.nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops a duplicate voucher number. The lookup uses Label61.Text as the sale number, scoped to
    ''' the company and to the voucher type in TextBox3.Tag, both appended into the company
    ''' argument.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If TextBox4.Text <> "" Then
                ' Any key above 0 means a VENTAS row already exists. The number is cleared and
                ' focus is held in TextBox4.
                If Principal.funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim(), CStr(Principal.EmpCodigo) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                    Mensajes("Número de Comprobante ya Existe.!!!")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A blank currency box falls back to the default currency. A typed number is resolved to its
    ''' key; an unknown number shows a message and keeps focus. A valid number loads its description
    ''' and then its exchange rates through MonedaCotizacion.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled Then
            If TextBox6.Text.Trim().Length > 0 Then
                TextBox6.Tag = Principal.funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, CStr(Principal.EmpCodigo))
                If TextBox6.Tag = 0 Then
                    Mensajes("Codigo no existe...Verifique!!!")
                    TextBox6.Focus()
                Else
                    Label21.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, CStr(Principal.EmpCodigo))
                    MonedaCotizacion()
                End If
            Else
                MonedaPredeterminada()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the suggested price through six passes over the product's price rows for this branch,
    ''' each pass less strict than the last. The first row matching a pass wins. If no row matches,
    ''' the result is 0. With rows present and no match, RetornarPrioridad also ends at 0.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal
        ' detPrecio is form-level, so the rows loaded here stay available to other code after the
        ' call.
        detPrecio = sentVentas.Producto_Precio(CodProducto, Principal.EmpCodigo, CodSucursal)
        Dim Nivel As Integer
        Dim Cotizacion1, Cotizacion2 As Decimal
        Dim i As Integer
        Dim CodMoneda As Long
        Dim Precio As Decimal
        Precio = 0
        Dim PrecioVenta As Decimal
        ' Setting Nivel to 6 and leaving the inner loop ends both loops. The outer Next raises
        ' Nivel to 7, which is past the limit.
        For Nivel = 1 To 6
            For i = 0 To detPrecio.Rows.Count - 1
                CodMoneda = CLng(detPrecio.Rows(i)("CODMONEDA"))
                ' Each row's own currency sets the decimals and rates used for that row before its
                ' price is read. TxtMoneda1, TxtMoneda24 and Candecimales therefore reflect the
                ' row being checked.
                DecimalPrecio(CodMoneda)
                CotizacionMonedaPrecio(CodMoneda)
                txtPrecio.Text = CStr(detPrecio.Rows(i)("PRECIOVENTA"))
                txtPrecio.TextoSQL(txtPrecio.Text)
                PrecioVenta = CDec(txtPrecio.Text)
                ' Reset on every row, so a row that matches nothing leaves no stale priority
                ' behind.
                RetornarPrioridad = 0
                Select Case Nivel
                    Case 1
                        ' Pass 1 needs the customer type, the document currency (TextBox6.Tag) and
                        ' the requested priority to all match. The stored price is used as is.
                        If detPrecio.Rows(i)("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(i)("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = CStr(detPrecio.Rows(i)("PRECIOVENTA"))
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            Precio = CDec(txtPrecio.Text)
                            RetornarPrioridad = CInt(detPrecio.Rows(i)("CODPRIORIDAD"))
                            Nivel = 6
                            Exit For
                        End If
                    Case 2
                        ' Pass 2 drops the currency condition and converts the price. For example,
                        ' with PrecioVenta 10, TxtMoneda24 7300 and TxtMoneda1 1, the price
                        ' becomes 10*7300/1 = 73000, rounded to Candecimales places.
                        If detPrecio.Rows(i)("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(i)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.Text = CStr(detPrecio.Rows(i)("PRECIOVENTA"))
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            Cotizacion1 = CDec(TxtMoneda1.Text)
                            Cotizacion2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = CStr(Math.Round(PrecioVenta * Cotizacion2 / Cotizacion1, Candecimales))
                            Precio = CDec(txtPrecio.Text)
                            RetornarPrioridad = CInt(detPrecio.Rows(i)("CODPRIORIDAD"))
                            Nivel = 6
                            Exit For
                        End If
                    Case 3
                        ' Pass 3 drops the priority but keeps the document currency, so no
                        ' conversion is needed.
                        If detPrecio.Rows(i)("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(i)("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.Text = CStr(detPrecio.Rows(i)("PRECIOVENTA"))
                            txtPrecio.TextoSQL(txtPrecio.Text)
                            Precio = CDec(txtPrecio.Text)
                            RetornarPrioridad = CInt(detPrecio.Rows(i)("CODPRIORIDAD"))
                            Nivel = 6
                            Exit For
                        End If
                    Case 4
                        ' Passes 4 and 5 accept rows priced in the currency held in TextBox15.Tag
                        ' or TextBox16.Tag. They convert with the same formula as pass 2.
                        If detPrecio.Rows(i)("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(i)("CODMONEDA") = TextBox15.Tag Then
                            Cotizacion1 = CDec(TxtMoneda1.Text)
                            Cotizacion2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = CStr(Math.Round(PrecioVenta * Cotizacion2 / Cotizacion1, Candecimales))
                            Precio = CDec(txtPrecio.Text)
                            RetornarPrioridad = CInt(detPrecio.Rows(i)("CODPRIORIDAD"))
                            Nivel = 6
                            Exit For
                        End If
                    Case 5
                        If detPrecio.Rows(i)("CODTIPOCLIENTE") = Val(tipoCliente) And detPrecio.Rows(i)("CODMONEDA") = TextBox16.Tag Then
                            Cotizacion1 = CDec(TxtMoneda1.Text)
                            Cotizacion2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = CStr(Math.Round(PrecioVenta * Cotizacion2 / Cotizacion1, Candecimales))
                            Precio = CDec(txtPrecio.Text)
                            RetornarPrioridad = CInt(detPrecio.Rows(i)("CODPRIORIDAD"))
                            Nivel = 6
                            Exit For
                        End If
                    Case 6
                        ' Last resort: any row for the customer type, converted regardless of its
                        ' currency or priority.
                        If detPrecio.Rows(i)("CODTIPOCLIENTE") = Val(tipoCliente) Then
                            Cotizacion1 = CDec(TxtMoneda1.Text)
                            Cotizacion2 = CDec(TxtMoneda24.Text)
                            txtPrecio.Text = CStr(Math.Round(PrecioVenta * Cotizacion2 / Cotizacion1, Candecimales))
                            Precio = CDec(txtPrecio.Text)
                            RetornarPrioridad = CInt(detPrecio.Rows(i)("CODPRIORIDAD"))
                            Nivel = 6
                            Exit For
                        End If
                End Select
            Next
        Next
        ' Returns 0 when detPrecio is empty or no row shares the customer's type.
        Return Precio
    End Function

    ''' <summary>
    ''' Fills the currency fields with the company's default currency by data-binding them to the
    ''' returned DataSet. The fields show the values of the first table's current row.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            ' Old bindings must be removed first. Adding a second binding for the same property of
            ' a control raises an exception.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.NUMMONEDA"))
            ' Tag is bound as well, so TextBox6.Tag holds the currency key used by SugerirPrecio
            ' and by the exchange-rate lookup.
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", ds, "Table.CODMONEDA"))
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        End Try
    End Sub
End Class
