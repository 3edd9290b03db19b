Imports Funcion.Funcion
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    '####################################################### NOTA DE CRÉDITO #####################################################################################

#Region "Nota de Credito"

    ''' <summary>
    ''' Builds the grid style for the credit-note list. It has a hidden Linea column, which ties
    ''' each note to its form-of-payment line, and a visible Numero column.
    ''' </summary>
    Private Sub MakeStyleNotaCredito()
        Dim ColumnStyle As DataGridTextBoxColumn
        Dim TableStyle As New DataGridTableStyle
        ' The style applies only while this name matches the bound table's name, so renaming the
        ' DataTable loses these columns and colors.
        TableStyle.MappingName = "dtNotaCredito"
        TableStyle.AlternatingBackColor = Color.LightGray
        'linea
        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Linea"
        ColumnStyle.HeaderText = "Linea"
        ' A width of 0 keeps Linea mapped and readable from each row while hiding it from the
        ' user.
        ColumnStyle.Width = 0
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        'Numero
        ColumnStyle = New DataGridTextBoxColumn
        ColumnStyle.MappingName = "Numero"
        ColumnStyle.HeaderText = "Numero"
        ColumnStyle.Width = 150
        TableStyle.GridColumnStyles.Add(ColumnStyle)
        'Seleccionar color
        TableStyle.SelectionBackColor = System.Drawing.Color.PaleGreen
        ' Set the read-only property.
        dgNotaCredito.ReadOnly = True
        ' Set the table style.
        dgNotaCredito.TableStyles.Clear()
        ' Clearing first makes repeated calls replace the style instead of adding more.
        dgNotaCredito.TableStyles.Add(TableStyle)
    End Sub

    ''' <summary>
    ''' Checks the number in TextBox33 before the note is stored. On any refusal it switches to the
    ''' credit-note tab, shows a message, sets aceptar to False and returns with focus on the box.
    ''' </summary>
    Private Sub AgregarNotaCredito()
        Dim i As Integer
        If TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Mensajes("Ingrese un Numero")
            aceptar = False
            TextBox33.Focus()
            Exit Sub
        End If
        NumNotaCredito = TextBox33.Text
        For i = 0 To dtNotaCredito.Rows.Count - 1
            If (Not modificarNotaCredito OrElse dtFormaCobro.Rows(lineaCobro)("Linea") <> dtNotaCredito.Rows(i)("Linea")) AndAlso NumNotaCredito = dtNotaCredito.Rows(i)("Numero") Then
                TabControl1.SelectedTab = TabPage5
                Mensajes("Ya ha ingresado este Número")
                aceptar = False
                TextBox33.Focus()
                Exit Sub
            End If
        Next
        'Limpiar
        LimpiarNotaCredito()
        ' Once the entry fields are cleared, the table, its grid style and the cash grid are
        ' rebuilt in turn.
        MakeDatasetNotaCredito()
        MakeStyleNotaCredito()
        MostrarDataGridCaja()
    End Sub

    ''' <summary>
    ''' Removes the credit note tied to the selected form-of-payment line (lineaCobro). The match is
    ''' by Linea value, not by row position.
    ''' </summary>
    Private Sub EliminaNotaCredito()
        Dim i As Integer
        Dim linea As Integer
        linea = dtFormaCobro.Rows(lineaCobro)("Linea")
        For i = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(i)("Linea") = linea Then
                dtNotaCredito.Rows(i).Delete()
                ' Only the first match is deleted. Leaving at once also stops the loop from
                ' indexing on after Delete, which removes a newly added row from the collection
                ' outright.
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works like EliminaNotaCredito, except the caller supplies the form-of-payment row index
    ''' instead of lineaCobro.
    ''' </summary>
    Private Sub EliminaNotaCreditoParaModificar(ByVal LineaEliminar As Integer)
        Dim i As Integer
        Dim linea As Integer
        linea = dtFormaCobro.Rows(LineaEliminar)("Linea")
        For i = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(i)("Linea") = linea Then
                dtNotaCredito.Rows(i).Delete()
                Exit Sub
            End If
        Next
    End Sub

    Private Sub SeleccionaNotaCredito()
        Dim CurrentRow As DataRow
        ' Rows.Find searches the table's primary key for the Linea of the selected form-of-payment
        ' line. It returns Nothing when no note matches, and the next line then has no row to
        ' read.
        CurrentRow = dtNotaCredito.Rows.Find(dtFormaCobro.Rows(lineaCobro)("Linea"))
        TextBox33.Text = CurrentRow("Numero")
    End Sub

    ''' <summary>
    ''' Keeps importeTotal numeric. Any text that IsNumeric rejects, including an empty box, gives
    ''' 0.
    ''' </summary>
    Private Sub TxtMoneda12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda12.TextChanged
        If IsNumeric(TxtMoneda12.Text) Then
            importeTotal = TxtMoneda12.Text
        Else
            importeTotal = 0
        End If
    End Sub

