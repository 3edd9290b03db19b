Imports BD.Datos
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the salesperson code. It checks that the salesperson belongs to the form's branch,
    ''' then works out the next voucher number from the salesperson's range and checks the
    ''' configured printer.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' The shared helper fills TextBox7.Tag and Label29 from VENDEDOR and returns a message,
        ' which Mensajes shows.
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo))

        Dim sucursalVendedor As Long = funcion.Descripcion_Tabla("CODSUCURSALPERTENECE", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)

        If sucursalVendedor = TextBox17.Tag Then

            ' Stores the salesperson's product branch, which TextBox9_Validated uses when looking
            ' up prices.
            TextBox35.Tag = funcion.Validar_Tabla("CODSUCURSALPRODUCTO", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo)
            TextBox35.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox35.Tag, EmpCodigo)
            ' The number is only proposed while the salesperson box is editable in save mode and a
            ' salesperson was found.
            If cmdGrabar.Enabled = True And TextBox7.ReadOnly = False Then
                If Not TextBox7.Tag = 0 Then
                    Dim huboError As Boolean = False
                    Try

                        ' Reads the last number used in the range for this voucher type and
                        ' salesperson; with no range, TextBox4 is left empty, which the Finally
                        ' block treats as "no range".
                        If funcion.Validar_Tabla_cod_string("ULTIMO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo) Then
                            TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "RANGOVENDEDOR", " CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                        Else
                            TextBox4.Text = ""
                        End If

                        Me.Sucursal = ""
                        ' Clears the form field; the Ip declared in the block below is a local
                        ' that shadows it and is copied back through Me.Ip.
                        Ip = ""

                        If TextBox4.Text <> "" Then
                            Dim Suc As String
                            Dim Ip As String
                            Dim Numero As String

                            TextBox4.Text = Val(TextBox4.Text) + 1

                            ' Vouchers other than tickets get a composite number made of the
                            ' branch padded to 3 digits, the issuing point padded to 3 and the
                            ' sequence padded to 7. For example, branch 1, point 2 and last number
                            ' 14 give "0010020000015".
                            If Not TextBox3.Tag = RANGOTICKET Then


                                Suc = TextBox17.Text

                                If (Suc.Trim.Length < 3) Then
                                    Dim i As Long
                                    For i = 1 To 3 - Suc.Trim.Length
                                        Suc = "0" & Suc
                                    Next
                                End If
                                Me.Sucursal = Suc



                                Ip = funcion.Descripcion_Tabla("PUNTOEXPEDISION", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                                If (Ip.Trim.Length < 3) Then
                                    Dim i As Long
                                    For i = 1 To 3 - Ip.Trim.Length
                                        Ip = "0" & Ip
                                    Next
                                End If
                                Me.Ip = Ip

                                Numero = TextBox4.Text.Trim
                                If (Numero.Trim.Length < 7) Then
                                    Dim i As Long
                                    For i = 1 To 7 - Numero.Trim.Length
                                        Numero = "0" & Numero
                                    Next
                                End If

                                Label61.Text = Suc + Ip + Numero
                                NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                                FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo)
                            Else
                                Label61.Text = TextBox4.Text
                            End If


                            ' Warns when a sale with this number and voucher type already exists,
                            ' but it does not clear the number.
                            If funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                                Mensajes("Número de Comprobante ya Existe.!!!")
                                TextBox7.Focus()
                            End If

                            ' A number above the top of the range (RANGO2) is cleared, so the
                            ' Finally block reports the range as missing.
                            If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR", TextBox7.Tag, EmpCodigo) Then
                                TextBox4.Text = ""
                                Label61.Text = ""
                            End If
                        End If
                    Catch
                        ' Any lookup error resets the salesperson and number; huboError stops
                        ' Finally from showing a second message.
                        huboError = True
                        Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                        nomImpresora = ""
                        TextBox7.Tag = 0
                        TextBox7.Text = ""
                        Label29.Text = ""
                        TextBox4.Text = ""
                    Finally
                        ' Finally runs after both the normal and the error path, so an empty
                        ' number from either one clears the salesperson and returns focus.
                        If TextBox4.Text = "" Then


                            If Not huboError Then Mensajes("Este comprobante no tiene un rango de número asignado")
                            nomImpresora = ""
                            TextBox7.Tag = 0
                            TextBox7.Text = ""
                            Label29.Text = ""
                            TextBox4.Text = ""
                            TextBox7.Focus()
                        Else

                            NumeroSugerido = TextBox4.Text

                            If nomImpresora = "" Or nomImpresora = "0" Then
                                Mensajes("Esta maquina no tiene definida una impresora válida")
                            Else
                                ' PrinterSettings.IsValid reports whether a printer with this name
                                ' is installed; an invalid name clears nomImpresora.
                                Dim oPrintDocument As New System.Drawing.Printing.PrintDocument()
                                oPrintDocument.PrinterSettings.PrinterName = nomImpresora
                                If Not oPrintDocument.PrinterSettings.IsValid Then
                                    Mensajes("La impresora especificada no es válida")
                                    nomImpresora = ""
                                End If
                                oPrintDocument.Dispose()
                            End If
                        End If
                    End Try
                End If
            Else
                nomImpresora = ""
                TextBox4.Text = ""

            End If
        Else
            ' A salesperson from another branch is rejected. Focus goes to the voucher type if
            ' that is still empty, otherwise back to the salesperson.
            Mensajes("EL vendedor no pertenece a esta sucursal")

            If TextBox3.Text = "" Then
                TextBox7.Text = ""
                TextBox3.Focus()
            Else
                TextBox7.Text = ""
                TextBox7.Focus()
            End If
        End If

    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                cmdGrabar.Focus()
            Case CInt(Keys.None)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' CheckBox1 and TextBox8 mirror each other. The loop stops because CheckedChanged is raised
    ''' only when the value actually changes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            TextBox8.Text = 1
            Estado = 1
        Else
            TextBox8.Text = 0
            Estado = 0
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

        If Val(TextBox8.Text.Trim) = 1 Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox2.Focus()
            Case 0
                e.Handled = True
            Case Else
        End Select
    End Sub

    Private Sub TxtMoneda17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox2.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' RadioButton1 and RadioButton2 write TextBox13 ("0" or "1") and turn the payment button on or
    ''' off, only while the form is in edit mode.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If (cmdGrabar.Enabled) Then
            If RadioButton1.Checked = False Then
                TextBox13.Text = 1
                cmdCobro.Enabled = False
            Else
                TextBox13.Text = 0
                cmdCobro.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the second option clears the installment form as well.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If (cmdGrabar.Enabled) Then
            If RadioButton2.Checked = False Then
                TextBox13.Text = "0"
                cmdCobro.Enabled = True
                LimpiaFormaPago()
            Else
                TextBox13.Text = "1"
                cmdCobro.Enabled = False

            End If
        End If
    End Sub


    ''' <summary>
    ''' Keeps the radio buttons in step with TextBox13. Any value other than 1 also clears the
    ''' installment rows and unbinds the installment grid.
    ''' </summary>
    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
        If Val(TextBox13.Text) = 1 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else

            RadioButton1.Checked = True
            RadioButton2.Checked = False
            Me.detCobranza.Rows.Clear()
            Me.DgCuotas.TableStyles.Clear()
            DgCuotas.DataSource = Nothing

        End If
    End Sub

    Private Sub GroupBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GroupBox7.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda14.Focus()
            Case 0
                e.Handled = True
            Case Else
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub NumericUpDown1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub

    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                NumericUpDown1.Focus()
            Case Keys.Down
                NumericUpDown1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' After the quantity changes, checks branch stock for non-fraction lines and recomputes the
    ''' line amount.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        ' An empty quantity is turned into 0 before it is converted below.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0

        Dim isFraccion As Boolean = Not TextBox39.Text.Equals("")

        If Not isFraccion Then

            Dim cantidad As Decimal = 0
            Dim cantidadCarrito As Decimal

            'Control de Stock
            Try

                ' Stock is checked only for products flagged to control stock.
                If Not funcion.Validar_Tabla("CONTROLASTOCK", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) = 0 Then
                    dr = sentVentas.Producto_Sucursal(Val(TextBox9.Tag), TextBox35.Tag)

                    cantidadCarrito = TxtMoneda3.Text
                    While dr.Read
                        cantidad = dr.Item("cantidad")

                        ' Each row from the reader is checked. An out-of-stock or too-small stock
                        ' stops the edit unless negative stock is allowed (STOCKNEGATIVO other
                        ' than 0).
                        If (cantidad = 0 And STOCKNEGATIVO = 0) Then
                            Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                            Exit Sub
                        End If

                        If (TxtMoneda3.Text > Convert.ToDouble(cantidad) And STOCKNEGATIVO = 0) Then
                            Mensajes("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                            TextBox9.Focus()
                            Exit Sub
                        End If

                    End While

                    dr.Close()

                    ' Checked again after the loop on the last quantity read; with no rows,
                    ' cantidad stays 0, so a product with no stock record in the branch is also
                    ' rejected.
                    If (cantidad = 0 And STOCKNEGATIVO = 0) Then
                        Mensajes("Este producto no tiene existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                        Exit Sub
                    End If

                    If (TxtMoneda3.Text > Convert.ToDouble(cantidad) And STOCKNEGATIVO = 0) Then
                        Mensajes("Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If

                ' These two variables hold the quantity and the price, the opposite of their
                ' names; the amount is their rounded product, for example 2 × 50 = 100.
                Dim precio As Decimal = TxtMoneda3.Text
                Dim cantidadgrilla As Decimal = TxtMoneda4.Text

                If cantidadgrilla > 0 Then

                    If ClienteExento <> 1 Then

                        If TxtMoneda19.Text = 0 Then 'Deshabilita Iva
                            TxtMoneda5.TextoSQL(Math.Round(CDec(precio * cantidadgrilla), canDecimales))
                            TxtMoneda6.Text = 0
                        Else 'Habilita Iva
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(Math.Round(CDec(precio * cantidadgrilla), canDecimales))
                        End If
                    Else
                        TxtMoneda5.TextoSQL(Math.Round(CDec(precio * cantidadgrilla), canDecimales))
                        TxtMoneda6.Text = 0
                    End If

                End If

            Catch ex As Exception
                Mensajes("A ocurrido un error al verificar la existencia del producto: " & ex.Message)
                TextBox9.Focus()
            Finally
                ' Exit Sub inside the Try still runs Finally, so the reader is closed on every
                ' early return as well.
                If dr IsNot Nothing AndAlso Not dr.IsClosed Then
                    dr.Close()
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, makes sure a valid printer is known, and then prints as a ticket or
    ''' an invoice according to TipoImpresion.
    ''' </summary>
    Private Sub ImprimirComprobante()
        Dim fnot As New frmMensaje
        fnot.lblMensaje.Text = "Desea imprimir el Comprobante " + TextBox3.Text + " - " + TextBox4.Text

        fnot.ShowDialog()
        'Imprimir
        If fnot.DialogResult = DialogResult.Yes Then

            ' Keeps asking until a valid printer name is found or the user cancels. The name comes
            ' from DETPC for this branch, voucher type and machine IP.
            While nomImpresora = ""
                Mensajes("No ha seleccionado una impresora")
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.OkCancel + MsgBoxStyle.Critical, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Dim oPrintDocument As New System.Drawing.Printing.PrintDocument()
                    oPrintDocument.PrinterSettings.PrinterName = nomImpresora
                    If Not oPrintDocument.PrinterSettings.IsValid Then
                        Mensajes("La impresora especificada no es válida")
                        nomImpresora = ""
                    End If
                    oPrintDocument.Dispose()
                Else
                    Exit While
                End If
            End While

            If nomImpresora = "" Then
                Mensajes("Comprobante no impreso")
            Else

                'Imprime comprobante
                Mensajes("Imprimiendo Comprobante")
                If TipoImpresion = "Ticket" Then
                    Dim Tipo_Entrega As String = TextBox13.Text

                    informe.ImprimirBoletaVenta(nomImpresora, Val(TextBox1.Text), SucCodigo, DesCobrador, CANDECIMALESIMPORTE, EmpCodigo, "0", PuertoTicket, NroTimbrado, FechaValidez, FechaInicioValidez, " ", "")

                ElseIf TipoImpresion = "Factura" Then

                    Impfactura(nomImpresora)

                End If

            End If

        Else
            Mensajes("Comprobante no impreso")

        End If

        fnot.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the invoice report with this sale's data and sends it to the given printer; errors are
    ''' shown in a message box instead of being thrown.
    ''' </summary>
    Sub Impfactura(ByVal nomImpresora As String)

        reporte = New Reportes.impFactura

        reporte.SetDataSource(informe.ImpfacturaConcel(TextBox1.Text, canDecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES))
        reporte.PrintOptions.PrinterName = nomImpresora

        Try
            ' One copy, not collated, and a page range of 0 to 0, which prints all pages.
            reporte.PrintToPrinter(1, False, 0, 0)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try


        Mensajes("Imprimiendo Factura...")

    End Sub

    ''' <summary>
    ''' Builds the same invoice report but shows it in a maximized viewer instead of printing it.
    ''' </summary>
    Sub ControlCargaAjustes()

        Ver = New VerInformes

        reporte = New Reportes.impFactura

        reporte.SetDataSource(informe.ImpfacturaConcel(TextBox1.Text, canDecimales, TARJETAS, SIMCARD, ESN, CARGAEXPRES))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        BuscarXNumero()

    End Sub

    ''' <summary>
    ''' Opens the product search filtered to active products of the company and passes TextBox6 text
    ''' to the search. A non-zero key fills the barcode box.
    ''' </summary>
    Public Sub buscar()

        MdBuscador.Buscar_Tabla("PRODUCTOS P INNER JOIN LINEA L ON P.CODLINEA = L.CODLINEA INNER JOIN RUBRO R ON P.CODRUBRO = R.CODRUBRO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Productos", "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA =", "", "", "RTRIM(L.DESLINEA)", "Linea", "RTRIM(R.DESRUBRO)", "Rubro", "", "", "", "", TextBox6.Text.Trim)
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox9.Tag = MdBuscador.Campo_clave_tablas
            TextBox9.Text = MdBuscador.Campo_numero_tablas
        End If

    End Sub

    ''' <summary>
    ''' Opens the sales search, which leaves out sales in state 5. Level 1 users see every branch
    ''' and others see only their own branch; a picked sale is loaded through its code and
    ''' CargarDatos is set.
    ''' </summary>
    Sub BuscarXNumero()

        If UsuNivel = 1 Then
            MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO <> 5 AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "", "", "", "", "")
        Else
            MdBuscador.Buscar_Tabla("VENTAS V INNER JOIN CLIENTES C ON V.CODCLIENTE= C.CODCLIENTE INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE ", "RTRIM(V.NUMVENTA) + ' - ' + TC.NUMTIPOCOMPRO", "V.CODVENTA", "CONVERT(VARCHAR(10),V.FECHAVENTA,103)", "Buscar Ventas", "V.ESTADO <> 5 " & " AND V.CODSUCURSAL = " & SucCodigo & " AND V.CODEMPRESA = ", "", "", "TC.DESCOMPROBANTE", "Comprobante", "CASE V.MODALIDADPAGO WHEN 0 THEN 'CONTADO' WHEN 1 THEN 'CREDITO' END", "MODALIDAD", "", "", "", "", "")
        End If

        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(TextBox1.Text))
            CargarDatos = True
        End If

    End Sub


End Class
