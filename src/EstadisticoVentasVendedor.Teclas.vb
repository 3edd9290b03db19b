' Keyboard and validation handlers for the form's filter fields. KeyPress handlers drop characters
' that are not in Principal.StringCadena, move focus on Enter, and open a lookup through
' Buscar_Tabla on an asterisk, then read the choice back from campo_clave_tablas,
' campo_numero_tablas and campo_descripcion_tablas. KeyDown handlers join the fields into one
' closed ring driven by the Up and Down arrows. Validated handlers pass each field and its paired
' label to a funcion routine and show the result through Mensaje. The Enter order set in KeyPress
' and the arrow order set in KeyDown are kept separately and do not always match.
Imports Stock.Funcion
Partial Public Class EstadisticoVentasVendedor
    Inherits System.Windows.Forms.Form

#Region "BEGIN el evento KeyPress"
    ''' <summary>
    ''' Product lower-bound field. Enter moves to TextBox2, and the asterisk opens the product
    ''' search. The sixth Buscar_Tabla argument is an SQL condition fragment, and the later ones add
    ''' extra columns with their captions.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Asc gives the character code, which is kept in the KeyAscii variable so that setting it
        ' to 0 can mark the key as rejected for the final Handled test.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' InStr returns 0 when the character is missing, so only characters listed in
        ' Principal.StringCadena get through. For example, if that string held only digits, typing
        ' "A" would give 0 here and the key would be dropped at the end.
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' 13 is the carriage return. Enter moves focus only if StringCadena itself contains
            ' Chr(13); otherwise it was already zeroed and is simply swallowed.
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        ' 42 is the asterisk. This test sits outside the filter branch, but a rejected key has
        ' already been set to 0, so the search opens only when StringCadena contains "*".
        If KeyAscii = 42 Then
            'Llamada al buscador
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "LOTE = '' AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            'Fin llamada al buscador
            If campo_clave_tablas <> 0 Then
                ' Buscar_Tabla reports its pick through the shared campo_* values, and a key of 0
                ' is treated as no selection, leaving the field and label unchanged. The key goes
                ' to Tag, the visible code to Text, and the description to the label.
                TextBox1.Tag = campo_clave_tablas
                TextBox1.Text = campo_numero_tablas
                Label2.Text = campo_descripcion_tablas
            End If
            ' Zeroing the code after the search keeps the asterisk itself out of the text box.
            KeyAscii = 0
        End If
        ' Setting Handled stops the TextBox from inserting the character. This covers both
        ' filtered characters and the consumed asterisk.
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper-bound product field, with the same filter and product search as TextBox1. It writes
    ''' the description to Label4 and sends Enter on to Fecha1, matching its Down arrow.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Llamada al buscador
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "LOTE = '' AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            'Fin llamada al buscador
            If campo_clave_tablas <> 0 Then
                TextBox2.Tag = campo_clave_tablas
                TextBox2.Text = campo_numero_tablas
                Label4.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' The date fields have no character filter and never set Handled, so every key still reaches
    ''' the control. Enter moves to Fecha2, and the asterisk also shows the control's own Mensaje
    ''' text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Enter here continues to the currency field TextBox19, the same step the Down arrow takes.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Currency code field. The asterisk searches MONEDA with no extra condition and fills Tag,
    ''' Text and Label21; Enter moves to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Llamada al buscador
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            'Fin llamada al buscador
            If campo_clave_tablas <> 0 Then
                TextBox19.Tag = campo_clave_tablas
                TextBox19.Text = campo_numero_tablas
                Label21.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Business-line lower bound. Enter advances to TextBox21, and the asterisk searches
    ''' LINEANEGOCIO and fills Label44.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox21.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Llamada al buscador
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            'Fin llamada al buscador
            If campo_clave_tablas <> 0 Then
                TextBox20.Tag = campo_clave_tablas
                TextBox20.Text = campo_numero_tablas
                Label44.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Business-line upper bound. Enter jumps to Fecha1, while TextBox21_KeyDown sends the Down
    ''' arrow to TextBox3, so the two navigation orders diverge at this field.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            'Llamada al buscador
            Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            'Fin llamada al buscador
            If campo_clave_tablas <> 0 Then
                TextBox21.Tag = campo_clave_tablas
                TextBox21.Text = campo_numero_tablas
                Label45.Text = campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' No character filter, and Handled is never set, so every key reaches the control; Enter moves
    ''' to TextBox11.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Unit lower bound. Here the asterisk test is nested inside the accepted-character branch. It
    ''' gives the same result as the other handlers: the search runs only if StringCadena contains
    ''' "*".
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
            If KeyAscii = 42 Then
                'Llamada al buscador
                Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad", "", "", "", "", "", "", "", "", "", "", "", "")
                'Fin llamada al buscador
                If campo_clave_tablas <> "0" Then
                    TextBox11.Tag = campo_clave_tablas
                    TextBox11.Text = campo_numero_tablas
                    Label24.Text = campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Unit upper bound. Enter goes to TextBox17, which is not part of the arrow-key ring below,
    ''' while Down goes to TextBox9.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox17.Focus()
            End If
            If KeyAscii = 42 Then
                'Llamada al buscador
                Buscar_Tabla("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad", "", "", "", "", "", "", "", "", "", "", "", "")
                'Fin llamada al buscador
                If campo_clave_tablas <> "0" Then
                    TextBox12.Tag = campo_clave_tablas
                    TextBox12.Text = campo_numero_tablas
                    Label25.Text = campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