#End Region

    '###############################################################################################################################################################

    'Cotizaciones al Procesar cobro
    Private Sub MonedaPredeterminadaCobro()

        ' Loads the default currency into the payment fields, then its decimals and its rates. The
        ' empty Catch swallows any exception, so the Finally check on TextBox24 is what reports a
        ' failure.
        Try
            Dim Ds As New DataSet

            Ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", _
                                                           "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox24.DataBindings.Clear()
            Label45.DataBindings.Clear()
            Label45.DataBindings.Add(New Binding("Text", Ds, "Table.DESMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Text", Ds, "Table.NUMMONEDA"))
            TextBox24.DataBindings.Add(New Binding("Tag", Ds, "Table.CODMONEDA"))
            ' The Tag is read right after binding, so codmoneda holds the first row's CODMONEDA.
            ' MonedaCotizacionCobro also reads TextBox24.Tag, which is why it runs after the
            ' binding.
            codmoneda = TextBox24.Tag

            Moneda = TextBox24.Text
            DecimalMonedaCobro()

            MonedaCotizacionCobro()

        Catch

        Finally
            ' An empty currency number, whether from an empty result or an exception, is the only
            ' sign that no default currency exists.
            If TextBox24.Text = "" Then
                Mensajes("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try

    End Sub

    Private Sub MonedaCotizacionCobro()

        Try
            Dim Ds As New DataSet

            ' Gets the payment currency's rates for Fecha1's date. Unlike the sale rates, only the
            ' purchase columns Cotizacion1Compra and Cotizacion2Compra are used here.
            Ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox24.Tag, Fecha1.FechaCadena)
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()
            TxtMoneda30.DataBindings.Add(New Binding("Text", Ds, "Table.Cotizacion1Compra"))
            TxtMoneda29.DataBindings.Add(New Binding("Text", Ds, "Table.Cotizacion2Compra"))
            ' Adding each binding copied the first row's value into Text. Clearing at once keeps
            ' those values but detaches the boxes from the DataSet.
            TxtMoneda30.DataBindings.Clear()
            TxtMoneda29.DataBindings.Clear()
            DecimalCotizacion()
            TxtMoneda30.TextoSQL(TxtMoneda30.Text)
            TxtMoneda29.TextoSQL(TxtMoneda29.Text)

        Catch

        Finally
            ' An empty first rate, from no rows or from an exception, means no rate exists for
            ' that date.
            If TxtMoneda30.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " & _
                         Fecha1.FechaCadena & " , por favor ingrese una")
            End If
        End Try

    End Sub

    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated

        ' The condition ends in NUMFORCOBRO so that the typed number completes it. This limits the
        ' lookup to forms with CAJA = 1 and ESTADO = 1.
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox23, Label48, "CODFORCOBRO", "TIPOFORMACOBRO", _
                                                                         "DESFORCOBRO", _
                                                                         "CAJA = 1 AND ESTADO = 1 AND NUMFORCOBRO", _
                                                                         EmpCodigo))
        ' These are copied even when validation fails, so they always mirror TextBox23.
        codForCobro = TextBox23.Tag
        FormaCobro = TextBox23.Text.Trim

    End Sub

    ''' <summary>
    ''' Validates the payment currency, then puts the balance still owed, expressed in that
    ''' currency, into TxtMoneda28.
    ''' </summary>
    Private Sub TextBox24_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Validated

        ' Nothing happens until a form of payment has been entered.
        If TextBox23.Text.Trim <> "" Then
            Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox24, Label45, "CODMONEDA", "MONEDA", _
                                                                             "DESMONEDA", _
                                                                             "NUMMONEDA", _
                                                                             EmpCodigo))
            ' Currency data is reloaded only while cmdSalirFormaCobro stays enabled after the
            ' validation.
            If cmdSalirFormaCobro.Enabled = True Then
                ' A blank number falls back to the default currency. Otherwise the rates, code,
                ' number and decimals of the typed currency are loaded.
                If TextBox24.Text.Trim = "" Then
                    MonedaPredeterminadaCobro()
                    TxtMoneda30.Focus()
                Else
                    MonedaCotizacionCobro()
                    codmoneda = TextBox24.Tag
                    Moneda = TextBox24.Text
                    DecimalMonedaCobro()
                End If
            End If
            ' When the payment currency equals the sale currency in TextBox6, diferencia is used
            ' as it is, rounded to the payment currency's decimals.
            If Moneda = TextBox6.Text Then

                TxtMoneda28.Text = Math.Round(diferencia, canDecimalesFormaCobro)

            Else

                ' Otherwise the balance is converted: diferencia times the sale rate in
                ' TxtMoneda1, divided by the payment rate in TxtMoneda30. Example: diferencia 100,
                ' TxtMoneda1 1, TxtMoneda30 3 and 2 decimals give 33.33.
                aux = TxtMoneda1.Text
                importeAuxiliar = diferencia * aux
                ' A missing, non-numeric or zero payment rate skips the division, and TxtMoneda28
                ' keeps its previous text.
                If IsNumeric(TxtMoneda30.Text) AndAlso CDbl(TxtMoneda30.Text) <> 0 Then
                    aux = TxtMoneda30.Text 'Cotizacion de la Forma de Cobro 
                    TxtMoneda28.Text = Math.Round(importeAuxiliar / aux, canDecimalesFormaCobro)
                End If

            End If

            TxtMoneda28.TextoSQL(TxtMoneda28.Text)

        End If
    End Sub
    Private Sub TextBox30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox30.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox30, Label55, "CODBANCO", "BANCO", _
                                                                 "DESBANCO", _
                                                                 "NUMBANCO", _
                                                                 EmpCodigo))
    End Sub

    ''' <summary>
    ''' Checks that the cheque number is new for the chosen bank. The check runs only when both the
    ''' bank and the cheque number are filled.
    ''' </summary>
    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox30.Text.Length <> 0 And _
               TextBox27.Text.Length <> 0 Then
                ' The bank code is looked up from its number and stored in the Tag, because the
                ' duplicate query filters by CODBANCO.
                TextBox30.Tag = funcion.Descripcion_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox30.Text, EmpCodigo)
                ' A nonzero result means this number already exists for this bank. Focus goes back
                ' to the cheque number, but the text is kept.
                If funcion.Validar_Tabla_cod_string("NUMCHEQUE", "CAJACHEQUESRECIBIDOS", "CODBANCO = " & TextBox30.Tag & " AND NUMCHEQUE", TextBox27.Text.Trim, EmpCodigo) <> 0 Then
                    Mensajes("Este Cheque ya existe en el Banco " & Label55.Text.Trim)
                    TextBox27.Focus()
                Else
                    Mensajes("Cheque nuevo")
                End If
            End If
        End If
    End Sub

    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox29, Label51, "CODESTADO", "ESTADOCHEQUE", _
                                                                 "DESESTADO", _
                                                                 "NUMESTADO", _
                                                                EmpCodigo))
    End Sub

    ''' <summary>
    ''' Checks the cheque's due date; an empty box passes. A date after Fecha1 makes it a deferred
    ''' cheque, which is allowed only for clients with HABILITADOCHEDIF set. More than 30 days after
    ''' Fecha1, the user also needs permission for the deferred-cheque module.
    ''' </summary>
    Private Sub TextBox28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.Validated
        If cmdSalirFormaCobro.Enabled = True Then

            If TextBox28.Text.Trim <> "" Then

                ' Text that IsDate rejects is cleared, and focus returns to the box.
                If Not IsDate(TextBox28.Text.Trim) Then
                    Mensajes("La fecha esta mal escrita")
                    TextBox28.Text = ""
                    TextBox28.Focus()
                Else
                    If CDate(TextBox28.Text.Trim) > CDate(Fecha1.Text) Then
                        ' A 0 from Validar_Tabla for the client in TextBox2.Tag refuses the
                        ' deferred date.
                        If funcion.Validar_Tabla("HABILITADOCHEDIF", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo) = 0 Then
                            Mensajes("Este Cliente no está habilitado para realizar pagos con cheques diferidos... ")
                            TextBox28.Text = ""
                            TextBox28.Focus()
                        Else
                            ' Example: a cheque dated 20 days after Fecha1 needs only the client
                            ' flag. One dated 45 days after also needs the permission checked
                            ' below.
                            If TextBox28.Text.Trim > CDate(CDate(Fecha1.Text).Date.AddDays(30)) Then
                                ModuloCodigo = "INGRESO DE CHEQUES DIFERIDOS"
                                ' A False result clears the date and leaves the handler; a True
                                ' result keeps the date.
                                If (Funcion.Otorgarpermisos_sin_reporte(ModuloCodigo, NumSistemas, _
                                                         UsuCodigo, _
                                                         "MODULOS", "USUARIO", _
                                                         "SISTEMAS", "MODULOUSUARIO", _
                                                         Pedidos.cmdAnterior, Pedidos.cmdPrimero, Pedidos.cmdSiguiente, Pedidos.cmdUltimo, _
                                                         Pedidos.cmdEliminar, Pedidos.cmdBuscar, Pedidos.cmdNuevo, Pedidos.cmdModificar, EmpCodigo) = False) Then
                                    MsgBox("La fecha de Vencimiento debe ser menor a 30 días " & vbNewLine & " a partir de la fecha de hoy, consulte con el Administrador... !!!", _
                                           MsgBoxStyle.Information, "Error")
                                    TextBox28.Text = ""
                                    TextBox28.Focus()
                                    Exit Sub

                                End If
                            End If
                        End If
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub TextBox32_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox32.Validated
        Mensajes(funcion.validacion_codigo_tabla_dependiente(cmdSalirFormaCobro, TextBox32, Label56, "CODTARJETA", "TIPOTARJETA", _
                                                                  "DESTARJETA", _
                                                                  "NUMTIPOTARJE", _
                                                                 EmpCodigo))
    End Sub

    ''' <summary>
    ''' Checks that the credit-note number is new for the chosen form of payment. Unlike the other
    ''' checks, this query has no company filter.
    ''' </summary>
    Private Sub TextBox33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox33.Validated
        If cmdSalirFormaCobro.Enabled = True Then
            If TextBox33.Text.Length <> 0 And _
               TextBox23.Text.Length <> 0 Then
                ' The condition ends in NUMNOTACREDITO so that the typed number completes it. A
                ' nonzero result clears the number.
                If funcion.Validar_Tabla_Sin_Empresa("NUMNOTACREDITO", "CAJANOTACREDITO", _
                                                     "CODFORCOBRO = " & TextBox23.Tag & " AND NUMNOTACREDITO", TextBox33.Text.Trim) <> 0 Then
                    Mensajes("Esta Nota de Credito ya existe!")
                    TextBox33.Text = ""
                Else
                    Mensajes("Nota de Credito nueva")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter on a blank form of payment clears the payment entry and moves to the exit button.
    ''' Otherwise Enter moves to the currency, and "*" opens the lookup.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        ' A character outside StringCadena becomes 0 and is dropped by e.Handled at the end.
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                If TextBox23.Text.Trim = "" Then
                    LimpiarFormaCobro()
                    cmdSalirFormaCobro.Focus()
                Else
                    TextBox24.Focus()
                End If
            End If
            If ch = 42 Then
                MdBuscador.Buscar_Tabla("TIPOFORMACOBRO", "DESFORCOBRO", "CODFORCOBRO", "NUMFORCOBRO", "Buscar Forma de Cobro", "CAJA = 1 AND ESTADO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                ' A key of "0" means the lookup closed without a choice, so the fields keep their
                ' values.
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox23.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox23.Text = MdBuscador.Campo_numero_tablas
                    Label48.Text = MdBuscador.Campo_descripcion_tablas
                End If
                ' Marking the key handled keeps the asterisk out of the box.
                e.Handled = True
            End If
        End If

        If ch = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Uses the same filtering and lookup as the form of payment. Enter moves straight to the
    ''' amount.
    ''' </summary>
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TxtMoneda28.Focus()
            End If
            If ch = 42 Then
                MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Monedas", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox24.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox24.Text = MdBuscador.Campo_numero_tablas
                    Label45.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If

        If ch = 0 Then
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' The rate boxes have no whitelist. Only Enter, which moves to the next field, has an effect,
    ''' because Asc gives 0 only for a NUL character.
    ''' </summary>
    Private Sub TxtMoneda30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda30.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If ch = 13 Then
            TxtMoneda29.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If ch = 13 Then
            TxtMoneda28.Focus()
        End If
        If ch = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Enter on the amount opens the detail tab that matches the form-of-payment number.
    ''' </summary>
    Private Sub TxtMoneda28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress
        Dim ch As Short
        Dim valor As String
        ch = Asc(e.KeyChar)
        If ch = 13 Then

            ' Mid returns up to three characters, so Case "NC" matches only a number that is
            ' exactly NC. A longer number such as NCR falls to Case Else.
            valor = Mid(TextBox23.Text.Trim, 1, 3)
            Select Case valor
                Case "CHE"
                    TabControl1.SelectedTab = TabPage3
                    TextBox30.Focus()
                    ' For a cheque, the drawer fields start as the sale's client, copied from
                    ' TextBox2.Tag and Label19.
                    TextBox26.Tag = TextBox2.Tag
                    TextBox26.Text = Label19.Text
                Case "TAR"
                    ' The card tab opens only while no card type is filled in.
                    If TextBox32.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage4
                        TextBox32.Focus()
                    End If
                Case "NC"
                    If TextBox33.Text.Trim = "" Then
                        TabControl1.SelectedTab = TabPage5
                        TextBox33.Focus()
                    End If
                ' Any other form of payment needs no details. Leftover cheque, card and
                ' credit-note entries are cleared before focus goes to the accept button.
                Case Else
                    LimpiarCheque()
                    LimpiarTarjeta()
                    LimpiarNotaCredito()
                    cmdAceptaFormaCobro.Focus()
            End Select

        End If
        If ch = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Uses the same filtering and lookup, here for the bank. Enter moves on to the cheque number.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox27.Focus()
            End If
            If ch = 42 Then
                MdBuscador.Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox30.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox30.Text = MdBuscador.Campo_numero_tablas
                    Label55.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The cheque number has no lookup. Enter moves on to the cheque state.
    ''' </summary>
    Private Sub TextBox27_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox27.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox29.Focus()
            End If
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Uses the same filtering and lookup, here for the cheque state. Enter moves on to the drawer
    ''' in TextBox26.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox26.Focus()
            End If
            If ch = 42 Then
                MdBuscador.Buscar_Tabla("ESTADOCHEQUE", "DESESTADO", "CODESTADO", "NUMESTADO", "Buscar Estados de Cheques", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> "0" Then
                    TextBox29.Tag = Val(MdBuscador.Campo_clave_tablas)
                    TextBox29.Text = MdBuscador.Campo_numero_tablas
                    Label51.Text = MdBuscador.Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox28.Focus()
            End If
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Masks the due date as digits separated by slashes. Enter returns to the payment tab and the
    ''' accept button, and "*" fills in the value from funFecha.
    ''' </summary>
    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim ch As Short
        Dim s1 As String
        ch = Asc(e.KeyChar)
        ' Only digits, slash, asterisk, Backspace, Enter and space get through.
        s1 = "0123456789/*" & Chr(8) & Chr(13) & Chr(32)
        If InStr(s1, Chr(ch)) = 0 Then
            ch = 0
        Else
            ' When the box holds 2 or 5 characters, a slash is appended before the typed key,
            ' unless the key is Backspace, slash or Enter. Example: with "12" typed, pressing 5
            ' gives "12/5", while pressing / gives "12/".
            If ch <> 8 And ch <> 47 And ch <> 13 And ((TextBox28.Text.Length = 2) Or (TextBox28.Text.Length = 5)) Then
                TextBox28.AppendText("/")
            End If
            If (ch = 13) Then
                TabControl1.SelectedTab = TabPage2
                cmdAceptaFormaCobro.Focus()
            End If
            ' Marking the key handled keeps the asterisk from being added after the date is filled
            ' in.
            If ch = 42 Then
                TextBox28.Text = funFecha()
                e.Handled = True
            End If
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
