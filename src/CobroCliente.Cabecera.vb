Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports StockFunciones.BD

Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form

#Region "Datagrid de Formas de Pago"

    ''' <summary>
    ''' Clicking a row of the payment-method grid selects that line: the hit test turns the mouse
    ''' position into a row index, and the value in column 0 of that row becomes LineaFP before
    ''' CargarLineaFP loads it into the editing controls.
    ''' </summary>
    Private Sub dgformas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgformas.MouseUp
        Try
            Dim myGrid As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo
            ' HitTest reports the row under the pointer. A click outside any data row gives a row
            ' of -1, and the Item call below then throws; the empty Catch swallows that, so such
            ' clicks do nothing.
            myHitTestInfo = myGrid.HitTest(e.X, e.Y)
            ' Column 0 of the grid row holds the payment-line number that CargarLineaFP uses to
            ' find the line to load.
            LineaFP = dgformas.Item(myHitTestInfo.Row, 0)
            dgformas.Select(myHitTestInfo.Row)
            CargarLineaFP()

        Catch ex As Exception

        Finally

        End Try
    End Sub




#End Region


    ''' <summary>
    ''' Branch field. Enter moves to the client field, and '*' opens a lookup picker, but only while
    ''' cmdGrabar is enabled, so the picker is available only when a receipt can be saved.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)


        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

        ' Pattern shared by the '*' handlers of this form: buscar_tabla shows a picker over the
        ' table (description, key and number columns) and leaves the chosen key in
        ' campo_clave_tablas. DsRecorrerTabla then fetches that row's visible number, and the box
        ' is bound to it so the chosen number appears as its text.
        If KeyAscii = 42 And cmdGrabar.Enabled Then
            Dim DsCampos As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' Existing bindings are cleared first because Windows Forms does not allow a second
            ' binding to the same Text property; a repeated '*' would throw without this.
            TextBox2.DataBindings.Clear()
            DsCampos.Dispose()
            DsCampos.Clear()
            DsCampos = DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Val(campo_clave_tablas), EmpCodigo)
            ' The binding pushes the fetched number into Text. The Trim on the next line drops the
            ' padding of a fixed-width column, and e.Handled keeps the '*' itself out of the box.
            TextBox2.DataBindings.Add(New Binding("Text", DsCampos, "Table.NUMCODIGO"))
            TextBox2.Text = TextBox2.Text.Trim
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Arrow keys move along the same field order as Enter: Down goes to the client field and Up
    ''' goes back to the collector field.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox3.Focus()

            Case Keys.Up
                TextBox10.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' On leaving the branch field, the typed number is upper-cased and resolved to the table's
    ''' internal code. The Validated handlers for client, currency, collector and voucher type
    ''' follow the same scheme.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        TextBox2.Text = TextBox2.Text.ToUpper
        Label9.Text = ""
        Dim Cretornado As Long
        ' Validar_Tabla looks up CODSUCURSAL where NUMSUCURSAL matches the text within company
        ' EmpCodigo. A result of 0 is treated as "not found".
        Cretornado = Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
        ' The internal code is kept in Tag, so other code can use the key without looking it up
        ' again. It is written even when it is 0, so a bad entry leaves Tag at 0 rather than at
        ' the previous code.
        TextBox2.Tag = Cretornado
        If Cretornado = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            ' Focus is sent back to the field so the user corrects the number before going on.
            TextBox2.Focus()
        Else
            Dim vendedor As String
            vendedor = Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            Label9.Text = vendedor
        End If
    End Sub

    ''' <summary>
    ''' Client field. It follows the same Enter and '*' scheme as the branch field; its picker shows
    ''' the client as surname and first name joined by a comma.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If

        If KeyAscii = 42 And cmdGrabar.Enabled Then
            Dim DsCampos As New DataSet
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+','+RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            TextBox3.DataBindings.Clear()
            DsCampos.Dispose()
            DsCampos.Clear()
            DsCampos = DsRecorrerTabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", Val(campo_clave_tablas), EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", DsCampos, "Table.NUMCODIGO"))
            TextBox3.Text = TextBox3.Text.Trim
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                TextBox4.Focus()

            Case Keys.Up
                TextBox2.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Resolving the client also fills in the collector: the client's CODCOBRADOR goes into
    ''' TextBox10.Tag, and that code is turned back into the collector's visible number for
    ''' TextBox10.Text.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        TextBox3.Text = TextBox3.Text.ToUpper
        Label10.Text = ""
        Dim Cretornado As Long
        Cretornado = Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
        TextBox3.Tag = Cretornado

        If Cretornado = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox3.Focus()
        Else
            Dim CLIENTE As String
            ' The name shown in the label joins surname and first name with a space, while the
            ' picker in TextBox3_KeyPress uses a comma.
            CLIENTE = Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
            TextBox10.Tag = Validar_Tabla("CODCOBRADOR", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
            ' This lookup runs the other way round from the usual one. It is keyed by the internal
            ' CODCOBRADOR just stored in TextBox10.Tag and returns the visible NUMCOBRADOR.
            TextBox10.Text = Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", TextBox10.Tag, EmpCodigo)
            Label10.Text = CLIENTE

        End If
    End Sub

    ''' <summary>
    ''' Date-to field. Keys outside the permitted set are turned into 0 and swallowed, so only
    ''' digits, '/', Backspace (8), Enter (13) and '*' reach the box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim permitidos As Object

        permitidos = "0123456789/" & Chr(8) & Chr(13) & "*"

        ' InStr returns 0 when the character is not in the permitted list. For example, typing 'a'
        ' sets KeyAscii to 0, and the check at the end marks the key handled.
        If InStr((permitidos), Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox30.Focus()
            End If
            ' '*' fills in today's date from funFecha instead of being typed; e.Handled keeps the
            ' asterisk out of the text.
            If KeyAscii = 42 Then
                TextBox9.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Voucher-number field. It accepts only digits, Backspace, Enter and '*'. Enter moves on to
    ''' the date field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim permitidos As Object

        permitidos = "0123456789" & Chr(8) & Chr(13) & "*"

        If InStr((permitidos), Chr(KeyAscii)) = 0 Then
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
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' The voucher number works in two modes, chosen by whether cmdGrabar is enabled. When it is
    ''' enabled (entry mode), the number is required and checked for duplicates. When it is disabled
    ''' (browse mode), a typed number is looked up and its receipt is loaded.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim Cretornado, tmp As Long

        If cmdGrabar.Enabled Then
            ' In entry mode a blank number is rejected and focus returns here. Exit Sub skips the
            ' lookup, which needs both a type and a number.
            If TextBox5.Text.Length = 0 Then
                Mensaje("El Numero del Comprobante no puede quedar en blanco")
                TextBox5.Focus()
                Exit Sub
            End If
            ' A voucher number only identifies a receipt together with its type, so an empty type
            ' field sends the user back to TextBox4 first.
            If TextBox4.Text.Length = 0 Then
                Mensaje("Ingrese el Tipo de comprobante")
                TextBox4.Focus()
                Exit Sub
            Else
                TextBox5.Text = TextBox5.Text.ToUpper
                ' The third argument puts a condition on CODCOMPROBANTE in front of the
                ' NUMCOMPROBANTE column name. This limits the search to the voucher type whose
                ' code TextBox4_Validated stored in TextBox4.Tag, so that handler must have run
                ' first.
                Cretornado = Validar_Tabla("CODCOBRANZA", "COBRANZAS", "CODCOMPROBANTE = " & TextBox4.Tag & " AND NUMCOMPROBANTE ", TextBox5.Text, EmpCodigo)
                TextBox5.Tag = Cretornado
                ' A result of 0 means no receipt exists with this type and number, so entry
                ' continues as a new receipt.
                If Cretornado = 0 Then
                    Mensaje("Codigo Nuevo!!!")
                Else
                    ' An existing receipt is loaded only while the button reads "&Grabar". Its
                    ' CODCOBRANZA is put in TextBox1, and EncontrarCobro fills the form from it.
                    If cmdGrabar.Text = "&Grabar" Then
                        TextBox1.Text = Cretornado
                        If cmdGrabar.Enabled Then
                            Mensaje("Comprobante ya Existe..!!!")
                        End If
                        EncontrarCobro(TextBox1.Text)
                    End If
                End If
            End If
        Else
            ' In browse mode an empty number is allowed and nothing is looked up. A non-empty
            ' number is resolved the same way as in entry mode, and it is loaded when found.
            If TextBox5.Text.Length > 0 Then

                If TextBox4.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de comprobante")
                    TextBox4.Focus()
                    Exit Sub
                Else
                    TextBox5.Text = TextBox5.Text.ToUpper
                    tmp = Validar_Tabla("CODCOBRANZA", "COBRANZAS", "CODCOMPROBANTE = " & TextBox4.Tag & " AND NUMCOMPROBANTE", TextBox5.Text, EmpCodigo)
                    TextBox5.Tag = tmp
                    If tmp = 0 Then
                        Mensaje("Comprobante no Existe!!!")
                    Else
                        TextBox1.Text = tmp
                        EncontrarCobro(TextBox1.Text)
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty date is accepted. Any other text must pass IsDate, which parses it by the current
    ''' culture's date rules; otherwise focus returns to the field.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim <> "" Then
            If Not IsDate(TextBox9.Text) Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox9.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Currency field. Enter goes to TxtMoneda25, and '*' opens the MONEDA picker while cmdGrabar
    ''' is enabled.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim DsCampos As DataSet

        If KeyAscii = 13 Then
            TxtMoneda25.Focus()
        End If

        If KeyAscii = 42 And cmdGrabar.Enabled Then
            DsCampos = New DataSet
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
            TextBox6.DataBindings.Clear()
            DsCampos.Dispose()
            DsCampos.Clear()
            DsCampos = DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(campo_clave_tablas), EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", DsCampos, "Table.NUMCODIGO"))
            TextBox6.Text = TextBox6.Text.Trim
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()

            Case Keys.Down
                TxtMoneda25.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Resolving the currency also sets the receipt's currency state. This covers the symbol in
    ''' SimboloMonedaRecibo, the captions of three amount labels and the rate label, the
    ''' exchange-rate setup in MonedaCotizacionRecibo, and the decimal count in cantdecimalRecibo.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        TextBox6.Text = TextBox6.Text.ToUpper
        Label12.Text = ""
        Dim Cretornado As Long
        Cretornado = Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
        TextBox6.Tag = Cretornado
        If Cretornado = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox6.Focus()
        Else
            Dim rubro As String
            rubro = Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            ' The symbol must be fetched before the PonerSimbolo calls below, because they read
            ' SimboloMonedaRecibo.
            SimboloMonedaRecibo = Descripcion_Tabla("SIMBOLO", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo)
            Label12.Text = rubro
            Label59.Text = "Cotización1 " & SimboloMonedaRecibo
            PonerSimbolo(Label25)
            PonerSimbolo(label30)
            PonerSimbolo(Label14)
            MonedaCotizacionRecibo()

            ' DecimalMoneda is given the CODMONEDA stored in Tag a few lines above. The decimal
            ' count therefore belongs to the currency just validated.
            cantdecimalRecibo = DecimalMoneda(TextBox6.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Appends the current receipt currency symbol to a label's caption. The first call saves the
    ''' plain caption in the label's Tag. Every later call rebuilds the caption from that saved
    ''' text, so changing currency replaces the symbol instead of stacking it. For example, with
    ''' "Total" and symbol X the caption is "Total X"; switching to Y gives "Total Y", not "Total X
    ''' Y".
    ''' </summary>
    Private Sub PonerSimbolo(ByVal lbl As Label)
        If lbl.Tag Is Nothing Then lbl.Tag = lbl.Text
        lbl.Text = CStr(lbl.Tag) & " " & SimboloMonedaRecibo
    End Sub


    ''' <summary>
    ''' Collector field. Enter moves to TxtMoneda2, and '*' opens the COBRADOR picker while
    ''' cmdGrabar is enabled. TextBox3_Validated may already have filled this field from the client
    ''' record.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If

        If KeyAscii = 42 And cmdGrabar.Enabled Then
            Dim DsCampos As New DataSet
            buscar_tabla("COBRADOR", "DESCOBRADOR", "CODCOBRADOR", "NUMCOBRADOR")
            TextBox10.DataBindings.Clear()
            DsCampos.Dispose()
            DsCampos.Clear()
            DsCampos = DsRecorrerTabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", Val(campo_clave_tablas), EmpCodigo)
            TextBox10.DataBindings.Add(New Binding("Text", DsCampos, "Table.NUMCODIGO"))
            TextBox10.Text = TextBox10.Text.Trim
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Typing a collector by hand overrides the one taken from the client. Tag gets the typed
    ''' collector's internal code, or 0 if the number is not found.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        TextBox10.Text = TextBox10.Text.ToUpper
        Label16.Text = ""
        Dim Cretornado As Long
        Cretornado = Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox10.Text, EmpCodigo)
        TextBox10.Tag = Cretornado
        If Cretornado = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox10.Focus()
        Else
            Dim vendedor As String
            vendedor = Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox10.Text, EmpCodigo)
            Label16.Text = vendedor
        End If
    End Sub

    ''' <summary>
    ''' Voucher-type field. Enter moves to the voucher number, and '*' opens the TIPOCOMPROBANTE
    ''' picker while cmdGrabar is enabled.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim DsCampos As DataSet

        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If

        If KeyAscii = 42 And cmdGrabar.Enabled Then
            DsCampos = New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox4.DataBindings.Clear()
            DsCampos.Dispose()
            DsCampos.Clear()
            DsCampos = DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(campo_clave_tablas), EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", DsCampos, "Table.NUMCODIGO"))
            TextBox4.Text = TextBox4.Text.Trim
            e.Handled = True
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

    ''' <summary>
    ''' The CODCOMPROBANTE stored in Tag here is what TextBox5_Validated puts into its lookup
    ''' condition.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim des As String
        Dim Cretornado As Long
        ' An empty type only shows a warning. Focus is not forced back, and neither Tag nor
        ' Label11 is changed.
        If TextBox4.Text.Length = 0 Then
            Mensaje("Tipo de Comprobante no puede quedar blanco")
        Else
            TextBox4.Text = TextBox4.Text.ToUpper
            Label11.Text = ""
            Cretornado = Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
            TextBox4.Tag = Cretornado

            If Cretornado = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox4.Focus()
            Else

                des = Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox4.Text, EmpCodigo)
                Label11.Text = des
            End If
        End If
    End Sub


    ''' <summary>
    ''' The three amount and rate boxes chain with Enter: TxtMoneda25, then TxtMoneda26, then
    ''' TxtMoneda1, then the collector field.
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
            TextBox10.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter leaves the last rate box for the checked list.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            CheckedListBox1.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    '==========================================================
    'Valida Importe
    '==========================================================
    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated

        Dim nimporte As Decimal

        ' An empty or non-numeric amount stops here, before the conversion on the next statement
        ' could fail.
        If TxtMoneda4.Text.Length = 0 OrElse Not IsNumeric(TxtMoneda4.Text) Then
            Mensaje("Ingrese Importe")
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' Assigning the text to a Decimal converts it with the current culture's number format.
        nimporte = TxtMoneda4.Text
        ' Zero is rejected along with negatives, because the test is <= 0. The warning does not
        ' end the handler, so verificaformapago below runs for any numeric text.
        If nimporte <= 0 Then
            Mensaje("Importe no puede ser menor a cero")
            TxtMoneda4.Focus()
        End If

        verificaformapago()

    End Sub

    '===========================================================================
    ' Creacion de tabla de Detalles y Dataset para cargar la Forma de Pago
    ' TARJETA
    '===========================================================================
    Private Sub MakeTablaTarjeta()

        ' Builds a new, empty detTarjeta table for card payment lines and stores it in the
        ' form-level field. The order of the Add calls below, not the order of the declarations,
        ' decides column positions: Lin is first and CodTipoFP second.
        detTarjeta = New DataTable("detTarjeta")
        Dim Lin = New DataColumn("Lin", GetType(System.Int64))
        Dim DesTarjeta = New DataColumn("DesTarjeta", GetType(System.String))
        Dim NumTarjeta = New DataColumn("NumTarjeta", GetType(System.String))
        Dim CodTarjeta = New DataColumn("CodTarjeta", GetType(System.Int64))
        ' "NumTarjeta" and "Numerotarjeta" are separate columns that both hold text.
        Dim NumeroTarjeta = New DataColumn("Numerotarjeta", GetType(System.String))
        Dim CodMon = New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Mon = New DataColumn("Moneda", GetType(System.String))
        Dim Imp = New DataColumn("Importe", GetType(System.Decimal))
        Dim ImpRec = New DataColumn("ImpRecibo", GetType(System.Decimal))
        Dim Cot1 = New DataColumn("Cotizacion1", GetType(System.Decimal))
        Dim Cot2 = New DataColumn("Cotizacion2", GetType(System.Decimal))
        Dim CantDec = New DataColumn("CantidadDecimales", GetType(System.Int64))
        Dim Fp = New DataColumn("LineaFP", GetType(System.Int64))
        Dim TipoFP = New DataColumn("CodTipoFP", GetType(System.Int64))
        detTarjeta.Columns.Add(Lin)
        detTarjeta.Columns.Add(TipoFP)
        detTarjeta.Columns.Add(NumTarjeta)
        detTarjeta.Columns.Add(DesTarjeta)
        detTarjeta.Columns.Add(NumeroTarjeta)
        detTarjeta.Columns.Add(CodTarjeta)
        detTarjeta.Columns.Add(CodMon)
        detTarjeta.Columns.Add(Mon)
        detTarjeta.Columns.Add(Imp)
        detTarjeta.Columns.Add(ImpRec)
        detTarjeta.Columns.Add(Cot1)
        detTarjeta.Columns.Add(Cot2)
        detTarjeta.Columns.Add(CantDec)
        detTarjeta.Columns.Add(Fp)
    End Sub

    '===========================================================================
    ' Creacion de tabla de Detalles y Dataset para cargar la Forma de Pago
    ' CHEQUE
    '==========================================================================
    Private Sub MakeTablaCheque()

        ' Builds a new, empty detCheque table for check payment lines. Amounts and rates are
        ' Decimal, while the due date in Vencimiento is kept as a string, exactly as typed.
        detCheque = New DataTable("detCheque")
        Dim Lin = New DataColumn("Lin", GetType(System.Int64))
        Dim NumBan = New DataColumn("NumBanco", GetType(System.String))
        Dim DesBan = New DataColumn("DesBanco", GetType(System.String))
        Dim CodBanco = New DataColumn("CodBanco", GetType(System.Int64))
        Dim NumeroChe = New DataColumn("NumeroCheque", GetType(System.String))
        Dim CodMon = New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Mon = New DataColumn("Moneda", GetType(System.String))
        Dim Imp = New DataColumn("Importe", GetType(System.Decimal))
        Dim ImpRec = New DataColumn("ImpRecibo", GetType(System.Decimal))
        Dim Cot1 = New DataColumn("Cotizacion1", GetType(System.Decimal))
        Dim Cot2 = New DataColumn("Cotizacion2", GetType(System.Decimal))
        Dim CantDec = New DataColumn("CantidadDecimales", GetType(System.Int64))
        Dim Venc = New DataColumn("Vencimiento", GetType(System.String))
        Dim [Lib] = New DataColumn("Librador", GetType(System.String))
        Dim Fp = New DataColumn("LineaFP", GetType(System.Int64))
        Dim TipoFP = New DataColumn("CodTipoFP", GetType(System.Int64))
        ' Column order follows these Add calls. CargarLineaChe reads the columns by name, so their
        ' positions do not affect it.
        detCheque.Columns.Add(Lin)
        detCheque.Columns.Add(TipoFP)
        detCheque.Columns.Add(NumBan)
        detCheque.Columns.Add(DesBan)
        detCheque.Columns.Add(NumeroChe)
        detCheque.Columns.Add(CodBanco)
        detCheque.Columns.Add(CodMon)
        detCheque.Columns.Add(Mon)
        detCheque.Columns.Add(Imp)
        detCheque.Columns.Add(ImpRec)
        detCheque.Columns.Add(Cot1)
        detCheque.Columns.Add(Cot2)
        detCheque.Columns.Add(CantDec)
        detCheque.Columns.Add(Venc)
        detCheque.Columns.Add([Lib])
        detCheque.Columns.Add(Fp)
    End Sub
    '=========================================================================================
    '' Creacion de los Style  que se usan cuando se agregan elementos a la tabla de CHEQUE
    Private Sub MakeStyleCheque()
        ' Only seven of the sixteen detCheque columns get a column style: line, bank number, bank
        ' name, check number, amount, due date and drawer. The codes, currency, rates, decimals
        ' and payment-line link stay in the table but are not shown.
        Dim TextCol As DataGridTextBoxColumn
        Dim Ts1 As New DataGridTableStyle
        Ts1.MappingName = "detcheque"
        Ts1.AlternatingBackColor = Color.LightGray
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Lin"
        TextCol.Width = 20
        Ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NumBanco"
        TextCol.Width = 60
        Ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "DesBanco"
        TextCol.Width = 90
        Ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "NumeroCheque"
        TextCol.Width = 90
        Ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Importe"
        TextCol.Width = 90
        Ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Vencimiento"
        TextCol.Width = 60
        Ts1.GridColumnStyles.Add(TextCol)
        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Librador"
        TextCol.Width = 200
        Ts1.GridColumnStyles.Add(TextCol)


        Ts1.SelectionBackColor = Color.PaleGreen
        ' The check grid is read-only, so check lines can only be changed through the entry boxes
        ' that CargarLineaChe fills.
        DgCheque.ReadOnly = True
        ' Clearing first lets this method run again. Without it, the grid would receive a second
        ' style with the same mapping name, and the styles collection rejects that.
        DgCheque.TableStyles.Clear()
        DgCheque.TableStyles.Add(Ts1)
    End Sub
    '===========================================================================
    ' Actualizacion el Dataset que se usa cuando se agregan elementos a la tabla
    '  CHEQUE
    '===========================================================================
    Private Sub MakeDatasetCheque()
        ' A DataTable can belong to only one DataSet, and a second Add of the same table throws.
        ' The Contains check lets Agregarche run more than once.
        If myDataSet.Tables.Contains("detCheque") = False Then
            myDataSet.Tables.Add(detCheque)
        End If
    End Sub
    '=============================================================================
    ' Configuracion de datos del Control de Entradas  [ AGREGAR CHEQUE ]
    '=============================================================================
    Private Sub AceptaChe()
        ' After a check line is accepted, the grid is rebound, the total is recomputed, and focus
        ' returns to the bank-number box for the next check.
        Agregarche()
        TotalChe()
        TextBox7.Focus()
    End Sub

    ''' <summary>
    ''' The table is attached to myDataSet before the styles are set and the grid is bound, so the
    ''' grid binds to the table as a member of that DataSet. MakeTablaCheque must have created
    ''' detCheque before this runs.
    ''' </summary>
    Public Sub Agregarche()
        MakeDatasetCheque()
        MakeStyleCheque()
        DgCheque.DataSource = myDataSet.tables("detCheque")
    End Sub

    Public Sub AgregarNuevaChe()
        limpiarChe()
        TextBox7.Focus()
    End Sub

    ''' <summary>
    ''' Empties the check entry boxes and makes them and their labels visible, ready for a new
    ''' check.
    ''' </summary>
    Private Sub limpiarChe()
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox11.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox7.Visible = True
        TextBox8.Visible = True
        TextBox11.Visible = True
        TextBox13.Visible = True
        TextBox14.Visible = True
        Label60.Visible = True
        Label61.Visible = True
        Label63.Visible = True
        Label64.Visible = True
        TextBox7.Focus()
    End Sub


    Public Sub CargarLineaChe()
        TextBox7.Text = detCheque.Rows(LineaChe - 1).Item("NumBanco")
        TextBox7.Tag = detCheque.Rows(LineaChe - 1).Item("CodBanco")
        TextBox8.Text = detCheque.Rows(LineaChe - 1).Item("DesBanco")
        TextBox11.Text = detCheque.Rows(LineaChe - 1).Item("NumeroCheque")
        TextBox13.Text = detCheque.Rows(LineaChe - 1).Item("Vencimiento")
        TextBox14.Text = detCheque.Rows(LineaChe - 1).Item("Librador")
        TextBox7.Focus()
        ' EstadoChe is set to 2 once an existing line has been loaded into the boxes.
        EstadoChe = 2
    End Sub
    Private Sub TotalChe()
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

End Class
