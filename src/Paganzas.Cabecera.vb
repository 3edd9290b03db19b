' Handles the header fields and the payment-method lines of a supplier payment entry form:
' keyboard movement between fields, lookups opened with '*', checks made when a field is left, and
' the totalling of payment lines. Enter moves focus along a fixed chain: TextBox2, TextBox3,
' TextBox4, TextBox5, TextBox9, TextBox6, TxtMoneda25, TxtMoneda26, TxtMoneda1, TxtMoneda2,
' CheckedListBox1. The Up and Down arrows step back and forward along the first part of that
' chain. A lookup stores the chosen row's key in the control's Tag and its visible number in Text,
' and later checks read those Tags. For example, the duplicate check on TextBox5 uses TextBox3.Tag
' and TextBox4.Tag. Most lookups and checks run only while cmdGrabar is enabled.
Imports Funcion.Funcion
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataGrid

Partial Public Class Paganzas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every detFormaPago row adds its ImpRecibo to totales. Rows whose TipoPago is "CHE" or "2"
    ''' are also copied into detCheque, and their ImpRecibo is added to montopago. The results are
    ''' written to TxtMoneda7 (totales), TxtMoneda8 (vuelto) and TxtMoneda10 (montopago).
    ''' </summary>
    Private Sub TotalFP()
        ' Runs before the loop, so whatever rows detCheque holds afterward are the base that new
        ' line numbers continue from.
        MakeTablaCheque()

        Dim sec As Integer
        Dim totales, montopago, importe, vuelto, total As Decimal
        totales = 0
        montopago = 0
        importe = 0
        Dim fila As DataRow
        Dim lcontlinea As Integer
        ' An empty detFormaPago skips the loop, so totales and montopago both stay zero.
        For sec = 0 To (detFormaPago.Rows.Count - 1)
            ' Added for every row, whatever its payment type.
            totales = totales + detFormaPago.Rows(sec).Item("ImpRecibo")

            ' The "CHE" branch and the "2" branch do the same copy.
            Select Case detFormaPago.Rows(sec).Item("TipoPago")
                Case "CHE"

                    ' Attaches detCheque to myDataSet only if no table of that name is there yet,
                    ' so later passes do not add it twice. The grid binding below looks the table
                    ' up by this name.
                    If myDataSet.Tables.Contains("detCheque") = False Then
                        myDataSet.tables.Add(detCheque)
                    End If

                    ' Lin is 1-based and the row is then addressed at index Lin-1. For example,
                    ' with 2 rows already present, the new row gets Lin 3 and is filled through
                    ' Rows(2). This depends on Rows.Add appending at the end.
                    lcontlinea = detCheque.Rows.Count + 1
                    fila = detCheque.NewRow
                    fila("Lin") = lcontlinea
                    detCheque.Rows.Add(fila)

                    detCheque.Rows(lcontlinea - 1)("NumBanco") = detFormaPago.Rows(sec)("NumBanco")
                    detCheque.Rows(lcontlinea - 1)("CodBanco") = detFormaPago.Rows(sec)("CodBanco")
                    detCheque.Rows(lcontlinea - 1)("DesBanco") = detFormaPago.Rows(sec)("DesBanco")
                    detCheque.Rows(lcontlinea - 1)("NumeroCheque") = detFormaPago.Rows(sec)("NumeroCheque")

                    detCheque.Rows(lcontlinea - 1)("Moneda") = detFormaPago.Rows(sec)("Moneda")
                    detCheque.Rows(lcontlinea - 1)("CodMoneda") = detFormaPago.Rows(sec)("CodMoneda")
                    detCheque.Rows(lcontlinea - 1)("Cotizacion1") = detFormaPago.Rows(sec)("Cotizacion1")
                    detCheque.Rows(lcontlinea - 1)("Cotizacion2") = detFormaPago.Rows(sec)("Cotizacion2")

                    detCheque.Rows(lcontlinea - 1)("Importe") = detFormaPago.Rows(sec)("Importe")
                    detCheque.Rows(lcontlinea - 1)("ImpRecibo") = detFormaPago.Rows(sec)("ImpRecibo")
                    detCheque.Rows(lcontlinea - 1)("Vencimiento") = detFormaPago.Rows(sec)("Vencimiento")
                    detCheque.Rows(lcontlinea - 1)("Beneficiario") = detFormaPago.Rows(sec)("Beneficiario")
                    ' The source column CodTipoPago is stored under the name CodTipoFP.
                    detCheque.Rows(lcontlinea - 1)("CodTipoFP") = detFormaPago.Rows(sec)("CodTipoPago")

                    ' Reads back the value copied just above, so montopago sums only cheque-type
                    ' lines.
                    montopago = montopago + detCheque.Rows(lcontlinea - 1)("ImpRecibo")

                Case "2"


                    If myDataSet.Tables.Contains("detCheque") = False Then
                        myDataSet.tables.Add(detCheque)
                    End If

                    ' Same 1-based numbering as the "CHE" branch. Both branches share one
                    ' numbering sequence in detCheque.
                    lcontlinea = detCheque.Rows.Count + 1
                    fila = detCheque.NewRow
                    fila("Lin") = lcontlinea
                    detCheque.Rows.Add(fila)

                    detCheque.Rows(lcontlinea - 1)("NumBanco") = detFormaPago.Rows(sec)("NumBanco")
                    detCheque.Rows(lcontlinea - 1)("CodBanco") = detFormaPago.Rows(sec)("CodBanco")
                    detCheque.Rows(lcontlinea - 1)("DesBanco") = detFormaPago.Rows(sec)("DesBanco")
                    detCheque.Rows(lcontlinea - 1)("NumeroCheque") = detFormaPago.Rows(sec)("NumeroCheque")

                    detCheque.Rows(lcontlinea - 1)("Moneda") = detFormaPago.Rows(sec)("Moneda")
                    detCheque.Rows(lcontlinea - 1)("CodMoneda") = detFormaPago.Rows(sec)("CodMoneda")
                    detCheque.Rows(lcontlinea - 1)("Cotizacion1") = detFormaPago.Rows(sec)("Cotizacion1")
                    detCheque.Rows(lcontlinea - 1)("Cotizacion2") = detFormaPago.Rows(sec)("Cotizacion2")

                    detCheque.Rows(lcontlinea - 1)("Importe") = detFormaPago.Rows(sec)("Importe")
                    detCheque.Rows(lcontlinea - 1)("ImpRecibo") = detFormaPago.Rows(sec)("ImpRecibo")
                    detCheque.Rows(lcontlinea - 1)("Vencimiento") = detFormaPago.Rows(sec)("Vencimiento")
                    detCheque.Rows(lcontlinea - 1)("Beneficiario") = detFormaPago.Rows(sec)("Beneficiario")
                    detCheque.Rows(lcontlinea - 1)("CodTipoFP") = detFormaPago.Rows(sec)("CodTipoPago")

                    montopago = montopago + detCheque.Rows(lcontlinea - 1)("ImpRecibo")

                ' Other payment types count only toward totales and get no cheque line.
                Case Else

            End Select


        Next
        MakeStyleCheque()
        ' The grid is bound after the loop, so it shows every line appended in this pass.
        DgCheque.DataSource = myDataSet.tables("detCheque")
        ' TxtMoneda1 must hold a number. CType raises an exception on empty or non-numeric text
        ' before any total is displayed.
        importe = CType(TxtMoneda1.Text, Decimal)
        total = System.Decimal.Subtract(totales, montopago)
        importe = System.Decimal.Subtract(importe, total)
        vuelto = System.Decimal.Subtract(montopago, importe)
        vuelto = 0
        ' vuelto ends up as totales minus the amount in TxtMoneda1. For example, totales 1500 and
        ' TxtMoneda1 "1000" give 500, and an amount above the total gives a negative value.
        vuelto = (totales - TxtMoneda1.Text + vuelto)
        TxtMoneda7.TextoText(totales)

        TxtMoneda8.TextoText(vuelto)

        TxtMoneda10.TextoText(montopago)
    End Sub

    ''' <summary>
    ''' Finds the grid row under the mouse and stores that row's column 0 in LineaFP. It selects the
    ''' row, then calls CargarLineaFP. Any exception while reading or loading the line, such as from
    ''' a click that is not on a row, ends the handler without loading anything.
    ''' </summary>
    Private Sub dgformas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgformas.MouseUp


        Try
            Dim dg As DataGrid
            dg = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = dg.HitTest(e.X, e.Y)
            ' LineaFP is set before CargarLineaFP is called, so that call sees the clicked line.
            LineaFP = dgformas.Item(hti.Row, 0)
            dgformas.Select(hti.Row)

            CargarLineaFP()
        Catch ex As Exception
            Exit Sub
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox3. '*' opens the branch lookup, but only while cmdGrabar is enabled.
    ''' Buscar_Tabla leaves the selection in Campo_clave_tablas and Campo_numero_tablas.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 And Me.cmdGrabar.Enabled = True Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key means nothing was chosen, and the field is left as it was.
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label9.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(Campo_clave_tablas), EmpCodigo)
            End If
            ' Zeroing KeyAscii marks the key handled, so '*' is not typed into the box. Enter is
            ' not marked handled.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up goes back to TextBox51 and Down goes on to TextBox3, matching the Enter chain.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox51.Focus()

            Case Keys.Down
                TextBox3.Focus()

        End Select
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The shared validation routine gets the save button, the box, its label, and the table
        ' and column names. Whatever text it returns is shown through Mensaje.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label9, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Same pattern as TextBox2, applied to suppliers. The lookup window also lists the RUC column,
    ''' and the chosen key goes into TextBox3.Tag, which the receipt-number check later uses.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 And Me.cmdGrabar.Enabled = True Then

            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+','+RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                ' Here the description joins surname and first name with a comma, while the check
                ' on leaving the field uses a space. Label10's format therefore depends on which
                ' path last set it.
                Label10.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+','+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", _
                                                         Val(Campo_clave_tablas), EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                TextBox4.Focus()

        End Select
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label10, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo))

        ' After the shared check, edit mode also demands a supplier: an empty box shows a message
        ' and focus returns to it.
        If Me.cmdGrabar.Enabled = True Then
            If TextBox3.Text.Trim = "" Then
                Mensaje("Ingrese un Proveedor")
                TextBox3.Focus()
            End If
        Else

        End If
    End Sub
    ''' <summary>
    ''' Date field filter. Only digits, '/', Backspace (8), Enter (13) and '*' get through; any
    ''' other key is dropped. '*' replaces the text with today's short date in the current culture
    ''' and is not inserted itself.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim nombre_columnas_vector
        Dim existe_codigo
        nombre_columnas_vector = "0123456789/" & Chr(8) & Chr(13) & "*"
        ' InStr gives a 1-based position, or 0 when the character is absent. For example, 'a'
        ' gives 0 and is dropped, while '5' gives 6 and is kept.
        existe_codigo = InStr(nombre_columnas_vector, Chr(KeyAscii))

        If existe_codigo = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then           'Si se pulsa Enter
                TextBox6.Focus()
            End If
            If KeyAscii = 42 Then           'Si se pulsa *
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
    ''' Allows only digits, Backspace, Enter and '*'. Since '*' has no branch here, it passes the
    ''' filter and is typed as text. Enter moves on to TextBox9.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim nombre_columnas_vector
        Dim existe_codigo
        nombre_columnas_vector = "0123456789" & Chr(8) & Chr(13) & "*"
        existe_codigo = InStr(nombre_columnas_vector, Chr(KeyAscii))

        If existe_codigo = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then           'Si se pulsa Enter
                TextBox9.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Runs only in edit mode. It requires both a receipt number and a receipt type, then searches
    ''' PAGANZAS for the same supplier, type and number.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If Me.cmdGrabar.Enabled = True Then
            If TextBox5.Text.Length = 0 Then
                Mensaje("El Numero del Comprobante no puede quedar en blanco")
                TextBox5.Focus()
                Exit Sub
            End If
            If TextBox4.Text.Length = 0 Then
                Mensaje("Ingrese el Tipo de comprobante")
                TextBox4.Focus()
                Exit Sub
            Else
            End If
            Dim coddevo As Long


            ' The supplier and type keys come from the Tags set by their lookups. The condition
            ' string ends at NUMCOMPROBANTE, and the typed number is passed separately. The
            ' match's CODPAGANZAS is returned, or 0 when there is none.
            coddevo = sentFuncion.Validar_Tabla("CODPAGANZAS", "PAGANZAS", "CODPROVEEDOR =  " & Val(TextBox3.Tag) & _
                                                 " AND CODCOMPROBANTE = " & Val(TextBox4.Tag) & _
                                                 " AND NUMCOMPROBANTE ", TextBox5.Text.Trim, EmpCodigo)

            ' The result is kept in TextBox5.Tag even when it is 0.
            TextBox5.Tag = coddevo
            If coddevo = 0 Then
                Mensaje("Codigo Nuevo!!!")
            Else
                ' The existing record is loaded only when the button caption is "&Grabar": its
                ' code goes into TextBox1 and EncontrarPago loads that payment. With any other
                ' caption, only the Tag changes.
                If Me.cmdGrabar.Text = "&Grabar" Then
                    TextBox1.Text = coddevo
                    If Me.cmdGrabar.Enabled = True Then
                        Mensaje("Comprobante ya Existe..!!!")
                    End If

                    EncontrarPago(CLng(TextBox1.Text))
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty date is accepted. Other text must pass IsDate under the current culture, or a
    ''' message is shown and focus returns to the box.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If Not TextBox9.Text.Trim = "" Then
            If Not IsDate(TextBox9.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                Me.TextBox9.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Currency field. Enter moves to TxtMoneda25, and '*' opens the currency lookup while
    ''' cmdGrabar is enabled.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda25.Focus()
        End If
        If KeyAscii = 42 And Me.cmdGrabar.Enabled = True Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(Campo_clave_tablas), EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda25.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' In edit mode, turns the typed currency number into its key. A zero key means the currency is
    ''' unknown, so a message is shown and focus returns to the box.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If Me.cmdGrabar.Enabled = True Then
            Dim codmoneda As Long
            Dim desmoneda As String
            Label12.Text = ""
            codmoneda = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            ' The Tag is set before DecimalMoneda reads it below, so the decimal count matches the
            ' currency just checked.
            TextBox6.Tag = codmoneda
            If codmoneda = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox6.Focus()
            Else
                desmoneda = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                ' The symbol is kept in SimboloMonedaRecibo and appended to the amount captions
                ' set below. MonedaCotizacionRecibo is called only after the symbol is stored.
                SimboloMonedaRecibo = sentFuncion.Descripcion_Tabla("SIMBOLO", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
                Label12.Text = desmoneda
                Label59.Text = "Cotización1 " & SimboloMonedaRecibo
                Label25.Text = "Importe  " & SimboloMonedaRecibo
                label30.Text = "Total  " & SimboloMonedaRecibo
                Label14.Text = "Diferencia  " & SimboloMonedaRecibo
                MonedaCotizacionRecibo()
                cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Receipt-type field. The chosen key goes into TextBox4.Tag, which the duplicate check on
    ''' TextBox5 reads.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 And Me.cmdGrabar.Enabled = True Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label11.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(Campo_clave_tablas), EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                TextBox5.Focus()

        End Select
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox4, Label11, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Enter moves on along TxtMoneda25, TxtMoneda26, TxtMoneda1, TxtMoneda2 and CheckedListBox1.
    ''' All other keys reach the control unchanged.
    ''' </summary>
    Private Sub TxtMoneda25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda25.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda26.Focus()

        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda26.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            CheckedListBox1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs only in edit mode. An empty amount returns before the conversion, so CType never sees
    ''' empty text.
    ''' </summary>
    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled = True Then
            Dim repe As Decimal
            If TxtMoneda4.Text.Length = 0 Then
                Mensaje("Ingrese Importe")
                TxtMoneda4.Focus()
                Exit Sub
            Else

            End If
            repe = CType(TxtMoneda4.Text, Decimal)
            ' Zero is rejected as well as negative amounts. There is no Exit Sub here, so
            ' verificaformapago still runs after the message.
            If repe <= 0 Then
                Mensaje("Importe no puede ser menor a cero")
                TxtMoneda4.Focus()
            End If
            verificaformapago()
        End If

    End Sub

End Class
