' Validates the sale header fields on the Ventas form and moves the keyboard through them. Key
' handlers filter typed characters and chain focus with Enter and the arrow keys. Validated
' handlers check the client, voucher type, voucher number and currency against the database and
' load dependent values into form-level state such as the price list, credit limit, due days,
' voucher code and printer name. The currency routines load the default currency and then its
' exchange rates for the date in Fecha1, so the rate boxes always follow whichever currency was
' chosen last.
Imports System.Drawing.Printing

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress

        ' KeyAscii is set to 0 for any character outside ValidString, and the check at the end
        ' marks the key handled, so the character never reaches the box. Backspace (8), Enter
        ' (13), space and "*" are allowed on purpose.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim ValidString As Object

        ValidString = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + Chr(13) + " " + "*"

        If InStr(ValidString, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TxtMoneda3.Focus()
        End If

        ' "*" (42) opens the branch search only when the box is editable. The key is always marked
        ' handled so the asterisk itself is not typed. A search that returns "0" as key leaves Tag
        ' and Text unchanged.
        If KeyAscii = 42 And TextBox35.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox35.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox35.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Accepts the same characters as TextBox35. Enter goes to the date Fecha3 only when manejavenc
    ''' is 1, otherwise straight to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox36.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim ValidString As Object

        ValidString = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" + Chr(8) + Chr(13) + " " + "*"

        If InStr(ValidString, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If

        If KeyAscii = 13 Then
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

    ''' <summary>
    ''' Arrow keys walk a fixed chain, TextBox9, TextBox36, TextBox10, TextBox35, TxtMoneda3,
    ''' TxtMoneda4, TxtMoneda5, TxtMoneda6 and back to TextBox9. TxtMoneda3's Up jumps to TextBox9
    ''' rather than back to TextBox35.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox35.Focus()
            Case Keys.Up
                TextBox36.Focus()
        End Select
    End Sub

    Private Sub TextBox35_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TxtMoneda3.Focus()
            Case Keys.Up
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox36.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox10.Focus()
            Case Keys.Up
                TextBox9.Focus()
        End Select
    End Sub


    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            ' A zero amount sends focus to the next amount, TxtMoneda4. Any other amount skips the
            ' remaining amounts and jumps to txtFocus, which first receives the marker text
            ' "linea".
            If Val(TxtMoneda4.Text) = "0" Then
                TxtMoneda4.Focus()
            Else
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If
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
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter only moves focus here. The amount is not validated.
        If KeyAscii = 13 Then TxtMoneda5.Focus()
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
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda6.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Both statements after Then belong to the single-line If, so "linea" is written only when
        ' Enter is pressed.
        If KeyAscii = 13 Then txtFocus.Text = "linea" : txtFocus.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Mensajes shows the result of the code check against CLIENTES. The rest only runs while
        ' cmdGrabar stays enabled after that check, so an invalid client loads nothing.
        Mensajes(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))

        If cmdGrabar.Enabled Then

            If Not TextBox2.Text = "" Then
                ' The client's attribute-1 description is read by client number. The number is
                ' quoted with doubled apostrophes before it is placed in the SQL.
                Dim cliente As String = funcion.ExecuteScalar("select RTRIM(ta1.DESTIPOATRIBUTO1) from clientes c join TIPOATRIBUTO1 ta1 on ta1.CODTIPOATRIBUTO1 = c.CODTIPOATRIBUTO1 where c.NUMCLIENTE = '" & TextBox2.Text.Replace("'", "''") & "' ")

                ' The client is cleared before leaving, so no sale goes on under it with the price
                ' list, credit and due days of the previously loaded client.
                If cliente = "INACTIVO" Then
                    Call Principal.Mensaje("Cliente inactivo, no puede realizar ventas ni pedidos..")
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                    TextBox2.Focus()
                    Exit Sub
                End If

                ' The client's CODLISTA goes both into TextBox11 and into TextBox36.Tag.
                ' TextBox36.Text then shows the matching NUMLISTA from TIPOLISTA, so the
                ' price-list box shows the number while keeping the code in Tag.
                TextBox11.Text = funcion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo)
                TextBox36.Tag = funcion.Validar_Tabla("CODLISTA", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo)
                TextBox36.Text = funcion.Validar_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", TextBox36.Tag, EmpCodigo)

                LimiteCredito = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo)

                ' A client with 0 due days gets 30. For example, a client row with DIASVENCIMIENTO
                ' 0 leaves diasVencimiento at 30.
                diasVencimiento = funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo)
                If diasVencimiento = 0 Then
                    diasVencimiento = 30
                End If

                TextBox18.Text = funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                ' A "0" address is treated as no address, so a giro asks its reference.
                If TextBox18.Text = "0" Then
                    TextBox18.Text = ""
                End If
                ' ClienteExento is loaded last and only for a valid, active client. An inactive
                ' client exits before any of these values are replaced.
                ClienteExento = funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo)
            End If
        End If

    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim PrintDoc As PrintDocument

        ' Validates the voucher type code against TIPOCOMPROBANTE. The printer and number checks
        ' below run only if saving is still enabled and the box is editable.
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If cmdGrabar.Enabled And TextBox3.ReadOnly = False Then

            If Not (TextBox3.Tag = 0) Then
                nomImpresora = ""
                ' RadioButton1 maps to 0 in TextBox13 and enables cmdCobro. Any other choice gives
                ' 1 and disables it. FCR and CON below can override TextBox13 and the radio
                ' afterwards.
                If RadioButton1.Checked = True Then
                    TextBox13.Text = 0
                    cmdCobro.Enabled = True
                Else
                    TextBox13.Text = 1
                    cmdCobro.Enabled = False
                End If

                ' This is the form's own Tag. In mode 3 only GIRC or RC are accepted, and in any
                ' other mode those two are rejected. A rejection in mode 3 zeroes TextBox3.Tag, so
                ' codcomprobante becomes 0 and the check further down also fires.
                If Tag = 3 Then
                    If Not TextBox3.Text = "GIRC" And Not TextBox3.Text = "RC" Then
                        MsgBox("El tipo de comprobante debe ser GIRC o RC !!! " + vbCrLf + "  ", MsgBoxStyle.Critical, "Advertencia")
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        TextBox3.Focus()
                    End If
                ElseIf Tag <> 3 Then
                    If TextBox3.Text = "GIRC" Or TextBox3.Text = "RC" Then
                        MsgBox("El tipo de comprobante debe ser distinto a GIRC o RC !!! " + vbCrLf + "  ", MsgBoxStyle.Critical, "Advertencia")
                        Label20.Text = ""
                        TextBox3.Text = ""
                        TextBox3.Focus()
                    End If
                End If

                codcompro = TextBox3.Tag
                numcompro = TextBox3.Text.Trim()

                ' FCR forces RadioButton2 and TextBox13 = 1. It then takes its numbering code from
                ' the CON voucher type. For example, typing FCR stores numcompro "CON" and
                ' codcompro is CON's CODCOMPROBANTE, not FCR's.
                If TextBox3.Text = "FCR" Then
                    RadioButton2.Checked = True
                    TextBox13.Text = 1
                    numcompro = "CON"
                    codcompro = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", numcompro, EmpCodigo)
                    If codcompro = 0 Then
                        Call Principal.Mensaje("No existe el tipo de comprobante " + numcompro + " para la secuencia !!!")
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        TextBox3.Focus()
                    End If
                End If

                If TextBox3.Text = "CON" Then
                    RadioButton1.Checked = True
                    TextBox13.Text = 0
                End If

                ' codcomprobante holds the code used for the sequence. For FCR this is CON's code,
                ' otherwise TextBox3.Tag.
                codcomprobante = codcompro

                If codcomprobante = 0 Then
                    Mensajes("No existe el tipo de comprobante " + TextBox3.Text + " para la secuencia !!!")
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                End If

                Try
                    ' The key-column argument carries the branch (TextBox17.Tag) and voucher-code
                    ' conditions ahead of IP. The printer is therefore looked up per branch,
                    ' voucher type and this machine's IpMaquina.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & codcompro & " AND IP", IpMaquina, EmpCodigo)

                Catch ex As Exception
                    Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' The Finally block also runs after the Catch has cleared nomImpresora, so a
                    ' lookup error is followed by the "no valid printer" message. A non-empty name
                    ' is tested with PrinterSettings.IsValid against the installed printers. An
                    ' unknown name is blanked so later printing sees no printer.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensajes("Esta maquina no tiene definida una impresora válida")
                    Else
                        PrintDoc = New PrintDocument()
                        PrintDoc.PrinterSettings.PrinterName = nomImpresora
                        If PrintDoc.PrinterSettings.IsValid = False Then
                            Mensajes("La impresora especificada no es válida")
                            nomImpresora = ""
                        End If
                        PrintDoc.Dispose()
                    End If

                End Try
            Else
                ' A zero voucher Tag clears the printer and the number box, so no number is kept
                ' for an unknown type.
                nomImpresora = ""
                TextBox4.Text = ""
                Mensajes("No ha especificado un tipo de comprobante")
                TextBox3.Focus()
            End If

        End If
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim Timb As String
        Dim vcomprobantes As Long
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then
                ' Timb is the voucher type's CONTROLTIMBRADO flag. tim is the stamp number
                ' assigned to the seller in TextBox7 for this voucher code. The seller condition
                ' travels inside the key-column argument.
                Timb = funcion.Descripcion_Tabla("CONTROLTIMBRADO", "TIPOCOMPROBANTE", " CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)
                tim = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", " CODVENDEDOR = " & TextBox7.Tag & "AND CODCOMPROBANTE ", TextBox3.Tag, EmpCodigo)
                Label87.Text = "Timbrado: " & tim.Trim
                Label87.Font = New Font("Microsoft Sans Serif", 10.6F, FontStyle.Bold)
                Label87.ForeColor = Color.Black
                If Timb = 1 Then
                    If Not TextBox3.Text = "GIRC" And Not TextBox3.Text = "RC" Then
                        ' A label that is exactly "Timbrado: " means tim was empty after trimming.
                        ' For stamp-controlled vouchers other than GIRC/RC, focus then returns to
                        ' the seller box and the duplicate check is skipped. A found stamp locks
                        ' the seller box.
                        If Label87.Text = "Timbrado: " Then
                            Mensajes("El vendedor seleccionado no posee un timbrado asignado")
                            TextBox7.Enabled = True
                            TextBox7.Focus()

                            Exit Sub
                        Else
                            TextBox7.Enabled = False
                        End If
                    End If
                End If

                If Timb = 1 Then
                    ' The duplicate check uses the number shown in Label61, not TextBox4's text.
                    ' With stamp control it is a duplicate only for the same company, voucher code
                    ' and stamp. Without it, the same number under the same voucher code already
                    ' counts. A result above 0 is an existing CODVENTA.
                    If funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim, (EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND TIMBRADO = '" & tim.Replace("'", "''") & "' ")) > 0 Then
                        Mensajes("Ese número de comprobante con ese timbrado ya existe. Favor verificar.")
                        TextBox7.Focus()
                    End If
                Else
                    vcomprobantes = funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim, (EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " "))
                    If vcomprobantes > 0 Then
                        Mensajes("Número de Comprobante ya Existe.!!!")
                        TextBox4.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled Then
            Label21.Text = ""
            If TextBox6.Text.Trim.Length > 0 Then
                ' The currency number is resolved to its CODMONEDA. A 0 means it was not found and
                ' the default currency is restored instead. A blank box also falls back to the
                ' default, so the box is never left pointing at no currency.
                TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                If TextBox6.Tag = 0 Then
                    Mensajes("Codigo no existe...Verifique!!!")
                    MonedaPredeterminada()
                Else
                    Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                    MonedaCotizacion()
                End If
            Else
                MonedaPredeterminada()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox6 and Label21 to the default currency returned by Predeterminado, with
    ''' PRIORIDAD passed as its last argument. Old bindings are cleared first, because adding a
    ''' second binding on the same property would fail. codmoneda is then copied from the bound Tag
    ''' before the decimals and rates are refreshed. Any exception leaves the currency blank with
    ''' Tag 0.
    ''' </summary>
    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim DS As New DataSet
            DS = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", DS, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", DS, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", DS, "Table.CODMONEDA"))
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Sets the currency by its fixed number "DL", reading its code and description. It then
    ''' follows the same refresh order as the detail default: codmoneda, decimals, rates.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()
        Try

            TextBox6.Text = "DL"
            TextBox6.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)

            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the exchange rates for TextBox6.Tag on the date in Fecha1. Both rate boxes are
    ''' emptied first, so a failed load leaves them blank. The empty Catch hides errors, and the
    ''' Finally reports a missing rate for that date whenever either box is still empty.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try

            DecimalMoneda()
            DecimalCotizacion()
            Dim DS As New DataSet
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            DS = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()


            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            ' The four radio buttons keep the buy and sell rates of both currencies in their Tag.
            ' The sell rates are copied into TxtMoneda1 and TxtMoneda2 after each radio is
            ' checked.
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", DS, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", DS, "Table.Cotizacion1Compra"))
            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", DS, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", DS, "Table.Cotizacion2Compra"))

            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)


            ' TextBox15 and TextBox16 keep the two currency codes of the rate row in their Tag,
            ' bound after the rates are copied.
            TextBox15.DataBindings.Add(New Binding("Tag", DS, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", DS, "Table.MONEDA2"))

        Catch
        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then Mensajes("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
        End Try

    End Sub
    ''' <summary>
    ''' Reads the first sell rate of the given currency for Fecha1's date into TxtMoneda24. The
    ''' binding is removed right after it is added, so the box is not left tied to DS. TextoSQL then
    ''' works on whatever Text holds.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)

        Dim DS As New DataSet

        DS = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", DS, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)

    End Sub

    ''' <summary>
    ''' Same rate load as CotizacionMonedaPrecio, but for the currency held in TextBox10.Tag, with
    ''' the result going into TxtMoneda15.
    ''' </summary>
    Public Sub CotizacionMonedaProducto()
        Dim DS As New DataSet

        DS = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", DS, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

End Class