#End Region

#Region "BEGIN el evento KeyDown"
    ''' <summary>
    ''' Up and Down step through the fields in a fixed ring: TextBox9, 10, 13, 14, 15, 16, 20, 21,
    ''' 3, 4, 5, 6, 7, 8, 1, 2, then Fecha1, Fecha2, TextBox19, TxtMoneda1, TextBox11, TextBox12,
    ''' and back to TextBox9. Each handler names only its own neighbours, so adding a field means
    ''' editing both of them.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                ' Handled keeps the arrow key from also getting the control's default handling
                ' once focus has moved.
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Branch range pair. Up returns to TextBox9 and Down continues to the vendor fields.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down leaves the vendor-type pair for the business-line pair, which sits between
                ' TextBox16 and TextBox3 in the ring.
                TextBox20.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox21.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the business-line upper bound goes to the family range, not to Fecha1
                ' as Enter does.
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox21.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down moves from the last RUBRO field to the product range.
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the last product field reaches the date range, matching the Enter step
                ' in TextBox2_KeyPress.
                Fecha1.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down from the second date reaches the currency field, as Enter does in
                ' Fecha2_KeyPress.
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Textbox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                ' Down closes the ring by returning to TextBox9, the first SUCURSAL field, so the
                ' arrows never leave this group of fields.
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
#End Region

#Region "BEGIN el evento Validated"
    ''' <summary>
    ''' When focus leaves the field, descripcion_rango is given the text box, its paired label, a
    ''' code column, a table, a description column and EmpCodigo. Whatever it returns goes straight
    ''' to Mensaje, with Nothing as the second argument.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The upper product bound uses the same PRODUCTOS arguments as TextBox1 but reports
        ' through Label4.
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The family range pair, TextBox3 and TextBox4, checks FAMILIA by NUMFAMILIA and reports
        ' into Label6 and Label8.
        Mensaje(funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' The LINEA pair, TextBox5 and TextBox6, reports into Label10 and Label12.
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' The RUBRO pair, TextBox7 and TextBox8, reports into Label14 and Label16.
        Mensaje(funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' The SUCURSAL pair, TextBox9 and TextBox10, has no KeyPress handler here, so it gets no
        ' character filter or asterisk search, only arrow navigation and this check.
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        ' The VENDEDOR pair, TextBox13 and TextBox14, reports into Label26 and Label28.
        Mensaje(funcion.descripcion_rango(TextBox13, Label26, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Mensaje(funcion.descripcion_rango(TextBox14, Label28, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        ' The TIPOVENDEDOR pair, TextBox15 and TextBox16, reports into Label30 and Label32.
        Mensaje(funcion.descripcion_rango(TextBox15, Label30, "NUMTIPOVENDEDOR", "TIPOVENDEDOR", "DESTIPOVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Mensaje(funcion.descripcion_rango(TextBox16, Label32, "NUMTIPOVENDEDOR", "TIPOVENDEDOR", "DESTIPOVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' The date fields report through their own Mensaje property rather than through a table
        ' lookup.
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated

        ' Unlike the range fields, the currency field goes through
        ' validacion_codigo_tabla_dependiente. That call also receives cmdMostrar and takes both
        ' the key column CODMONEDA and the number column NUMMONEDA.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, TextBox19, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        ' The Text test runs after that call, so it sees whatever the validation left in the box.
        ' An empty currency code falls back to MonedaPredeterminada.
        If TextBox19.Text = "" Then
            'Desvio el control para encontrar la moneda predeterminada
            MonedaPredeterminada()

        Else
            'Obtengo los últimos decimales
            DecimalMoneda()
            ' For a non-empty code, MonedaCotizacion runs after DecimalMoneda; neither of them
            ' runs when the box is empty.
            MonedaCotizacion()
        End If

    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' The unit pair, TextBox11 and TextBox12, checks UNIDADMEDIDA by NUMMEDIDA and reports
        ' into Label24 and Label25.
        Mensaje(funcion.descripcion_rango(TextBox11, Label24, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label25, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        ' The business-line pair, TextBox20 and TextBox21, is checked by NUMLINEANEGOCIO. These
        ' are the same fields whose asterisk search fills Label44 and Label45.
        Mensaje(funcion.descripcion_rango(TextBox20, Label44, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Mensaje(funcion.descripcion_rango(TextBox21, Label45, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo), Nothing)
    End Sub
#End Region

End Class
