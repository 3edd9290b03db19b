' Part of the Paganzas payment form that handles cheque entry and related receipt arithmetic.
' MakeTablaCheque builds the detCheque schema, MakeDatasetCheque registers it in myDataSet, and
' Agregarche binds it to DgCheque through the MakeStyleCheque layout. Key handlers chain the
' cheque fields with Enter (TextBox7, TextBox11, TextBox13, TextBox14, back to TextBox7), and use
' '*' to open Buscar_Tabla lookups whose result is read back from Campo_clave_tablas.
' verificaformapago and the Validated handlers decide which fields show, what they are prefilled
' with and where focus goes. SaldoRecibo recomputes the pending balance from detFormaPago, and
' MakeTableFacturas defines the detFactura schema.
Partial Public Class Paganzas
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    '********************Para los pagos**********************


    Private Sub MakeTablaCheque()

        ' Each call replaces detCheque with a new, empty table. MakeDatasetCheque adds a table to
        ' myDataSet only when none named "detCheque" is there yet.
        detCheque = New DataTable("detCheque")

        ' These column names are the keys that MakeStyleCheque maps and CargarLineaChe reads.
        ' Renaming one means changing those string literals too.
        Dim colLinea As New DataColumn("Lin", GetType(System.Int64))
        Dim colCodFormaPago As New DataColumn("CodTipoFP", GetType(System.Int64))


        Dim colNumBanco As New DataColumn("NumBanco", GetType(String))
        Dim colDesBanco As New DataColumn("DesBanco", GetType(String))
        Dim colCodBanco As New DataColumn("CodBanco", GetType(System.Int64))

        Dim colNumeroCheque As New DataColumn("NumeroCheque", GetType(String))
        Dim colMoneda As New DataColumn("Moneda", GetType(String))
        Dim colCodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))

        ' Importe and ImpRecibo are Decimal, as are the two rate columns below, so amounts keep
        ' exact fractional digits instead of Double rounding.
        Dim colImporte As New DataColumn("Importe", GetType(System.Decimal))
        Dim colImporteRecibo As New DataColumn("ImpRecibo", GetType(System.Decimal))

        Dim colCotizacion1 As New DataColumn("Cotizacion1", GetType(System.Decimal))
        Dim colCotizacion2 As New DataColumn("Cotizacion2", GetType(System.Decimal))
        Dim colCantDecimal As New DataColumn("CantidadDecimales", GetType(System.Int64))


        Dim colVencimiento As New DataColumn("Vencimiento", GetType(System.String))
        Dim colBeneficiario As New DataColumn("Beneficiario", GetType(System.String))

        Dim colLineaFP As New DataColumn("LineaFP", GetType(System.Int64))

        ' Columns are added in a different order than they are declared. The Add order fixes each
        ' column's index in the table, while the grid layout comes only from the table style.
        detCheque.Columns.Add(colLinea)
        detCheque.Columns.Add(colCodFormaPago)

        detCheque.Columns.Add(colNumBanco)
        detCheque.Columns.Add(colDesBanco)
        detCheque.Columns.Add(colNumeroCheque)
        detCheque.Columns.Add(colCodBanco)
        detCheque.Columns.Add(colCodMoneda)
        detCheque.Columns.Add(colMoneda)

        detCheque.Columns.Add(colImporte)
        detCheque.Columns.Add(colImporteRecibo)

        detCheque.Columns.Add(colCotizacion1)
        detCheque.Columns.Add(colCotizacion2)

        detCheque.Columns.Add(colCantDecimal)
        detCheque.Columns.Add(colVencimiento)
        detCheque.Columns.Add(colBeneficiario)
        detCheque.Columns.Add(colLineaFP)


    End Sub

    ''' <summary>
    ''' The style shows 7 of the table's 16 columns. The codes, currency, rates, decimal count,
    ''' ImpRecibo and LineaFP stay in the rows but are hidden from the user.
    ''' </summary>
    Private Sub MakeStyleCheque()
        Dim ttsDetalle As New DataGridTableStyle
        Dim tcsDet As DataGridTextBoxColumn
        ttsDetalle.MappingName = "detcheque"
        ttsDetalle.AlternatingBackColor = Color.LightGray

        tcsDet = New DataGridTextBoxColumn
        tcsDet.MappingName = "Lin"
        tcsDet.Width = 20
        ttsDetalle.GridColumnStyles.Add(tcsDet)

        tcsDet = New DataGridTextBoxColumn
        tcsDet.MappingName = "NumBanco"
        tcsDet.Width = 60
        ttsDetalle.GridColumnStyles.Add(tcsDet)

        tcsDet = New DataGridTextBoxColumn
        tcsDet.MappingName = "DesBanco"
        tcsDet.Width = 90
        ttsDetalle.GridColumnStyles.Add(tcsDet)

        tcsDet = New DataGridTextBoxColumn
        tcsDet.MappingName = "NumeroCheque"
        tcsDet.Width = 90
        ttsDetalle.GridColumnStyles.Add(tcsDet)

        tcsDet = New DataGridTextBoxColumn
        tcsDet.MappingName = "Importe"
        tcsDet.Width = 90
        ttsDetalle.GridColumnStyles.Add(tcsDet)

        tcsDet = New DataGridTextBoxColumn
        tcsDet.MappingName = "Vencimiento"
        tcsDet.Width = 60
        ttsDetalle.GridColumnStyles.Add(tcsDet)

        tcsDet = New DataGridTextBoxColumn
        tcsDet.MappingName = "Beneficiario"
        tcsDet.Width = 200
        ttsDetalle.GridColumnStyles.Add(tcsDet)

        ttsDetalle.SelectionBackColor = Color.PaleGreen
        ' The grid is read-only, so cheque data changes only through the text boxes and not by
        ' editing cells.
        DgCheque.ReadOnly = True
        ' Clearing first lets this run on every Agregarche call, because a styles collection
        ' rejects a second style with the same mapping name.
        DgCheque.TableStyles.Clear()
        DgCheque.TableStyles.Add(ttsDetalle)
    End Sub
    Private Sub MakeDatasetCheque()
        ' The check by name prevents adding the table twice; a DataTableCollection throws on a
        ' duplicate table name.
        If myDataSet.Tables.Contains("detCheque") = False Then
            myDataSet.Tables.add(detCheque)
        End If
    End Sub
    ''' <summary>
    ''' Binds the grid and then puts the cursor back on the bank number so the next cheque can be
    ''' typed.
    ''' </summary>
    Private Sub AceptaChe()


        Agregarche()
        TextBox7.Focus()

    End Sub
    ''' <summary>
    ''' Registration must come before binding, because the DataSource lookup by name would return
    ''' Nothing if the table were not yet in myDataSet.
    ''' </summary>
    Sub Agregarche()

        MakeDatasetCheque()
        MakeStyleCheque()

        DgCheque.DataSource = myDataSet.tables("detCheque")

    End Sub
    ''' <summary>
    ''' Prepares the fields for a new cheque by clearing them and returning focus to the bank
    ''' number.
    ''' </summary>
    Sub AgregarNuevaChe()
        limpiarChe()
        TextBox7.Focus()
    End Sub
    ''' <summary>
    ''' Clears and shows the five cheque fields and four labels. TextBox7.Tag and TextBox11.Tag keep
    ''' their previous codes until a new lookup or validation overwrites them.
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


    ''' <summary>
    ''' LineaChe is 1-based; for example, LineaChe = 3 reads Rows(2). EstadoChe = 2 marks that the
    ''' fields now hold an existing line being edited.
    ''' </summary>
    Sub CargarLineaChe()
        'Presenta en Pantalla el valor del Item
        TextBox7.Text = detCheque.Rows(LineaChe - 1)("NumBanco")

        ' The bank code goes to the Tag, not the Text, matching how TextBox7_Validated stores the
        ' resolved code.
        TextBox7.Tag = detCheque.Rows(LineaChe - 1)("CodBanco")
        TextBox8.Text = detCheque.Rows(LineaChe - 1)("DesBanco")
        TextBox11.Text = detCheque.Rows(LineaChe - 1)("NumeroCheque")
        TextBox13.Text = detCheque.Rows(LineaChe - 1)("Vencimiento")
        TextBox14.Text = detCheque.Rows(LineaChe - 1)("Beneficiario")
        TextBox7.Focus()
        EstadoChe = 2            'editando
    End Sub
    ''' <summary>
    ''' Branches on the trimmed payment-form code in TextBox51. "CHE" and "2" are handled
    ''' identically, and so are "EFE" and "1". Any other value changes nothing.
    ''' </summary>
    Private Sub verificaformapago()

        Dim CadenaFormaPago As String
        CadenaFormaPago = TextBox51.Text.Trim

        If CadenaFormaPago = "CHE" Then
            ' With EstadoFP = 2 the current cheque values are kept and only re-shown. Otherwise
            ' the fields are cleared and prefilled with today's date and Label10's text.
            If EstadoFP = 2 Then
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
            Else
                limpiarChe()
                TextBox7.Focus()

                ' The due date defaults to today in the short date format of the current culture,
                ' which TextBox13_Validated will accept with IsDate.
                TextBox13.Text = Now.ToShortDateString
                TextBox14.Text = Label10.Text
            End If
        Else
            ' Cash-like codes skip the cheque fields and move straight to cmdGrabar2.
            If CadenaFormaPago = "EFE" Then
                cmdGrabar2.Focus()
            Else
                If CadenaFormaPago = "2" Then
                    If EstadoFP = 2 Then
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
                    Else
                        limpiarChe()
                        TextBox7.Focus()

                        TextBox13.Text = Now.ToShortDateString
                        TextBox14.Text = Label10.Text
                    End If
                Else
                    If CadenaFormaPago = "1" Then
                        cmdGrabar2.Focus()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim dsCheque As DataSet

        ' Enter jumps from the bank number to the cheque number, skipping TextBox8, which
        ' TextBox7_Validated fills in. '*' (42) opens the bank lookup, and a NUL key is swallowed.
        Select Case KeyAscii
            Case 13
                TextBox11.Focus()
            Case 42
                dsCheque = New DataSet
                ' Buscar_Tabla is expected to leave the chosen bank key in Campo_clave_tablas,
                ' which the next call reads to load the matching row.
                Buscar_Tabla("BANCO", "DESBANCO", "CODBANCO", "NUMBANCO", "Buscar Banco", "", "", "", "", "", "", "", "", "", "", "", "")

                ' Existing bindings are removed first, because binding the Text property a second
                ' time throws.
                TextBox7.DataBindings.Clear()
                dsCheque.Dispose()
                dsCheque.Clear()
                dsCheque = sentFuncion.DsRecorrerTabla("NUMBANCO", "BANCO", "CODBANCO", Val(Campo_clave_tablas), EmpCodigo)

                ' The text box is bound to the NUMCODIGO column of the returned DataSet's "Table"
                ' table. e.Handled keeps the '*' itself from being typed.
                TextBox7.DataBindings.Add(New Binding("Text", dsCheque, "Table.NUMCODIGO"))
                TextBox7.Text = TextBox7.Text.Trim
                e.Handled = True

            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim Codigo As Long
        Dim Des As String

        ' The bank number is upper-cased before the lookup, and the old description is cleared so
        ' a failed lookup never leaves a stale bank name.
        TextBox7.Text = TextBox7.Text.ToUpper
        TextBox8.Text = ""

        If TextBox7.Text.Length > 0 Then
            ' Validar_Tabla returns 0 when no bank matches. That 0 is still stored in the Tag, and
            ' focus is sent back so the user must correct the number. An empty field skips the
            ' lookup and leaves the Tag as it was.
            Codigo = sentFuncion.Validar_Tabla("CODBANCO", "BANCO", "NUMBANCO", TextBox7.Text, EmpCodigo)
            TextBox7.Tag = Codigo
            If Codigo = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                Des = sentFuncion.Descripcion_Tabla("DESBANCO", "BANCO", "NUMBANCO", TextBox7.Text, EmpCodigo)
                TextBox8.Text = Des
            End If
        End If
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        '*****************Validaciones de Cheque
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If

        ' The cheque lookup works only while cmdGrabar is enabled. It lists debits for the
        ' supplier in TextBox3.Tag and the bank in TextBox7.Tag, excluding annulled ones. It also
        ' excludes any whose number and bank already appear in CHEQUEEMITIDO and any already
        ' linked in COMPRASCHEQUESEMITIDOS.
        If KeyAscii = 42 And Me.cmdGrabar.Enabled = True Then
            Buscar_Tabla("DEBITOS D INNER JOIN ORDENPAGOCHEQUE OPC ON D.CODDEBITO = OPC.CODDEBITO INNER JOIN ORDENPAGO OP ON OPC.NROORDEN = OP.NROORDEN", "RTRIM(D.NOMBREBENE)", "DISTINCT D.CODDEBITO", "D.NUMBOLETA", "Buscar Cheques", " OP.CODPROVEEDOR = " & Val(Me.TextBox3.Tag) & " AND D.CODBANCO = " & Val(TextBox7.Tag) & " AND D.ANULADO <> 1  AND (SELECT COUNT(NUMEROCHEQUE) FROM CHEQUEEMITIDO WHERE NUMEROCHEQUE = D.NUMBOLETA AND CODBANCO = D.CODBANCO) = 0 AND (SELECT COUNT(CODDEBITO) FROM COMPRASCHEQUESEMITIDOS WHERE CODDEBITO = D.CODDEBITO) = 0 AND D.CODEMPRESA =  ", "", "", "CONVERT(VARCHAR(10),D.FECHAVENCIMIENTO,103)", "Fecha de Vcto.", "", "", "", "", "", "", "")
            ' A zero key means nothing was chosen, so the fields keep their values. Otherwise the
            ' debit code goes to the Tag, and the due date is read as text in SQL Server style 103
            ' (dd/mm/yyyy).
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                TextBox13.Text = sentFuncion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHAVENCIMIENTO,103)", "DEBITOS", "CODDEBITO", Val(Campo_clave_tablas), EmpCodigo)
                TextBox14.Text = sentFuncion.Descripcion_Tabla("RTRIM(NOMBREBENE)", "DEBITOS", "CODDEBITO", Val(Campo_clave_tablas), EmpCodigo)
            End If
            ' Setting KeyAscii to 0 routes the '*' into the Handled branch below, so it is not
            ' typed. When cmdGrabar is disabled, '*' is typed as a normal character.
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        '*****************Validaciones de Cheque
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter moves on to the beneficiary, and a NUL key is swallowed.
        Select Case KeyAscii
            Case 13
                TextBox14.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        ' An empty due date is allowed. Only non-empty text must parse as a date, and if it does
        ' not, the user is warned and kept in the field.
        If TextBox13.Text.Trim <> "" Then
            If IsDate(TextBox13.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox13.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        '**************Validaciones de Cheque
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter wraps back to the bank number, closing the field cycle.
        Select Case KeyAscii
            Case 13
                TextBox7.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox14_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        ' Once the beneficiary passes validation, focus moves to cmdGrabar2, ending the cheque
        ' entry.
        cmdGrabar2.Focus()
    End Sub

    Private Sub TextBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.GotFocus
        'REM*************************************
        'Presenta el estado activo de la caja de texto a traves de un color de
        'Barra luminosa alrrededor del control en cuestion
        'REM*************************************
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox11_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.GotFocus
        'REM*************************************
        'Presenta el estado activo de la caja de texto a traves de un color de
        'Barra luminosa alrrededor del control en cuestion
        'REM*************************************
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox13_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.GotFocus
        'REM*************************************
        'Presenta el estado activo de la caja de texto a traves de un color de
        'Barra luminosa alrrededor del control en cuestion
        'REM*************************************
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox14_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.GotFocus
        'REM*************************************
        'Presenta el estado activo de la caja de texto a traves de un color de
        'Barra luminosa alrrededor del control en cuestion
        'REM*************************************
        MoverLinea(sender, True)
    End Sub
    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated

        ' The balance is recomputed only while cmdGrabar is enabled.
        If Me.cmdGrabar.Enabled = True Then
            SaldoRecibo()

        End If
    End Sub
    ''' <summary>
    ''' Works in the receipt currency: TxtMoneda1 × TxtMoneda25, minus each detFormaPago row's
    ''' Importe × Cotizacion1, with each term rounded to cantdecimalRecibo. The remainder is divided
    ''' by TxtMoneda5 and rounded to the decimals of the currency in TextBox50.Tag. Example: 100 ×
    ''' 7000 = 700000, minus one row of 50 × 7000 = 350000, gives 350000. With TxtMoneda5 = 7000 and
    ''' 2 decimals, TxtMoneda4 becomes 50.00.
    ''' </summary>
    Private Sub SaldoRecibo()
        Dim importe, im2, InteresGen, Cotizacion2 As Decimal
        Dim i As Integer
        Dim cantDecimales As Integer

        If TextBox50.Text.Length > 0 Then
            'Recibo cliente*************************
            If EstadoFP <> 2 Then
                ' An empty amount is set to 0 so the CDbl and CDec conversions below do not throw.
                If TxtMoneda1.Text.Length = 0 Then
                    TxtMoneda1.Text = 0
                End If
                InteresGen = 0
                cantDecimales = DecimalMoneda(TextBox50.Tag)
                InteresGen = Math.Round(CDbl(TxtMoneda1.Text) * CDbl(TxtMoneda25.Text), cantdecimalRecibo)
                im2 = 0

                If detFormaPago.Rows.Count > 0 Then
                    For i = 0 To detFormaPago.Rows.Count - 1

                        im2 = Me.detFormaPago.Rows(i)("Importe")
                        im2 = im2 * detFormaPago.Rows(i)("Cotizacion1")
                        im2 = Math.Round(im2, cantdecimalRecibo)
                        InteresGen = InteresGen - im2

                    Next ''verifica el importe convertido a guaranì ya que en ella no tendra decimales alguno y si es necesario se redondèa'
                End If
                importe = CDec(TxtMoneda1.Text)

                ' Cotizacion2 is the remainder converted back with the receipt rate. In the
                ' example 350000 / 7000 = 50, which differs from 100, so importe becomes 100 − 50
                ' = 50.
                Cotizacion2 = CDec(Math.Round(InteresGen / CDbl(TxtMoneda25.Text), cantdecimalRecibo))
                TxtMoneda4.Text = Math.Round((InteresGen / CDbl(TxtMoneda5.Text)), cantDecimales)

                If importe <> Cotizacion2 Then
                    importe = CDbl(TxtMoneda1.Text) - CDbl(TxtMoneda4.Text)
                End If
                ' TxtMoneda4 is reset to 0 only when importe goes negative, which happens on that
                ' branch when TxtMoneda4 exceeds TxtMoneda1.
                If importe < 0 Then
                    TxtMoneda4.Text = 0
                End If

                TxtMoneda4.TextoText(TxtMoneda4.Text)
            End If
            ' TxtMoneda5 and TxtMoneda6 are passed through TextoText even when EstadoFP is 2 and
            ' no recalculation ran.
            TxtMoneda5.TextoText(TxtMoneda5.Text)
            TxtMoneda6.TextoText(TxtMoneda6.Text)

        End If
    End Sub
    Private Sub cmdFormaPago_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFormaPago.Click
        ' Only one of the three panels is visible at a time; this button shows the payment-form
        ' panel.
        PanelFP.Visible = True
        Panelcheque.Visible = False
        PanelDebitos.Visible = False

    End Sub
    Private Sub cmdDebitos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDebitos.Click

        ' A TextBox12 value of "0" during entry is treated as an advance receipt. The debits panel
        ' is not opened, and focus goes back to the payment-form code.
        If TextBox12.Text = "0" And Me.cmdGrabar.Enabled = True Then
            Mensaje("Usted esta Ingresando un Recibo Anticipado")
            TextBox51.Focus()
        Else
            ' Totals are refreshed before the debits panel is shown. BringToFront keeps it above
            ' the overlapping panels.
            Me.TotalFacturas()

            PanelFP.Visible = False
            Panelcheque.Visible = False
            PanelDebitos.Visible = True

            PanelDebitos.BringToFront()

            Me.TextBox17.Focus()

        End If

    End Sub
