Partial Public Class Transferencias
    Inherits System.Windows.Forms.Form

#Region "Variables_Modulo"
#End Region

#Region "validaciones primarias"
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        ' Characters not found in StringCadena are set to 0 and then swallowed through e.Handled
        ' at the end of the handler.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter goes to TextBox12 when the destination description contains "SUBAGENTE", and
            ' to the receipt type box otherwise.
            If KeyAscii = 13 Then
                If Funcion.Cadenas.Contiene("SUBAGENTE", Label3.Text) Then
                    TextBox12.Focus()
                Else
                    TextBox3.Focus()
                End If
            End If

            If KeyAscii = 42 Then
                ' The "*" key (code 42) opens the branch search. Buscar_Tabla returns the choice
                ' through Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas,
                ' and a key of 0 means nothing was picked, so the box keeps its value.
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox2.Tag = Campo_clave_tablas
                    TextBox2.Text = Campo_numero_tablas
                    Label3.Text = Campo_descripcion_tablas
                End If
                ' Marking "*" as handled keeps it out of the box whether or not a branch was
                ' picked.
                e.Handled = True
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If

        ' "*" opens the receipt type search and, when a type is picked, fills the code tag, the
        ' number and Label5.
        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If

            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        ' Enter moves through the header in order: the number goes to the date, and the date's own
        ' handler goes on to the currency.
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        ' In the currency box, "*" opens the MONEDA search and fills tag, number and Label9 when a
        ' row is picked.
        If KeyAscii = 42 Then
            'buscar 
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        ' Enter from the second rate jumps to TextBox11, while its Down arrow goes to the barcode
        ' box.
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        ' In the barcode box, "*" opens the product search only while saving is enabled, and it is
        ' swallowed either way.
        If KeyAscii = 42 Then
            If cmdGrabar.Enabled = True Then
                buscar()
            End If
            e.Handled = True
        End If
        If KeyAscii = 13 Then
            ' Enter reads MANEJAVENC for the typed barcode: 1 sends focus to the expiry date
            ' Fecha3, and anything else to the quantity.
            manejavenc = funcion.Validar_Tabla("MANEJAVENC", "PRODUCTOS", "CODIGOBARRA", TextBox6.Text, "" & CStr(EmpCodigo) & " AND PRODUCTOACTIVO = 1")
            If manejavenc = 1 Then
                Fecha3.Focus()
            Else
                TxtMoneda3.Focus()
            End If

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        ' Enter marks txtFocus with "linea" and moves focus there. Leaving this way raises the
        ' box's Validated handler, which checks stock and computes the line total.
        If KeyAscii = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))

        ' As in the quantity box, leaving through Enter raises txtmoneda4_Validated, which
        ' recomputes the line total.
        If KeyAscii = 13 Then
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
                ' Down from the cost goes back to the barcode box to start another line.
                TextBox6.Focus()
        End Select
    End Sub
