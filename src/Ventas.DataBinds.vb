' Handles the sales voucher form's cancel and delete actions, record navigation, and the loading
' of the selected sale into the form's controls. Navigation moves the position of dtCodigo, the
' list of sale codes, and then AsignarDataBinds loads that sale's header from dtDescripcion into
' the controls, along with its detail, payments and grids. Controls are bound to dtDescripcion
' only long enough to copy the values in, and then unbound. The shared CargarDatos flag makes
' VerificarDatos re-query the code list before the next move, so any delete or cancel sets it to
' force a refresh.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing.Color

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form
#Region "   Eliminar   "
    ''' <summary>
    ''' Asks for confirmation and, on Yes, clears header and detail, re-enables the option groups
    ''' and buttons, and sets CargarDatos so VerificarDatos reloads the code list. Focus returns to
    ''' cmdNuevo whatever the answer is.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Realmente desea Cancelar la carga de este Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ventas") = MsgBoxResult.Yes Then
            limpiar()
            Me.CmdImprimir.Enabled = True
            limpiarDetalle()
            GroupBox2.Enabled = True
            GroupBox7.Enabled = True
            CheckBox1.Enabled = True
            CheckBox2.Enabled = True
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            cmdNuevo.Focus()
            HabilitarShow()
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the sale whose code is in TextBox1, but only after a chain of checks. Each check
    ''' blocks the delete if any row in a dependent table carries this CODVENTA. Then the ESTADO
    ''' column of VENTAS chooses the delete routine.
    ''' </summary>
    Private Sub Eliminar()
        Dim res As Boolean
        ' With no code there is nothing to check or delete, so the method returns without a
        ' message.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        ' Maximo returning more than 0 means a row exists. Val reads the leading number of the
        ' text, so "125" queries CODVENTA = 125. The checks run in order: RRHH collections,
        ' collections, sales book, accounting entry, then cash. Only the first hit is reported.
        res = funcion.Maximo("CODVENTA", "FACTURAAFECTADARRHH WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0
        If res = True Then
            Mensajes("Esta venta no se puede eliminar porque ya tiene cobros aplicados en RRHH")
        Else
            res = funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0

            If res = True Then
                Mensajes("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            Else
                'Modifcado 28/09/2017
                res = funcion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0

                If res = True Then
                    Mensajes("Esta venta no se puede eliminar porque ya fue generado en el libro de ventas")
                Else

                    res = funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0

                    If res = True Then
                        Mensajes("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
                    Else
                        res = funcion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0

                        If res = True Then
                            Mensajes("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
                        Else
                            ' The user is asked only after every dependency check has passed.
                            res = MsgBox("¿Desea eliminar el Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ventas") = MsgBoxResult.Yes
                            If res = True Then


                                Dim res1 As Boolean
                                ' ESTADO 0 takes the regular delete path. Every form value the
                                ' routine needs is passed in, including the branch, currency,
                                ' rates, date and time, and client.
                                res = funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo) = 0
                                If res = True Then
                                    res1 = sentVentas.eliminar(Val(TextBox1.Text), TextBox17.Tag, Me.detVentas, Me.detCobranza, EmpCodigo, TextBox6.Tag, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, UsuCodigo, Fecha1.FechaCadena, DateTimePicker1.Text, TxtMoneda12.TxtMonedaBase, TextBox2.Tag)
                                    If res1 = True Then
                                        Mensajes("Registro eliminado correctamente")
                                        limpiar()
                                        CargarDatos = True
                                        VerificarDatos()
                                        limpiarDetalle()
                                    Else
                                        Mensajes("El registro no se ha eliminado")
                                    End If
                                End If
                                ' Because of Not res and AndAlso, the second ESTADO query runs
                                ' only when the first branch was not taken. A sale with ESTADO 0
                                ' therefore never also reaches eliminarAnulado. A sale with ESTADO
                                ' 1 goes through eliminarAnulado. Any other ESTADO value runs
                                ' neither routine and shows no message.
                                res = Not res AndAlso funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo) = 1

                                If res = True Then
                                    res1 = sentVentas.eliminarAnulado(Val(TextBox1.Text), TextBox17.Tag, Me.detVentas, Me.detCobranza, EmpCodigo, TextBox6.Tag, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, TextBox4.Text, TextBox3.Tag, UsuCodigo, Fecha1.FechaCadena, DateTimePicker1.Text, TxtMoneda12.TxtMonedaBase, TextBox2.Tag)
                                    If res1 = True Then
                                        Mensajes("Registro eliminado correctamente")
                                        ' On success the same reset as the regular path runs:
                                        ' clear, flag a reload, refresh the code list and clear
                                        ' the detail.
                                        limpiar()
                                        CargarDatos = True
                                        VerificarDatos()
                                        limpiarDetalle()
                                    Else
                                        Mensajes("El registro no se ha eliminado")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        cmdNuevo.Focus()
    End Sub
#End Region

#Region "   Paneles de Ayuda   "

    ''' <summary>
    ''' Every navigation method follows the same order. VerificarDatos first reloads dtCodigo if
    ''' CargarDatos is set, then the position is moved, then the sale at the new position is loaded
    ''' into the form.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' The CurrencyManager clamps Position to the row range, so Siguiente on the last row stays
        ' on the last row. Anterior on the first row likewise stays on the first.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last row. For example, 40 codes gives position 39.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Rebuilds the list of navigable sale codes for the company, but only when CargarDatos asks
    ''' for it. Me.Tag = 3 limits the list to GIRC and RC voucher types. Any other tag excludes
    ''' exactly those two types.
    ''' </summary>
    Public Sub VerificarDatos()
        Dim Condicion As String
        If Me.Tag = 3 Then
            Condicion = " AND (TC.NUMTIPOCOMPRO = 'GIRC' OR TC.NUMTIPOCOMPRO = 'RC') "
        Else
            Condicion = " AND (TC.NUMTIPOCOMPRO <> 'GIRC' AND TC.NUMTIPOCOMPRO <> 'RC') "
        End If

        If CargarDatos = True Then
            ' The current position is saved before the table is replaced. dtCodigo then points to
            ' a new table with its own CurrencyManager, and the saved index is applied to it. If
            ' the list shrank, the clamp moves the position to the new last row.
            Dim posicion As Integer = Me.BindingContext(dtCodigo).Position
            dtCodigo.Rows.Clear()
            dtCodigo = sentVentas.DsRecorrerCodigo(EmpCodigo, Condicion)
            Me.BindingContext(dtCodigo).Position = posicion
            AsignarDataBinds()
            ' The flag is reset, so further moves reuse the loaded list until a delete or cancel
            ' sets it again.
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the sale at the current dtCodigo position into the form. All existing bindings are
    ''' removed first, because adding a second binding for the same property of a control is
    ''' rejected.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' TextBox1 shows CODVENTA of the current dtCodigo row. Every later query reads the sale
        ' code from this text.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODVENTA"))

        ' An empty code, as with an empty list, leaves the form unbound and skips every loader
        ' below.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        ' dtDescripcion holds the header row of this single sale. Each binding below copies one of
        ' its columns into a control's Text or Tag. Tag carries the internal code and Text the
        ' visible number.
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTATIMBRADO"))
        Label61.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        ' Formatting for the currency and exchange rate runs here, after TextBox6 has received the
        ' currency, before the rate boxes are bound.
        DecimalMoneda()
        DecimalCotizacion()

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))

        TextBox47.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDORPREVENTA"))
        TextBox47.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDORPREVENTA"))
        Label93.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDORPREVENTA"))
        TextBox42.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADOIMPRESION"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "MODALIDADPAGO"))

        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))

        TextBox41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))

        Label87.DataBindings.Add(New Binding("Text", dtDescripcion, "TIMBRADO"))
        ' The binding has just filled Label87 with the stamp value, and the prefix is added to
        ' that text.
        Label87.Text = "Timbrado: " & Label87.Text.Trim

        Label87.Font = New Drawing.Font("Microsoft Sans Serif", 10.6!, Drawing.FontStyle.Bold)
        Label87.ForeColor = Drawing.Color.Black

        'mover 14/03/2018
        lblPedido.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPEDIDO"))

        ' The time of day comes from its own query that converts FECHAVENTA to a time with style
        ' 108. For example, a sale dated at 14:35:20 shows 14:35:20 in DateTimePicker1.
        DateTimePicker1.Text = funcion.Descripcion_Tabla("CONVERT(TIME, FECHAVENTA, 108)", "VENTAS", "CODVENTA", TextBox1.Text, CStr(EmpCodigo))

        ' Removing the bindings leaves the copied values in the controls as plain text. Later
        ' edits therefore do not write back into dtDescripcion, and the next load starts from
        ' unbound controls.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount box is passed through TextoSQL with its current text, including TxtMoneda9
        ' and TxtMoneda12, which this method does not bind.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)

        If CALCIVA = 1 Then IvaPredeterminado()
        ' The sale detail is reloaded only when actualizaDetalle is set.
        If actualizaDetalle = True Then CargarDetalle()

        ' cuentacuota is reset so that only CargaFacturaCobrar decides its value for this sale. A
        ' result above zero selects RadioButton2, and zero selects RadioButton1.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        ' The change is calculated last, after the payment form, check, card and credit note
        ' loaders have run.
        CalcularVuelto()

        'detalleDSN
        CargarRangoGenerados()
        CargarDsnBinds()
        CargarSimCardBinds()
        DeshabilitarPaneles()

        ' Panel2 is enabled after DeshabilitarPaneles, so it stays usable while the other panels
        ' are disabled.
        Panel2.Enabled = True

    End Sub

    ''' <summary>
    ''' Loads the sale whose code is already in TextBox1 without touching the dtCodigo position. The
    ''' header, bind, copy and unbind sequence matches AsignarDataBinds. With empty text, Val gives
    ''' 0 and the header query runs for code 0.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' The rows of the previous header table are cleared before the variable is replaced by the
        ' new query result.
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTATIMBRADO"))
        Label61.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))

        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()

        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))

        TextBox47.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDORPREVENTA"))
        TextBox47.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDORPREVENTA"))
        Label93.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDORPREVENTA"))
        TextBox42.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADOIMPRESION"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "MODALIDADPAGO"))

        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))
        TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))

        TextBox41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))

        Label87.DataBindings.Add(New Binding("Text", dtDescripcion, "TIMBRADO"))
        Label87.Text = "Timbrado: " & Label87.Text.Trim

        Label87.Font = New Drawing.Font("Microsoft Sans Serif", 10.6!, Drawing.FontStyle.Bold)
        Label87.ForeColor = Drawing.Color.Black

        'mover 14/03/2018
        lblPedido.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPEDIDO"))

        DateTimePicker1.Text = funcion.Descripcion_Tabla("CONVERT(TIME, FECHAVENTA, 108)", "VENTAS", "CODVENTA", TextBox1.Text, CStr(EmpCodigo))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)

        ' In this path the detail is loaded before the collection check, and IvaPredeterminado
        ' runs only after the radio buttons are set. In AsignarDataBinds, IvaPredeterminado runs
        ' before the detail is loaded.
        If actualizaDetalle = True Then CargarDetalle()

        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If

        If CALCIVA = 1 Then IvaPredeterminado()

        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        CalcularVuelto()

        'detalleDSN
        CargarRangoGenerados()
        CargarDsnBinds()
        CargarSimCardBinds()
        DeshabilitarPaneles()

        Panel2.Enabled = True

    End Sub


