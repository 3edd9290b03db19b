Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Drawing.Printing

Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs when TextBox3 is left. Once the code is accepted (TextBox3.Tag not 0), it looks up this
    ''' machine's printer and next document number for the chosen branch and comprobante. The result
    ''' text of the shared validation helper is always shown through Mensaje, even when the rest is
    ''' skipped.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim pd As New Drawing.Printing.PrintDocument()

        Dim res As String = Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", Principal.EmpCodigo)
        Principal.Mensaje(res, WinPopup1)

        ' The printer and number lookup runs only while cmdGrabar is enabled, TextBox3 is editable
        ' and the button caption is not "&Grabar Mod.". Otherwise Textbox4 and nomImpresora are
        ' left as they are.
        If Me.cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And Me.cmdGrabar.Text <> "&Grabar Mod." Then        'Siempre que se encuentre habilitado el botón

            ' A Tag of 0 means no comprobante was accepted, so the printer name and number are
            ' cleared in the Else branch instead.
            If TextBox3.Tag <> 0 Then

                Principal.nomImpresora = ""
                Dim huboError As Boolean = False
                Try
                    ' The three DETPC lookups use the same key: branch TextBox2.Tag, comprobante
                    ' TextBox3.Tag, and Principal.IpMaquina passed as the value for the trailing
                    ' "AND IP" condition.
                    Principal.nomImpresora = Principal.funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)

                    ' ULTIMO is read only when the validation call returns True. Otherwise
                    ' Textbox4 stays empty, and the Finally block treats that as "no range
                    ' assigned".
                    If Principal.funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) Then
                        Textbox4.Text = Principal.funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If

                    ' The next number is ULTIMO + 1, and it must not go past RANGO2. For example,
                    ' ULTIMO "41" gives 42. With RANGO2 = 40 the field is cleared, because 42 >
                    ' 40, and the comprobante is then rejected in Finally.
                    If Textbox4.Text <> "" Then
                        Textbox4.Text = Val(Textbox4.Text) + 1

                        If Val(Textbox4.Text) > Principal.funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, Principal.EmpCodigo) Then
                            Textbox4.Text = ""
                        End If
                    End If
                Catch
                    ' huboError stops Finally from adding its "no range" message on top of this
                    ' one. Textbox4 is still cleared here, so Finally's empty-number branch also
                    ' resets the fields and moves focus.
                    huboError = True
                    Principal.Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    Principal.nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally
                    ' Finally has three outcomes. An empty number rejects the comprobante and
                    ' returns focus to TextBox3. A missing printer ("" or "0") only warns and
                    ' keeps the number. Otherwise the printer name is checked with
                    ' PrinterSettings.IsValid.
                    If Textbox4.Text = "" Then
                        If Not huboError Then Principal.Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        Principal.nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        Textbox4.Text = ""
                        TextBox3.Focus()
                    ElseIf Principal.nomImpresora = "" Or Principal.nomImpresora = "0" Then
                        Principal.Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        ' Setting PrinterName and reading IsValid checks the name against the
                        ' printers installed on this machine. An invalid name clears nomImpresora
                        ' but keeps the comprobante and its number.
                        pd.PrinterSettings.PrinterName = Principal.nomImpresora
                        If Not pd.PrinterSettings.IsValid Then
                            Principal.Mensaje("La impresora especificada no es válida", WinPopup1)
                            Principal.nomImpresora = ""
                        End If
                    End If
                    pd.Dispose()

                End Try
            Else
                Principal.nomImpresora = ""
                Textbox4.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rejects a number already used by an AJUSTE row of the same company and CODCOMPROBANTE. The
    ''' company and comprobante conditions are joined into the last argument, and a positive
    ''' CODAJUSTE result means the number is taken.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        Dim nrocomprobante As Long
        If Me.cmdGrabar.Enabled = True Then
            If Me.Textbox4.Text <> "" Then
                nrocomprobante = Principal.funcion.Validar_Tabla("CODAJUSTE", "AJUSTE", "NUMAJUSTE", Me.Textbox4.Text, Principal.EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ")
                If nrocomprobante > 0 Then
                    Principal.Mensaje("Número de Comprobante ya Existe.!!!", WinPopup1)
                    Me.Textbox4.Text = ""
                    Me.Textbox4.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the default concept into TextBox7 and Label29 through data bindings to the "Table"
    ''' table of the returned DataSet. Errors are swallowed, so the empty-text check in Finally is
    ''' the only sign of a failure.
    ''' </summary>
    Private Sub ConceptoPredeterminado()
        Try
            Dim ds As New DataSet
            ds = Principal.funcion.Predeterminado("CODCONCEPTO", "NUMCONCEPTO", "DESCONCEPTO", "CONCEPTO", Principal.EmpCodigo, "PRIORIDAD")
            ' Bindings are cleared first because adding a second binding to the same property of a
            ' control raises an exception on a repeated call.
            TextBox7.DataBindings.Clear()
            Label29.DataBindings.Clear()
            Label29.DataBindings.Add(New Binding("Text", ds, "Table.DESCONCEPTO"))
            TextBox7.DataBindings.Add(New Binding("Text", ds, "Table.NUMCONCEPTO"))
            TextBox7.DataBindings.Add(New Binding("Tag", ds, "Table.CODCONCEPTO"))
        Catch
        Finally
            If TextBox7.Text = "" Then
                Principal.Mensaje("No existe un concepto predeterminado, por favor ingrese uno", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Binds the default currency and then calls MonedaCotizacion. The bindings must come first,
    ''' because MonedaCotizacion and DecimalMoneda read TextBox6.Tag. On any error the currency is
    ''' reset to Tag 0 and empty text.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ds = Principal.funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", Principal.EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))

            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' TxtMoneda1 and TxtMoneda2 get their decimals from the company setting. The amount fields get
    ''' theirs from the DECIMALES column of the currency in TextBox6.Tag, kept in the shared
    ''' Candecimales field.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Principal.funcion.DecimalPrincipal(Principal.EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If

        ' Only the text "0" turns decimals off. For example, a currency with DECIMALES "0" gives
        ' Candecimales = 0, and any other value gives Principal.CANDECIMALESIMPORTE.
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, Principal.EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = Principal.CANDECIMALESIMPORTE
        End If

        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
        TxtMoneda18.TxtMonedaDecimales = Candecimales
    End Sub

    Private Sub MonedaCotizacion()
        Try
            ' The quote fields are emptied first, so a failed lookup leaves them empty and the
            ' Finally check warns. DecimalMoneda runs before binding so the decimal settings are
            ' in place when the bound values go through TextoSQL.
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            Dim ds As New DataSet
            '------------------DECIMALES DE MONEDA-------------
            Call DecimalMoneda()
            '-------------------------------------------------- 
            ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion2venta"))

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        Catch
        Finally
            ' The warning fires when either of the two quotes for the Fecha1 date is missing,
            ' including after a swallowed exception.
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Gets the first quote of the product's currency (TextBox10.Tag) for the Fecha1 date. There is
    ''' no Try here, so a lookup error reaches the caller, TextBox9_Validated.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()
        TxtMoneda15.Text = ""
        Dim ds As New DataSet
        ds = Principal.funcion.Moneda_Cotizacion(Principal.EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
        ' The binding is removed right after it is added, so TxtMoneda15 keeps the value it
        ' received and is no longer tied to ds.
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    Public Sub DecimalCotizacionProducto()
        ' The DECIMALES text is used as a Boolean here, so "0" gives 0 decimals and a nonzero
        ' number gives CANDECIMALESIMPORTE. TxtMoneda18 is also set by DecimalMoneda, and
        ' whichever call runs last wins.
        If Principal.funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, Principal.EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
            TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda19.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Clicks do nothing while cmdGrabar is disabled. Otherwise Linea takes the first-column value
    ''' of the clicked row and CargarLinea loads that line. A click outside any row makes the grid
    ''' access fail, and the empty Catch ignores it.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If

        Dim f As DataGrid = sender
        Dim pHitTest As DataGrid.HitTestInfo

        Try


            pHitTest = f.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(pHitTest.Row, 0)
            dgDetalle.Select(pHitTest.Row)

            CargarLinea()
        Catch
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Sums the Total column of every detAjustes row into TxtMoneda12. For example, rows of 10.5
    ''' and 4 give 14.5. An empty table gives 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim Total As Decimal
        Dim Renglon As Decimal
        Dim Registro As Integer
        Dim NumRegs As Integer
        NumRegs = detAjustes.Rows.Count
        For Registro = 1 To NumRegs
            Renglon = detAjustes.Rows(Registro - 1).Item("Total")
            Total = Total + Renglon
        Next Registro

        TxtMoneda12.Text = Total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
    End Sub

    ''' <summary>
    ''' Looks up an active product by barcode, where a Tag of 0 means not found. For a found product
    ''' it binds its data, then sets the product-currency decimals and quote, then converts the
    ''' costs. The order matters: both currency calls read TextBox10.Tag, which is bound just before
    ''' them.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            Dim dt As DataTable
            TextBox9.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo & "AND PRODUCTOACTIVO = 1")

            If Val(TextBox9.Tag) <> 0 Then

                dt = sentAjustes.Productos_Datos(TextBox9.Tag, Principal.EmpCodigo, Principal.SucCodigo, tipocliente, TextBox6.Tag)
                Call LimpiarDatabinds()
                Call LimpiarDatabindsMoneda()

                TextBox10.DataBindings.Add(New Binding("Text", dt, "DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", dt, "CODMONEDA"))

                Call DecimalCotizacionProducto()
                Call CotizacionMonedaProducto()

                TxtMoneda18.DataBindings.Add(New Binding("Text", dt, "ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", dt, "COSTOPP"))
                CodigoLinea.DataBindings.Add(New Binding("Text", dt, "CODLINEA"))

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)

                ' Conversion needs both quotes when the product currency differs from the document
                ' currency. OrElse keeps CDec from running on an empty TxtMoneda1, and the zero
                ' check prevents a division by zero.
                If TextBox10.Tag <> TextBox6.Tag AndAlso (Me.TxtMoneda15.Text.Length = 0 OrElse TxtMoneda1.Text.Length = 0 OrElse CDec(TxtMoneda1.Text) = 0) Then
                    Principal.Mensaje("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                ElseIf TextBox10.Tag <> TextBox6.Tag Then
                    costo = Me.TxtMoneda18.Text
                    cotiproducto = Me.TxtMoneda15.Text
                    cotizacion = TxtMoneda1.Text

                    ' Cost in document currency is cost × product quote ÷ document quote. For
                    ' example, 10 × 900 ÷ 1 gives 9000. TxtMoneda19 is converted in place, and
                    ' TxtMoneda18 then takes the converted value of TxtMoneda4.
                    TxtMoneda4.Text = costo * cotiproducto / cotizacion
                    TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)

                    costo = Me.TxtMoneda19.Text
                    TxtMoneda19.Text = costo * cotiproducto / cotizacion
                    TxtMoneda19.TextoSQL(Me.TxtMoneda19.Text)

                    TxtMoneda18.Text = TxtMoneda4.Text
                Else
                    TxtMoneda4.Text = TxtMoneda18.Text
                End If

            Else
                Principal.Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            ' An empty barcode clears the detail fields and moves on to saving.
            limpiarDetalle()
            Me.cmdGrabar.Focus()
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Both period bounds must be set, meaning neither is "0". A date before PERIODO1 or after
    ''' PERIODO2 is replaced with today and focus stays on Fecha1. Fecha1.Mensaje is shown only when
    ''' the date passes the check.
    ''' </summary>
    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        If Principal.PERIODO1 <> "0" And Principal.PERIODO2 <> "0" Then
            FechaPeriodo1 = Principal.PERIODO1
            FechaPeriodo2 = Principal.PERIODO2
            FECHA = Me.Fecha1.Text
            If FECHA < FechaPeriodo1 Or FECHA > FechaPeriodo2 Then
                Principal.Mensaje("La Fecha no se encuentra dentro del periodo establecido", WinPopup1)
                Fecha1.Text = Now.ToShortDateString
                Fecha1.Focus()
                Exit Sub
            End If
        Else
            Principal.Mensaje("No se cuenta con el periodo de validez de comprobantes", WinPopup1)
            Me.TextBox2.Focus()
            Exit Sub
        End If
        Principal.Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim res As String = Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label1, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo)
        Principal.Mensaje(res, WinPopup1)
    End Sub

    ''' <summary>
    ''' Enter moves focus to txtFocus. "*" opens the CONCEPTO search, where a key of "0" means
    ''' nothing was picked. e.Handled keeps the asterisk out of the text. A null character is also
    ''' swallowed.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If ch = 13 Then 'Enter
            txtFocus.Focus()
        End If
        If ch = 42 Then
            MdBuscador.Buscar_Tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If ch = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                txtFocus.Focus()
        End Select
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim res As String = Principal.funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox7, Label29, "CODCONCEPTO", "CONCEPTO", "DESCONCEPTO", "NUMCONCEPTO", Principal.EmpCodigo)
        Principal.Mensaje(res, WinPopup1)
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        ' Val gives 0 for empty or non-numeric text, so only the value 1 selects RadioButton1, and
        ' everything else selects RadioButton2.
        If Val(TextBox13.Text.Trim) = 1 Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False

        Else
            RadioButton1.Checked = False
            RadioButton2.Checked = True

        End If

    End Sub

    ''' <summary>
    ''' Enter on either radio button moves straight to the concept field.
    ''' </summary>
    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If ch = 13 Then 'Enter
            TextBox7.Focus()
        End If
        If ch = 0 Then e.Handled = True
    End Sub

    Private Sub RadioButton2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If ch = 13 Then 'Enter
            TextBox7.Focus()
        End If
        If ch = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Arrow keys chain Fecha1, RadioButton1, RadioButton2 and TextBox7 in that order.
    ''' </summary>
    Private Sub RadioButton1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                RadioButton2.Focus()
        End Select
    End Sub

    Private Sub RadioButton2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                RadioButton1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()
    End Sub

    ''' <summary>
    ''' Users of level 1 search adjustments of every branch of the company, and others only those of
    ''' Principal.SucCodigo. A key other than "0" is loaded into TextBox1 and shown through
    ''' AsignarDataBindsBuscar, and CargarDatos is set.
    ''' </summary>
    Sub BuscarXNumero()
        If Principal.UsuNivel = 1 Then
            MdBuscador.Buscar_Tabla("AJUSTE A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL ", "S.DESSUCURSAL", "CODAJUSTE", "NUMAJUSTE", "Buscar Comprobante", " A.CODEMPRESA = ", "", "", "S.NUMSUCURSAL", "SUCURSAL", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "FECHA", "", "", "", "", "")
        Else
            MdBuscador.Buscar_Tabla("AJUSTE A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL ", "S.DESSUCURSAL", "CODAJUSTE", "NUMAJUSTE", "Buscar Comprobante", " A.CODSUCURSAL = " & Principal.SucCodigo & " AND A.CODEMPRESA = ", "", "", "S.NUMSUCURSAL", "SUCURSAL", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "FECHA", "", "", "", "", "")
        End If

        If MdBuscador.Campo_clave_tablas <> "0" Then
            Me.TextBox1.Text = MdBuscador.Campo_clave_tablas
            Me.AsignarDataBindsBuscar(CLng(Val(TextBox1.Text)))
            CargarDatos = True
        End If

        ' The expiry check runs even when the search was cancelled. It reports nothing unless both
        ' Fecha1 and Fecha2 are filled.
        Call Controlar_vencimiento()
    End Sub

End Class