#End Region
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' Validates the origin branch number against SUCURSAL, fills its tag and Label2, and shows
        ' the helper's message.
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox1, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", CStr(EmpCodigo)))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label3, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", CStr(EmpCodigo)))
        ' Origin and destination are compared by their code tags. Equal codes clear the
        ' destination and return focus to it.
        If TextBox2.Tag = TextBox1.Tag Then
            Mensajes("Sucursal Destino tiene que ser diferente a la Sucursal Origen")
            TextBox2.Text = ""
            TextBox2.Tag = ""
            Label3.Text = ""
            TextBox2.Focus()
        Else
            ' The next field depends on the destination description; one containing "SUBAGENTE"
            ' leads to TextBox12.
            If Funcion.Cadenas.Contiene("SUBAGENTE", Label3.Text) Then
                TextBox12.Focus()
            Else
                TextBox3.Focus()
            End If
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label5, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(EmpCodigo)))
        'averigua cod del ultimo comprobante
        If cmdGrabar.Enabled = True And TextBox3.ReadOnly = False Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""

                'un try por las dudas q no haya rango o impresora definidos
                Dim rangox As Object
                ' The receipt type's RANGOPORSUCURSAL value decides how the last number is read: 0
                ' takes the highest ULTIMO across all branches for this type and machine, and any
                ' other value reads the origin branch's row.
                rangox = funcion.Descripcion_Tabla("RANGOPORSUCURSAL", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox3.Tag, "" & CStr(EmpCodigo) & "")
                Dim huboError As Boolean = False
                Try
                    If UsuNivel = 2 Then
                        'no hace nada
                    End If
                    ' When the origin branch has a DETPC row for this machine, the number comes
                    ' from that row or from the maximum across branches, and the printer always
                    ' comes from the origin branch row.
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, "" & CStr(EmpCodigo) & "") Then
                        If rangox = 0 Then
                            'ingreso el primer controlador para una maquina en la pc
                            TextBox4.Text = funcion.Descripcion_Tabla("max(ULTIMO)", "DETPC", "CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, "" & CStr(EmpCodigo) & "")
                            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, "" & CStr(EmpCodigo) & "")
                        Else
                            ' grabo lo que hay en controlador para esa sucursal
                            TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, "" & CStr(EmpCodigo) & "")
                            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, "" & CStr(EmpCodigo) & "")
                        End If
                    Else
                        ' Without such a row, a level-2 user falls back to the destination
                        ' branch's row (TextBox2.Tag) for the number and printer. Any other user
                        ' gets no number.
                        If UsuNivel = 2 Then
                            If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, "" & CStr(EmpCodigo) & "") Then
                                TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, "" & CStr(EmpCodigo) & "")
                            End If
                            nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, "" & CStr(EmpCodigo) & "")
                        Else
                            TextBox4.Text = ""
                            NumeroSugerido = ""
                        End If
                    End If
                    If TextBox4.Text <> "" Then
                        ' The proposal is the last number plus one, so a last of 1499 gives 1500,
                        ' which is also kept in NumeroSugerido. It is then checked against RANGO2
                        ' of the origin branch row.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        NumeroSugerido = TextBox4.Text
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox1.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, "" & CStr(EmpCodigo) & "") Then
                            If UsuNivel = 2 Then
                                If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, "" & CStr(EmpCodigo) & "") Then
                                End If
                            Else

                                ' A user who is not level 2 loses a number above RANGO2 and sees
                                ' the out-of-range message.
                                TextBox4.Text = ""
                                NumeroSugerido = ""
                                Mensajes("Número de comprobante fuera de rango")
                            End If
                        End If
                    End If
                Catch
                    ' Any error resets the receipt type, number and printer. huboError keeps
                    ' Finally from adding the no-range message on top of this one.
                    huboError = True
                    Mensajes("Ha ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label5.Text = ""
                    TextBox4.Text = ""
                    NumeroSugerido = ""
                Finally
                    ' Finally decides the outcome. With no number, the type is cleared and
                    ' refocused. With a number, the printer name must be set and not "0", and
                    ' PrinterSettings.IsValid must accept it as an installed printer, or
                    ' nomImpresora is blanked.
                    If TextBox4.Text = "" Then
                        If Not huboError Then
                            Mensajes("Este comprobante no tiene un rango de número asignado")
                        End If
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label5.Text = ""
                        TextBox4.Text = ""
                        NumeroSugerido = ""
                        TextBox3.Focus()
                    Else
                        ' verifica que el nombre de la impresora exista 
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensajes("Esta maquina no tiene definida una impresora válida")
                        Else
                            Dim prndoc As New System.Drawing.Printing.PrintDocument
                            prndoc.PrinterSettings.PrinterName = nomImpresora
                            If Not prndoc.PrinterSettings.IsValid Then
                                Mensajes("La impresora especificada no es válida")
                                nomImpresora = ""
                            End If
                            ' The PrintDocument serves only the name check and is disposed right
                            ' after it.
                            prndoc.Dispose()
                        End If
                    End If
                End Try
            Else
                ' A type tag of 0 clears the number and printer without querying DETPC.
                nomImpresora = ""
                TextBox4.Text = ""
                NumeroSugerido = ""
            End If
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim i As Long
        Dim timbradofecha As String
        Dim controltim As String
        Dim timbradoactivo As String
        Dim timbradonro As String
        Dim Nrotim As String
        Dim Nrotim2 As String
        Dim temp As String
        Dim salida As String
        ' Checks the typed number against its stamp. It finds the active range holding the number
        ' for this receipt type and shows that range's stamp number, then decides which checks
        ' apply from the type's CONTROLTIMBRADO setting.
        If Me.cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then
                If TextBox4.Text.Trim <> "" Then
                    ' Single quotes in the typed number are doubled before the number goes into
                    ' the SQL text, here and in the lookups below.
                    tim = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOSACTIVOS", " '" & TextBox4.Text.Trim.Replace("'", "''") & "' BETWEEN RANGO1 AND RANGO2 AND ACTIVO = 1 AND CODCOMPROBANTE", TextBox3.Tag, "" & CStr(EmpCodigo) & "")
                End If
                Label24.Text = "Timbrado: " & tim.Trim
                Label24.Font = New Drawing.Font("Microsoft Sans Serif", 10.6!, FontStyle.Bold)
                Label24.ForeColor = Drawing.Color.Black
                ' The active flag, the type's CONTROLTIMBRADO setting and the stamp's validity
                ' date are each fetched by a separate lookup for the same range.
                timbradoactivo = funcion.Descripcion_Tabla("ACTIVO", "RANGOSACTIVOS", " NROTIMBRADO = " & tim & "AND '" & TextBox4.Text.Trim.Replace("'", "''") & "' BETWEEN RANGO1 AND RANGO2  AND CODCOMPROBANTE ", TextBox3.Tag, "" & CStr(EmpCodigo) & "")
                controltim = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, "" & CStr(EmpCodigo) & "")
                ' CHEQUEA LA FECHA DE INICIO Y ACTIVACION DE TIMBRADO Y CONTROLAR FECHAS 
                HOY = Fecha1.Text
                timbradofecha = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOSACTIVOS", " NROTIMBRADO = " & tim & "AND '" & TextBox4.Text.Trim.Replace("'", "''") & "' BETWEEN RANGO1 AND RANGO2  AND CODCOMPROBANTE ", TextBox3.Tag, "" & CStr(EmpCodigo) & "")
                ' With CONTROLTIMBRADO at 1, the stamp must be active and have a validity date no
                ' earlier than the document date before the duplicate check runs. Failures only
                ' show a message and, for an inactive stamp, refocus the number.
                If controltim = 1 Then
                    If timbradoactivo = 1 Then
                        If timbradofecha >= HOY Then
                            ' A CODTRANSFERENCIA above 0 means a transfer with this stamp, number
                            ' and receipt type already exists. Focus goes back to the number, but
                            ' nothing is cleared.
                            i = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "TIMBRADO = " & tim & "  AND NUMTRANSFERENCIA", TextBox4.Text, "" & CStr(EmpCodigo) & " AND CODCOMPROBANTE = " & TextBox3.Tag & "  ")
                            If i > 0 Then
                                Mensajes("Número de Comprobante ya Existe.!!!")
                                TextBox4.Focus()
                            End If
                        Else
                            Mensajes("El numero de timbrado se encuentra fuera del rango de fecha. Favor Verificar")
                        End If
                        Nrotim = TextBox4.Text
                        Nrotim2 = Nrotim - 1
                        temp = Nrotim - 1
                        Do While Nrotim2.Length < 13
                            Nrotim2 = "0" & Nrotim2
                        Loop
                        timbradonro = funcion.Descripcion_Tabla("RANGO1", "RANGOSACTIVOS", " NROTIMBRADO = " & tim & " AND CAST('" & TextBox4.Text.Trim.Replace("'", "''") & "' AS NUMERIC(18,0)) BETWEEN RANGO1 AND RANGO2  AND CODCOMPROBANTE ", TextBox3.Tag, "" & CStr(EmpCodigo) & "")
                        salida = timbradonro
                    Else
                        Mensajes("El numero de timbrado no se encuentra activo. Favor Verificar")
                        TextBox4.Focus()
                    End If
                Else
                    ' Without stamp control only the duplicate check runs, still filtered by
                    ' TIMBRADO equal to tim.
                    i = funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "NUMTRANSFERENCIA", TextBox4.Text, "" & CStr(EmpCodigo) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND TIMBRADO = " & tim & " ")
                    If i > 0 Then
                        Mensajes("Número de Comprobante ya Existe.!!!")
                        TextBox4.Focus()
                    End If
                End If
            End If
        End If
    End Sub

End Class
