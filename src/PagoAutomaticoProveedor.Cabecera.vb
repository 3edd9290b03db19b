' Manages the header fields of an automatic supplier payment form and the totals of its payment
' lines. The branch, supplier and currency fields share one pattern: Enter or the arrow keys move
' focus along a fixed chain. While cmdGrabar is enabled, '*' opens Buscar_Tabla and binds the
' chosen code and description. Validated checks the typed code through sentFuncion. TotalFP walks
' detFormaPago, copies cheque and credit-note lines into detCheque and detNCredito, and shows the
' collected total and its difference from TxtMoneda1. Whether cmdGrabar is enabled decides if
' lookups are allowed and how the voucher number is checked.
Partial Public Class PagoAutomaticoProveedor
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rebuilds the totals from detFormaPago. Every row adds its ImpRecibo to the collected total,
    ''' but only cheque-type and credit-note rows are also copied into their own tables. Rows with
    ''' any other TipoPago count toward the total and are copied nowhere.
    ''' </summary>
    Private Sub TotalFP()
        MakeTablaCheque()
        Dim TotalCobrado, TotalCheque, TotalDiferencia As Decimal
        TotalCobrado = 0
        TotalCheque = 0
        TotalDiferencia = 0

        Dim iFileNo, Fila As Integer, filaE As DataRow

        For Fila = 0 To detFormaPago.Rows.Count - 1
            TotalCobrado = TotalCobrado + detFormaPago.Rows(Fila).Item("ImpRecibo")
            Select Case detFormaPago.Rows(Fila).Item("TipoPago")
                Case "CHE"
                    ' The table is attached to the form-level myDataSet only when no table of that
                    ' name is there yet, so later rows reuse it.
                    If myDataSet.Tables.Contains("detCheque") = False Then
                        myDataSet.Tables.Add(detCheque)
                    End If
                    ' Lin numbers rows from 1, and Rows.Add appends, so the new row sits at index
                    ' iFileNo - 1. For example, with 2 rows already present, iFileNo is 3, Lin is
                    ' 3 and the fields below are written to index 2.
                    iFileNo = detCheque.Rows.Count + 1
                    filaE = detCheque.NewRow
                    filaE.Item("Lin") = iFileNo
                    detCheque.Rows.Add(filaE)

                    detCheque.Rows.Item(iFileNo - 1).Item("NumBanco") = detFormaPago.Rows.Item(Fila).Item("NumBanco")
                    detCheque.Rows.Item(iFileNo - 1).Item("CodBanco") = detFormaPago.Rows.Item(Fila).Item("CodBanco")
                    detCheque.Rows.Item(iFileNo - 1).Item("DesBanco") = detFormaPago.Rows.Item(Fila).Item("DesBanco")
                    detCheque.Rows.Item(iFileNo - 1).Item("NumeroCheque") = detFormaPago.Rows.Item(Fila).Item("NumeroCheque")
                    detCheque.Rows.Item(iFileNo - 1).Item("Moneda") = detFormaPago.Rows.Item(Fila).Item("Moneda")
                    detCheque.Rows.Item(iFileNo - 1).Item("CodMoneda") = detFormaPago.Rows.Item(Fila).Item("CodMoneda")
                    detCheque.Rows.Item(iFileNo - 1).Item("Cotizacion1") = detFormaPago.Rows.Item(Fila).Item("Cotizacion1")
                    detCheque.Rows.Item(iFileNo - 1).Item("Cotizacion2") = detFormaPago.Rows.Item(Fila).Item("Cotizacion2")
                    detCheque.Rows.Item(iFileNo - 1).Item("Importe") = detFormaPago.Rows.Item(Fila).Item("Importe")
                    detCheque.Rows.Item(iFileNo - 1).Item("ImpRecibo") = detFormaPago.Rows.Item(Fila).Item("ImpRecibo")
                    detCheque.Rows.Item(iFileNo - 1).Item("Vencimiento") = detFormaPago.Rows.Item(Fila).Item("Vencimiento")
                    detCheque.Rows.Item(iFileNo - 1).Item("Beneficiario") = detFormaPago.Rows.Item(Fila).Item("Beneficiario")
                    ' The source column is CodTipoPago, stored under the name CodTipoFP in the
                    ' cheque table.
                    detCheque.Rows.Item(iFileNo - 1).Item("CodTipoFP") = detFormaPago.Rows.Item(Fila).Item("CodTipoPago")

                    TotalCheque = TotalCheque + detCheque.Rows.Item(iFileNo - 1).Item("ImpRecibo")


                ' Rows with TipoPago "2" are copied exactly like "CHE" rows, into the same cheque
                ' table.
                Case "2"
                    If myDataSet.Tables.Contains("detCheque") = False Then
                        myDataSet.Tables.Add(detCheque)
                    End If
                    iFileNo = detCheque.Rows.Count + 1
                    filaE = detCheque.NewRow
                    filaE.Item("Lin") = iFileNo
                    detCheque.Rows.Add(filaE)

                    detCheque.Rows.Item(iFileNo - 1).Item("NumBanco") = detFormaPago.Rows.Item(Fila).Item("NumBanco")
                    detCheque.Rows.Item(iFileNo - 1).Item("CodBanco") = detFormaPago.Rows.Item(Fila).Item("CodBanco")
                    detCheque.Rows.Item(iFileNo - 1).Item("DesBanco") = detFormaPago.Rows.Item(Fila).Item("DesBanco")
                    detCheque.Rows.Item(iFileNo - 1).Item("NumeroCheque") = detFormaPago.Rows.Item(Fila).Item("NumeroCheque")
                    detCheque.Rows.Item(iFileNo - 1).Item("Moneda") = detFormaPago.Rows.Item(Fila).Item("Moneda")
                    detCheque.Rows.Item(iFileNo - 1).Item("CodMoneda") = detFormaPago.Rows.Item(Fila).Item("CodMoneda")
                    detCheque.Rows.Item(iFileNo - 1).Item("Cotizacion1") = detFormaPago.Rows.Item(Fila).Item("Cotizacion1")
                    detCheque.Rows.Item(iFileNo - 1).Item("Cotizacion2") = detFormaPago.Rows.Item(Fila).Item("Cotizacion2")
                    detCheque.Rows.Item(iFileNo - 1).Item("Importe") = detFormaPago.Rows.Item(Fila).Item("Importe")
                    detCheque.Rows.Item(iFileNo - 1).Item("ImpRecibo") = detFormaPago.Rows.Item(Fila).Item("ImpRecibo")
                    detCheque.Rows.Item(iFileNo - 1).Item("Vencimiento") = detFormaPago.Rows.Item(Fila).Item("Vencimiento")
                    detCheque.Rows.Item(iFileNo - 1).Item("Beneficiario") = detFormaPago.Rows.Item(Fila).Item("Beneficiario")
                    detCheque.Rows.Item(iFileNo - 1).Item("CodTipoFP") = detFormaPago.Rows.Item(Fila).Item("CodTipoPago")

                    TotalCheque = TotalCheque + detCheque.Rows.Item(iFileNo - 1).Item("ImpRecibo")
                ' Credit-note rows go to detNCredito with document type and number instead of bank
                ' data, and they do not add to TotalCheque.
                Case "3"
                    If myDataSet.Tables.Contains("detNCredito") = False Then
                        myDataSet.Tables.Add(detNCredito)
                    End If
                    iFileNo = detNCredito.Rows.Count + 1
                    filaE = detNCredito.NewRow
                    filaE.Item("Lin") = iFileNo
                    detNCredito.Rows.Add(filaE)

                    detNCredito.Rows.Item(iFileNo - 1).Item("TipCom") = detFormaPago.Rows.Item(Fila).Item("TipCom")
                    detNCredito.Rows.Item(iFileNo - 1).Item("CodTipCom") = detFormaPago.Rows.Item(Fila).Item("CodTipCom")
                    detNCredito.Rows.Item(iFileNo - 1).Item("NroCredito") = detFormaPago.Rows.Item(Fila).Item("NroCredito")
                    detNCredito.Rows.Item(iFileNo - 1).Item("Moneda") = detFormaPago.Rows.Item(Fila).Item("Moneda")
                    detNCredito.Rows.Item(iFileNo - 1).Item("CodMoneda") = detFormaPago.Rows.Item(Fila).Item("CodMoneda")
                    detNCredito.Rows.Item(iFileNo - 1).Item("Cotizacion1") = detFormaPago.Rows.Item(Fila).Item("Cotizacion1")
                    detNCredito.Rows.Item(iFileNo - 1).Item("Cotizacion2") = detFormaPago.Rows.Item(Fila).Item("Cotizacion2")
                    detNCredito.Rows.Item(iFileNo - 1).Item("Importe") = detFormaPago.Rows.Item(Fila).Item("Importe")
                    detNCredito.Rows.Item(iFileNo - 1).Item("ImpRecibo") = detFormaPago.Rows.Item(Fila).Item("ImpRecibo")
                    detNCredito.Rows.Item(iFileNo - 1).Item("CodTipoFP") = detFormaPago.Rows.Item(Fila).Item("CodTipoPago")
            End Select
        Next
        ' MakeStyleCheque runs only after all rows have been copied.
        MakeStyleCheque()
        ' The difference is the collected total minus the amount typed in TxtMoneda1. For example,
        ' 1500 collected against 1200 gives 300, and a shortfall gives a negative value. A
        ' TxtMoneda1 text that cannot convert to Double makes CType throw here.
        TotalDiferencia = TotalCobrado - CType(TxtMoneda1.Text, Double)
        TxtMoneda7.TextoText(TotalCobrado)
        TxtMoneda8.TextoText(TotalDiferencia)
    End Sub
    ''' <summary>
    ''' A click reads the first-column value of the hit row into LineaFP, highlights that row and
    ''' lets CargarLineaFP load it. The empty Catch swallows any error, so a click that does not
    ''' land on a usable row simply does nothing.
    ''' </summary>
    Private Sub dgformas_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles dgformas.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitInfo As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)
            LineaFP = dgformas(myHitInfo.Row, 0)
            dgformas.Select(myHitInfo.Row)
            CargarLineaFP()
        Catch
        Finally
        End Try

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 And Me.cmdGrabar.Enabled Then
            ' This local DataSet hides the form-level myDataSet, so the lookup binding below never
            ' touches the tables filled by TotalFP.
            Dim myDataSet As New DataSet

            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL",
                          "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Old bindings are cleared first, because adding a second Text binding to the same
            ' control would throw.
            TextBox2.DataBindings.Clear()
            myDataSet.Dispose()
            myDataSet.Clear()
            ' Campo_clave_tablas is read after Buscar_Tabla returns. A value of 0 skips the
            ' rebinding, leaving the field unbound and Label9 unchanged.
            If Campo_clave_tablas <> 0 Then

                myDataSet = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(Campo_clave_tablas), EmpCodigo)
                ' The field shows column NUMCODIGO of the table named Table in the returned set.
                TextBox2.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCODIGO"))

                Label9.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(Campo_clave_tablas), EmpCodigo)
            End If
            ' Marking the key handled keeps '*' out of the text.
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down walk the same field chain as Enter, backward to TxtMoneda1 and forward to
    ''' TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Up Then
            TxtMoneda1.Focus()
        End If
        If e.KeyCode = Keys.Down Then
            TextBox3.Focus()
        End If
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The validation result from sentFuncion, given cmdGrabar, the field and Label9, is shown
        ' through Mensaje.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label9, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 And Me.cmdGrabar.Enabled Then
            Dim myDataSet As New DataSet

            ' The supplier lookup shows the name as trimmed surname and first name joined by a
            ' comma, and passes RUC as an extra column.
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+','+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR",
                          "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")
            TextBox3.DataBindings.Clear()
            myDataSet.Dispose()
            myDataSet.Clear()
            If Campo_clave_tablas <> 0 Then

                myDataSet = sentFuncion.DsRecorrerTabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", Val(Campo_clave_tablas), EmpCodigo)
                TextBox3.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCODIGO"))

                Label10.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+','+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Val(Campo_clave_tablas), EmpCodigo)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox2.Focus()
        End If
        If e.KeyCode = Keys.Down Then
            TextBox4.Focus()
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Here the name for Label10 is joined with a space rather than the comma used by the '*'
        ' lookup. An empty field is always reported and focus is sent back to it.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label10, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo))
        If TextBox3.Text.Trim = "" Then
            Mensaje("Ingrese un Proveedor")
            TextBox3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Date field filter: only digits, '/', backspace, Enter and '*' pass. Anything else is mapped
    ''' to 0 and swallowed below.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim StrChar As Object
        StrChar = "0123456789/" & Chr(8) & Chr(13) & Chr(42)
        If InStr(StrChar, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
            ' '*' replaces the text with today's date in the current short date format and is not
            ' typed itself.
            If KeyAscii = 42 Then
                TextBox9.Text = Now.ToShortDateString
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Voucher number filter: digits, backspace, Enter and '*' pass, and all other characters are
    ''' swallowed.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim StrChar As Object
        StrChar = "0123456789" & Chr(8) & Chr(13) & Chr(42)
        If InStr(StrChar, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox4.Focus()
        End If
        If e.KeyCode = Keys.Down Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The check depends on cmdGrabar. While it is enabled, a number that already exists for the
    ''' supplier and voucher type is reported and loaded. Otherwise the number is used to find and
    ''' load an existing payment.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox5.Text.Length = 0 Then
                Mensaje("El Numero del Comprobante no puede quedar en blanco")
                Exit Sub
            End If
            If TextBox4.Text.Length = 0 Then
                Mensaje("Ingrese el Tipo de comprobante")
                Exit Sub
            End If
            ' Extra conditions are put in front of the NUMCOMPROBANTE column name, so the match is
            ' limited to the supplier code in TextBox3.Tag and the voucher type code in
            ' TextBox4.Tag. Val turns a non-numeric Tag into 0.
            Dim prox As Long = sentFuncion.Validar_Tabla("CODPAGANZAS", "PAGANZAS", "CODPROVEEDOR = " & Val(TextBox3.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox4.Tag) & " AND NUMCOMPROBANTE", TextBox5.Text, EmpCodigo)
            ' The found key is kept in Tag, and 0 means no matching payment.
            TextBox5.Tag = prox
            If prox = 0 Then
                Me.Mensaje("Codigo Nuevo!!!")
            Else
                ' The existing payment is loaded only when the button caption is "&Grabar": its
                ' key goes to TextBox1 and EncontrarPago fills the form from it.
                If Me.cmdGrabar.Text = "&Grabar" Then
                    Me.TextBox1.Text = prox
                    If Me.cmdGrabar.Enabled Then
                        Me.Mensaje("Comprobante ya Existe..!!!")
                    End If
                    EncontrarPago(TextBox1.Text)
                End If
            End If
        Else
            ' In browse mode an empty number is accepted without any message.
            If TextBox5.Text.Length > 0 Then
                If TextBox4.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox4.Focus()
                    Exit Sub
                End If
                TextBox5.Text = TextBox5.Text.ToUpper
                ' Browse mode leaves out the supplier condition and matches only voucher type and
                ' number, so a number registered under any supplier can be found.
                Dim prox As Long = sentFuncion.Validar_Tabla("CODPAGANZAS", "PAGANZAS", "CODCOMPROBANTE = " & Val(TextBox4.Tag) & " AND NUMCOMPROBANTE", TextBox5.Text, EmpCodigo)
                TextBox5.Tag = prox
                If prox = 0 Then
                    Me.Mensaje("Comprobante no Existe!!!")
                Else
                    TextBox1.Text = prox
                    EncontrarPago(TextBox1.Text)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' A blank date is accepted. A non-date only shows a message and does not hold focus here.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim <> "" Then
            If IsDate(TextBox9.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves on to TxtMoneda25, and '*' opens the currency lookup in the same way as the
    ''' branch and supplier fields.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda25.Focus()
        End If
        If KeyAscii = 42 And Me.cmdGrabar.Enabled Then
            Dim myDataSet As New DataSet

            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA",
                          "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            TextBox6.DataBindings.Clear()
            myDataSet.Dispose()
            myDataSet.Clear()
            If Campo_clave_tablas <> 0 Then

                myDataSet = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), EmpCodigo)
                TextBox6.DataBindings.Add(New Binding("Text", myDataSet, "Table.NUMCODIGO"))

                Label12.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), EmpCodigo)
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up returns to the date field and Down moves on to TxtMoneda25.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Up Then
            TextBox9.Focus()
        End If
        If e.KeyCode = Keys.Down Then
            TxtMoneda25.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Resolves the typed currency code to its key in Tag, then relabels the amount captions with
    ''' the currency symbol; for example, a symbol "$" gives "Importe  $" and "Total  $". Label12 is
    ''' cleared first, so an unknown code leaves it blank.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        TextBox6.Text = TextBox6.Text.ToUpper

        Label12.Text = ""
        Dim prox As Long = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        TextBox6.Tag = prox
        If prox = 0 Then
            Me.Mensaje("Codigo no existe...Verifique!!!")
        Else
            Dim TextoMonedaRecibo As String
            TextoMonedaRecibo = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            ' SimboloMonedaRecibo is a form-level field, so the symbol stays available to other
            ' members after validation.
            SimboloMonedaRecibo = sentFuncion.Descripcion_Tabla("SIMBOLO", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            Label12.Text = TextoMonedaRecibo
            Label59.Text = "Cotización1 " & SimboloMonedaRecibo
            Label25.Text = "Importe  " & SimboloMonedaRecibo
            label30.Text = "Total  " & SimboloMonedaRecibo
            Label14.Text = "Diferencia  " & SimboloMonedaRecibo
            ' MonedaCotizacionRecibo runs after the symbol is set. cantdecimalRecibo then takes
            ' the decimal count for the currency key just stored in Tag.
            MonedaCotizacionRecibo()
            cantdecimalRecibo = CType(DecimalMoneda(CLng(TextBox6.Tag)), Integer)
        End If
    End Sub
End Class