#End Region

#Region "DataGrid RANGOS GENERADOS"

    ''' <summary>
    ''' The generated ranges of the sale are shown in dgRangosGenerados. With an empty code the grid
    ''' keeps its current source. An empty result unbinds the grid, so rows from the previous sale
    ''' are not left visible.
    ''' </summary>
    Private Sub CargarRangoGenerados()
        If TextBox1.Text.Trim.Length > 0 Then

            ' Ranges are queried with the numeric code from Val, while the DSN and SIM card
            ' loaders pass the raw text.
            detRango = sentVentas.CargarRangosGenerados(Val(TextBox1.Text))
            If detRango.Rows.Count > 0 Then
                Me.dgRangosGenerados.DataSource = detRango
                ' The style is built only when there are rows to show.
                MakeStyleRangosGenerados()
            Else
                dgRangosGenerados.DataSource = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' The DSN grid follows the same pattern: query by the code text, bind the rows, or unbind the
    ''' grid when the sale has none.
    ''' </summary>
    Private Sub CargarDsnBinds()
        If TextBox1.Text.Trim.Length > 0 Then

            detDsn = sentVentas.CargarDsn(TextBox1.Text)
            If detDsn.Rows.Count > 0 Then
                Me.dgDsn.DataSource = detDsn
                MakeStyleDSN()
            Else
                Me.dgDsn.DataSource = Nothing
            End If
        End If
    End Sub


    ''' <summary>
    ''' The SIM card grid follows the same pattern: bind when rows exist, otherwise set the source
    ''' to Nothing.
    ''' </summary>
    Private Sub CargarSimCardBinds()
        If TextBox1.Text.Trim.Length > 0 Then

            detSimcard = sentVentas.CargarSimCard(TextBox1.Text)
            If detSimcard.Rows.Count > 0 Then
                Me.dgSimcard.DataSource = detSimcard
                MakeStyleSimcard()
            Else
                Me.dgSimcard.DataSource = Nothing
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds the column layout of the ranges grid. A DataGridTableStyle applies only to a bound
    ''' table whose TableName equals its MappingName, here "Rangos". Columns appear in the order
    ''' they are added.
    ''' </summary>
    Private Function MakeStyleRangosGenerados()
        Dim ts As New DataGridTableStyle
        Dim colid As DataGridTextBoxColumn
        Dim coldetalle As DataGridTextBoxColumn
        Dim col1 As DataGridTextBoxColumn
        Dim col2 As DataGridTextBoxColumn
        ts.MappingName = "Rangos"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False

        colid = New DataGridTextBoxColumn
        colid = New DataGridTextBoxColumn

        colid.MappingName = "NUMVENTA"
        colid.HeaderText = "Ventas Nro."
        colid.Width = 85
        ts.GridColumnStyles.Add(colid)

        coldetalle = New DataGridTextBoxColumn
        coldetalle.MappingName = "CodigoBarra"
        coldetalle.HeaderText = "Cod. Producto"
        coldetalle.Width = 90
        ts.GridColumnStyles.Add(coldetalle)

        coldetalle = New DataGridTextBoxColumn
        coldetalle.MappingName = "CodProducto"
        coldetalle.HeaderText = "CodProducto"
        ' Width 0 keeps CodProducto in the row data but hides it from view.
        coldetalle.Width = 0
        ts.GridColumnStyles.Add(coldetalle)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Rango1"
        col1.HeaderText = "Desde"
        col1.Width = 120
        ts.GridColumnStyles.Add(col1)

        col2 = New DataGridTextBoxColumn
        col2.MappingName = "Rango2"
        col2.HeaderText = "Hasta"
        col2.Width = 120
        ts.GridColumnStyles.Add(col2)

        coldetalle = New DataGridTextBoxColumn
        coldetalle.MappingName = "Cantidad"
        coldetalle.HeaderText = "Cantidad"
        ' The last column takes the width left over from the form. For example, a form 1000 pixels
        ' wide gives 275.
        coldetalle.Width = Me.Width - 725
        ts.GridColumnStyles.Add(coldetalle)

        ts.SelectionBackColor = System.Drawing.Color.PaleGreen

        dgRangosGenerados.ReadOnly = True
        ' The styles are cleared first, because the collection refuses a second style with the
        ' same mapping name on a repeated load.
        dgRangosGenerados.TableStyles.Clear()
        dgRangosGenerados.TableStyles.Add(ts)

    End Function

#End Region


End Class
