Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region "FACTURA DE COMPRAS"

#Region "Control Detalle"


#End Region

#Region "Control Encabezado"

#End Region

#End Region

#Region "FACTURA DE VENTAS"

#Region "Recordsets"

#End Region

#End Region

#Region "Validated"
    ''' <summary>
    ''' Looks up the typed customer number and shows the name in Label19. The customer's type,
    ''' credit limit, due days, delivery address and exempt flag are loaded only while cmdGrabar is
    ''' enabled and the box is not empty.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
        If cmdGrabar.Enabled = True Then
            If TextBox2.Text <> "" Then
                TextBox11.Text = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                LimiteCredito = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                diasVencimiento = funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo)
                ' A customer whose due days are stored as 0 gets 30, so diasVencimiento is never 0
                ' after this step.
                If diasVencimiento = 0 Then
                    diasVencimiento = 30
                End If
                TextBox18.Text = funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                ' CInt converts the stored exempt flag, so the flag must be numeric.
                ClienteExento = CInt(funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim, EmpCodigo))
            End If

        End If
    End Sub

    ''' <summary>
    ''' Validates the voucher type. When it resolved to a code (Tag not 0) and the box is editable,
    ''' it sets the sale condition from the radio buttons. It then finds the printer this machine
    ''' uses for that branch and voucher type.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If cmdGrabar.Enabled = True And Not TextBox3.ReadOnly Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                ' RadioButton1 is cash, and only cash enables the payment button. Any other choice
                ' is recorded as credit.
                If RadioButton1.Checked Then
                    TextBox13.Text = CStr(0) 'CONTADO 
                    cmdCobro.Enabled = True
                Else
                    TextBox13.Text = CStr(1) 'CREDITO 
                    cmdCobro.Enabled = False
                End If
                codcomprobante = CInt(TextBox3.Tag)
                If codcomprobante = 0 Then
                    Mensaje("No existe el tipo de comprobante " & TextBox3.Text & " para la secuencia !!!", WinPopup1)
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    TextBox3.Focus()
                End If
                Try
                    ' The where clause is built in the column argument and ends in "AND IP", so
                    ' the lookup compares IpMaquina with the IP column. This gives one printer per
                    ' branch (TextBox17.Tag), voucher type and machine.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & TextBox17.Tag & " AND CODCOMPROBANTE = " & codcomprobante & " AND IP", IpMaquina, EmpCodigo)
                Catch
                    ' A failed lookup clears the voucher type, its description and the number in
                    ' TextBox4, so the user must choose the type again.
                    Mensajes("A ocurrido un error con el nombre de impresora y el último número de comprobante")
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' Finally runs after success or failure. An empty name or "0" counts as no
                    ' printer configured.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        ' PrinterSettings.IsValid is False when no installed printer has that
                        ' name, so nomImpresora is kept only for a printer present on this
                        ' machine.
                        Dim pr As New System.Drawing.Printing.PrintDocument
                        pr.PrinterSettings.PrinterName = nomImpresora
                        If pr.PrinterSettings.IsValid = False Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        pr.Dispose()
                    End If
                End Try
            Else
                ' With no resolved type there is neither a printer nor a voucher number.
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks for an existing sale with this number and voucher type. The extra condition is
    ''' appended to the company argument. Any code above 0 means the number is taken, so the box is
    ''' cleared and focus returns to it.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then
                If (funcion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", Label61.Text.Trim, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ")) > 0 Then
                    Mensajes("Número de Comprobante ya Existe.!!!")
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves the typed currency number to its code in Tag. An unknown code or an empty box falls
    ''' back to the default currency. A known code shows its description and reloads the exchange
    ''' rates for it.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If cmdGrabar.Enabled = True Then
            Me.Label21.Text = ""
            If Me.TextBox6.Text.Trim.Length > 0 Then
                Me.TextBox6.Tag = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo)
                If Me.TextBox6.Tag = 0 Then
                    Mensajes("Codigo no existe...Verifique!!!")
                    MonedaPredeterminada()
                Else
                    Me.Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo)
                    MonedaCotizacion()
                End If
            Else
                MonedaPredeterminada()
            End If
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Binds the currency box and label to the default row returned by Predeterminado. A "Table.X"
    ''' binding shows the table's current row, which is the first one. codmoneda is read from the
    ''' bound Tag, then the decimals and rates are refreshed from it. Any error leaves the currency
    ''' empty with Tag 0.
    ''' </summary>
    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim ds As New DataSet
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            ' Bindings are cleared first because adding a second binding to the same property of a
            ' control throws.
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            Label21.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            codmoneda = CLng(TextBox6.Tag)
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Sets the currency to the fixed number "DL" and resolves its code and description by lookup.
    ''' It then refreshes decimals and rates the same way as MonedaPredeterminadaDetalle, and any
    ''' error empties the currency.
    ''' </summary>
    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = (funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo))
            Label21.Text = (funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo))
            codmoneda = CLng(TextBox6.Tag)
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Loads the two exchange rates of the currency in TextBox6.Tag for the date in Fecha1. The
    ''' rate boxes are cleared first, so if the query or a binding fails, the empty Catch leaves
    ''' them blank. Finally then reports the missing rate whenever either box is empty.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            DecimalMoneda()
            DecimalCotizacion()
            Dim dsCotizacion As New DataSet
            TxtMoneda1.Text = ""
            TxtMoneda2.Text = ""
            dsCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)

            'limpio las cotizaciones predeterminadaas
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TextBox15.DataBindings.Clear()
            TextBox16.DataBindings.Clear()
            rbCotizacion2Venta.DataBindings.Clear()
            rbCotizacion1Compra.DataBindings.Clear()
            rbCotizacion1Venta.DataBindings.Clear()
            rbCotizacion2Compra.DataBindings.Clear()

            ' Each radio button keeps one rate in its Tag, and the sale rate of each pair is then
            ' copied into its box. The purchase rates stay only in the radio buttons' Tags.
            rbCotizacion1Venta.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion1Venta"))
            rbCotizacion1Compra.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion1Compra"))

            rbCotizacion2Venta.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion2Venta"))
            rbCotizacion2Compra.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.Cotizacion2Compra"))


            rbCotizacion1Venta.Checked = True
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            rbCotizacion2Venta.Checked = True
            TxtMoneda2.Text = (rbCotizacion2Venta.Tag)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

            ' TextBox15 and TextBox16 keep in their Tags the two currencies the rates refer to.
            TextBox15.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA1"))
            TextBox16.DataBindings.Add(New Binding("Tag", dsCotizacion, "Table.MONEDA2"))


        Catch
        Finally
            If (TxtMoneda1.Text.Length = 0) Or (TxtMoneda2.Text.Length = 0) Then
                Mensajes("No existe una cotización cargada para la fecha " & Fecha1.FechaCadena & " , por favor ingrese una")
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Copies the first row's Cotizacion1Venta for the given currency into TxtMoneda24. Adding the
    ''' binding fills Text. Clearing it right away leaves a plain value that later edits do not
    ''' write back to the dataset.
    ''' </summary>
    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim dsCotizacion As New DataSet
        dsCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)

        'limpio las cotizaciones predeterminadaas
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)


    End Sub

    ''' <summary>
    ''' Same copy as CotizacionMonedaPrecio, from the currency in TextBox10.Tag into TxtMoneda15.
    ''' </summary>
    Sub CotizacionMonedaProducto()
        Dim dsCotizacion As New DataSet
        dsCotizacion = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub


    ''' <summary>
    ''' Reads DECIMALES of the currency typed in TextBox6. A value of 0 makes every amount box show
    ''' whole numbers. Any other value gives CANDECIMALESIMPORTE places, so a currency stored with 4
    ''' decimals still gets CANDECIMALESIMPORTE, not 4.
    ''' </summary>
    Sub DecimalMoneda()
        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        Me.TxtMoneda4.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda5.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda6.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda7.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda8.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda9.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda10.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda11.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda12.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda13.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda14.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda25.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda27.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda32.TxtMonedaDecimales = canDecimales
    End Sub

    ''' <summary>
    ''' The rate boxes follow a company-wide setting rather than the sale currency. When
    ''' DecimalPrincipal is True they get CANDECIMALESIMPORTE places, otherwise none.
    ''' </summary>
    Sub DecimalCotizacion()
        If funcion.DecimalPrincipal(EmpCodigo) = True Then
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda30.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda29.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = 0
            Me.TxtMoneda2.TxtMonedaDecimales = 0
            Me.TxtMoneda30.TxtMonedaDecimales = 0
            Me.TxtMoneda29.TxtMonedaDecimales = 0
        End If

    End Sub

    ''' <summary>
    ''' Looks up the product's currency by the code in TextBox10.Tag. A DECIMALES value that
    ''' converts to True, that is non-zero, gives its rate boxes CANDECIMALESIMPORTE places, and 0
    ''' gives whole numbers.
    ''' </summary>
    Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox10.Tag, EmpCodigo) Then
            Me.TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda31.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda15.TxtMonedaDecimales = 0
            Me.TxtMoneda18.TxtMonedaDecimales = 0
            Me.TxtMoneda31.TxtMonedaDecimales = 0
        End If

    End Sub

    ''' <summary>
    ''' Same rule for the price boxes, using the currency code passed in.
    ''' </summary>
    Sub DecimalPrecio(ByVal moneda As Long)
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(moneda), EmpCodigo) Then
            Me.TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.txtPrecio.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda24.TxtMonedaDecimales = 0
            Me.txtPrecio.TxtMonedaDecimales = 0
        End If
    End Sub

    ''' <summary>
    ''' Takes the default IVA code, then loads that rate's percentage and coefficient through
    ''' sentIva. They are copied into TxtMoneda22 and TxtMoneda23 with the bind-then-clear pattern.
    ''' Only SqlException is caught and shown, and Finally warns when no percentage was copied.
    ''' </summary>
    Private Sub IvaPredeterminado()
        Try
            Dim ds As New DataSet
            Dim ds_iva As New DataTable
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ds = funcion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", ds, "Table.CODIVA"))
            ' Val turns a blank or non-numeric code into 0.
            ds_iva = sentIva.DsRecorrerDescripcion(Val(TextBox12.Text))
            TxtMoneda22.DataBindings.Add(New Binding("Text", ds_iva, "PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", ds_iva, "COHEFICIENTE"))
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString)
        Finally
            If TxtMoneda22.Text = "" Then
                Mensajes("No existe un IVA predeterminado, por favor ingrese uno")
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Binds TextBox14.Tag to the price-priority code from sentVentas, and this binding is kept. A
    ''' Tag of 0 after the call is reported as a missing priority order.
    ''' </summary>
    Private Sub OrdenPrioridad()
        Try
            Dim ds_iva As New DataTable
            TextBox14.DataBindings.Clear()
            ds_iva = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("Tag", ds_iva, "CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            If TextBox14.Tag = 0 Then
                Mensajes("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub


    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensajes("Borrando")
            End If
        End If
    End Sub

    ''' <summary>
    ''' A right-click only selects the clicked row and stores its line number in Linea. A left-click
    ''' does the same and then loads the line for editing with CargarLinea, but only while cmdGrabar
    ''' is enabled. Otherwise focus goes to cmdModificar.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If e.Button = MouseButtons.Right Then
            Try
                Dim hit As DataGrid = CType(sender, DataGrid)
                Dim hitTest As DataGrid.HitTestInfo
                hitTest = hit.HitTest(e.X, e.Y)
                ' The first column holds the line number. Outside the rows HitTest gives Row -1,
                ' so the indexer throws and the empty Catch ignores the click.
                Linea = CType(dgDetalle.Item(hitTest.Row, 0), Integer)
                dgDetalle.Select(hitTest.Row)
            Catch ex As Exception

            End Try
        Else
            If cmdGrabar.Enabled = False Then
                cmdModificar.Focus()
                Exit Sub
            End If
            Try
                Dim hit As DataGrid = CType(sender, DataGrid)
                Dim hitTest As DataGrid.HitTestInfo
                hitTest = hit.HitTest(e.X, e.Y)
                Linea = CType(dgDetalle.Item(hitTest.Row, 0), Integer)
                dgDetalle.Select(hitTest.Row)
                CargarLinea()
            Catch
            Finally
                ' Focus moves to the product box even when the click missed a row.
                TextBox9.Focus()
            End Try
        End If
    End Sub
End Class