#Region "   Facturas   "

    ''' <summary>
    ''' Builds a new, empty detFactura each call. Saldo and FecVcto are stored as strings, while
    ''' SaldoCuota, SaldoMonedaPrincipal and the amount columns are Decimal.
    ''' </summary>
    Private Sub MakeTableFacturas()
        detFactura = New DataTable("detFactura")

        Dim colimporteafectar As New DataColumn("ImpAfectarMonedaPrincipal", GetType(System.Decimal))
        Dim colLinea As New DataColumn("Lin", GetType(System.Int64))
        Dim colCodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim colMoneda As New DataColumn("Moneda", GetType(String))

        Dim colTipoCompro As New DataColumn("TipoCompro", GetType(System.String))
        Dim colnumCompra As New DataColumn("NumCompra", GetType(System.String))
        Dim colsaldo As New DataColumn("Saldo", GetType(System.String))

        Dim colCodPagare As New DataColumn("CodPagare", GetType(System.String))
        Dim colCodCompra As New DataColumn("CodCompra", GetType(System.Int64))
        Dim colImporte As New DataColumn("Importe", GetType(System.Decimal))
        '*********************************************Nuevo para el Recibo
        Dim colImporteRecibo As New DataColumn("ImpRecibo", GetType(System.Decimal))
        Dim colCotizacionDeb As New DataColumn("CotizacionDebito", GetType(System.Decimal))
        Dim colCotizacionDia As New DataColumn("CotizacionDia", GetType(System.Decimal))
        Dim colCantDecimal As New DataColumn("CantidadDecimales", GetType(System.Int64))

        Dim colSaldocuota As New DataColumn("SaldoCuota", GetType(System.Decimal))
        Dim colSaldoprincipal As New DataColumn("SaldoMonedaPrincipal", GetType(System.Decimal))

        Dim colCuota As New DataColumn("Cuota", GetType(System.Int64))

        Dim colVcto As New DataColumn("FecVcto", GetType(System.String))

        ' The column names are the keys other code uses to read these rows, so they must stay as
        ' written. The Add order fixes the column index.
        detFactura.Columns.Add(colLinea)
        detFactura.Columns.Add(colTipoCompro)
        detFactura.Columns.Add(colnumCompra)
        detFactura.Columns.Add(colsaldo)
        detFactura.Columns.Add(colMoneda)
        detFactura.Columns.Add(colCodMoneda)
        detFactura.Columns.Add(colCodCompra)
        '*********************************************Nuevo para el Recibo
        detFactura.Columns.Add(colImporte)
        detFactura.Columns.Add(colImporteRecibo)
        detFactura.Columns.Add(colCotizacionDeb)
        detFactura.Columns.Add(colCotizacionDia)
        detFactura.Columns.Add(colCantDecimal)
        detFactura.Columns.Add(colCuota)
        detFactura.Columns.Add(colVcto)
        detFactura.Columns.Add(colSaldoprincipal)
        detFactura.Columns.Add(colimporteafectar)
        detFactura.Columns.Add(colCodPagare)
        detFactura.Columns.Add(colSaldocuota)

    End Sub

#End Region
End Class
