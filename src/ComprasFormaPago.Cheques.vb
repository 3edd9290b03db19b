' Records the payment lines of a purchase form and keeps the cheque detail behind them.
' AgregarDetalleFormaPago checks the fields every line shares, then hands cheque, card,
' credit-note or retention codes to a per-type adder, which sets aceptar False to abort. When it
' succeeds, the converted amount is added to importeIngresado and the grids are refreshed. Cheque
' values pass from the input controls into shared form fields (codBanco, Banco, Cheque, Fecha and
' others), and MakeDatasetCheque writes those fields into dtCheque; CargarCheque loads an existing
' table through the same fields. The flags modificarFormaPago and modificarCheque, with lineaPago,
' decide whether a row is appended or an existing one is updated.
Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form
    Private Sub AgregarDetalleFormaPago()
        ' TextBox5 holds the payment-type code that drives every later branch; validation stops at
        ' the first missing or invalid field and focuses it, so each attempt shows at most one
        ' message.
        If TextBox5.Text = "" Then
            Mensaje("Ingrese una Forma de Pago", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If
        ' Only the EFE and AVxxx codes require a cash box (TextBox1) and a concept (TextBox2); for
        ' any other code the cash and concept fields are reset, so values left by an earlier cash
        ' line are not carried into this one.
        If TextBox5.Text.Trim = "EFE" Or TextBox5.Text.Trim = "AVxxx" Then
            If TextBox1.Text.Trim = "" Then
                Mensaje("Ingrese una Caja", WinPopup1)
                TextBox1.Focus()
                Exit Sub
            End If
            If TextBox2.Text.Trim = "" Then
                Mensaje("Ingrese un Concepto", WinPopup1)
                TextBox2.Focus()
                Exit Sub
            End If
        Else
            NumCaja = 0
            NumeroCaja = ""
            CodConcepto = 0
            NumConcepto = ""
            DesConcepto = ""
            NumeroEgreso = ""
        End If

        If TextBox24.Text = "" Then
            Mensaje("Ingrese una Moneda", WinPopup1)
            TextBox24.Focus()
            Exit Sub
        End If
        ' CDec throws on empty or non-numeric text, so these checks assume both rate boxes hold a
        ' number; 0 is rejected because the two rates are later used as multiplier and divisor.
        If CDec(TxtMoneda36.Text.Trim) = 0 Then
            Mensaje("Ingrese una cotizacion", WinPopup1)
            TxtMoneda36.Focus()
            Exit Sub
        End If
        If CDec(TxtMoneda34.Text.Trim) = 0 Then
            Mensaje("Ingrese una cotizacion", WinPopup1)
            TxtMoneda34.Focus()
            Exit Sub
        End If
        ' An empty amount is set to 0 so the next comparison reports it as missing instead of
        ' failing on the conversion.
        If TxtMoneda32.Text = "" Then
            TxtMoneda32.Text = 0
        End If
        If TxtMoneda32.Text = 0 Then
            Mensaje("Ingrese el Importe", WinPopup1)
            TxtMoneda32.Focus()
            Exit Sub
        End If
        ' For RET the amount must equal TxtTotalImporteRetencion; both are compared as decimals,
        ' so "100" and "100.00" count as equal.
        If TextBox5.Text.Trim = "RET" Then
            If CDec(Me.TxtTotalImporteRetencion.Text) <> CDec(Me.TxtMoneda32.Text) Then
                Mensaje("El Importe de Retención debe ser igual al importe calculado", WinPopup1)
                TxtMoneda32.Focus()
                Exit Sub
            End If
        End If

        'verificar si el tipo de pago es EFE no permitir que se ingrese mas de un tipo de pago
        If detFormaPago.Rows.Count > 0 And modificarFormaPago = False Then
            Dim i As Integer
            ' And does not short-circuit, so both sides are evaluated; a row matches only when its
            ' NUMTIPOPAGO equals the entered code and that code is EFE (or AVxxx below), so when a
            ' new line is added each of these two codes can appear once, while other codes may
            ' repeat.
            For i = 0 To detFormaPago.Rows.Count - 1
                If detFormaPago.Rows(i).Item("NUMTIPOPAGO") = TextBox5.Text.Trim And "EFE" = TextBox5.Text.Trim Then
                    Mensaje("Vefique la forma de Pago Efectivo ya fue ingresado en el detalle", WinPopup1)
                    TextBox5.Focus()
                    Exit Sub
                End If

                If detFormaPago.Rows(i).Item("NUMTIPOPAGO") = TextBox5.Text.Trim And "AVxxx" = TextBox5.Text.Trim Then
                    Mensaje("Vefique la forma de Pago Anticipo de Viatico ya fue ingresado en el detalle", WinPopup1)
                    TextBox5.Focus()
                    Exit Sub
                End If
            Next
        End If

        ' A new line is numbered one past the current count, e.g. with 3 lines the next gets
        ' lineaPago 4; when editing, lineaPago keeps the value already set for the edited line.
        If modificarFormaPago = False Then
            lineaPago = detFormaPago.Rows.Count + 1
        End If

        ' The rates and the amount are normalized through CDec before TextoSQL stores them, so the
        ' CType reads further down get decimal text.
        cotizacion1.TextoSQL(CStr(CDec(TxtMoneda36.Text)))
        cotizacion2.TextoSQL(CStr(CDec(TxtMoneda34.Text)))

        TxtImporteFormaPago.TextoSQL(CStr(CDec(Me.TxtMoneda32.Text)))
        ' aceptar starts True and each per-type adder sets it False when its own fields fail, so
        ' the check after the Select drops the line before any total changes; codes without a
        ' Case, such as EFE or AVxxx, go straight to the totals.
        aceptar = True
        Select Case TextBox5.Text.Trim
            Case "CHE"
                AgregarCheque()
            Case "CHRH"
                AgregarCheque()
            Case "TAR"
                AgregarTarjeta()
            Case "NC"
                AgregarNotaCredito()
            Case "RET"
                AgregarRetencion()
        End Select
        If aceptar = False Then
            Exit Sub
        End If
        importePago = CType(TxtImporteFormaPago.Text, Decimal)
        ' When Moneda equals NumMoneda the amount is added unchanged; otherwise it is multiplied
        ' by the first rate and divided by the second, e.g. 100 with rates 20 and 4 gives 100 * 20
        ' / 4 = 500.
        If Moneda = NumMoneda Then
            importeIngresado = importeIngresado + importePago
        Else
            aux = CType(cotizacion1.Text, Decimal)
            importeAuxiliar = importePago * aux
            aux = CType(cotizacion2.Text, Decimal)
            ' The converted amount is rounded to 0 decimals when the DECIMALES lookup for
            ' NumMoneda returns 0, otherwise to CANDECIMALESIMPORTE places; with 0 decimals, 500.6
            ' is added as 501.
            If Funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", NumMoneda, EmpCodigo) = 0 Then
                canDecimalesRedondeoFormaPago = 0
            Else
                canDecimalesRedondeoFormaPago = CANDECIMALESIMPORTE
            End If

            importeIngresado = importeIngresado + Math.Round(importeAuxiliar / aux, canDecimalesRedondeoFormaPago)
        End If
        ' The delete button is turned off, the inputs are cleared and the payment table is rebuilt
        ' and shown before CalcularVuelto runs, so the change is computed from the updated total.
        TxtImporteIngresado.TextoSQL(importeIngresado)
        cmdEliminaFormaPago.Enabled = False
        limpiarFormaDePago()
        MakeDataSetFormaPago()
        MakeDataStyleFormaPago()
        MostrarDataGridFormaPago()
        CalcularVuelto()
        TextBox5.Focus()
    End Sub

    Private Sub MostrarDataGridFormaPago()
        Dim celda As DataGridCell
        Dim fila As Integer
        Try
            ' All five grids are unbound first and only the grid of the selected tab is rebound,
            ' so the others stay empty until their tab is selected and this method runs again; any
            ' exception in here is swallowed without a message.
            dgFormaPago.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing
            dgRetencion.DataSource = Nothing

            Select Case TabControl1.SelectedIndex
                Case 0
                    ' A non-empty table is bound with its last row made current, so a newly added
                    ' line ends up selected; an empty table also loses its grid's table styles.
                    If Not detFormaPago.Rows.Count = 0 Then
                        dgFormaPago.DataSource = detFormaPago
                        fila = detFormaPago.Rows.Count - 1
                        celda = New DataGridCell(fila, 0)
                        dgFormaPago.CurrentCell = celda
                    Else
                        dgFormaPago.TableStyles.Clear()
                        dgFormaPago.DataSource = Nothing
                    End If

                Case 1
                    If Not dtCheque.Rows.Count = 0 Then
                        dgCheque.DataSource = dtCheque
                        fila = dtCheque.Rows.Count - 1
                        celda = New DataGridCell(fila, 0)
                        dgCheque.CurrentCell = celda
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If

                Case 2
                    If Not dtTarjeta.Rows.Count = 0 Then
                        dgTarjeta.DataSource = dtTarjeta
                        fila = dtTarjeta.Rows.Count - 1
                        celda = New DataGridCell(fila, 0)
                        dgTarjeta.CurrentCell = celda
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If

                Case 3
                    If Not dtNotaCredito.Rows.Count = 0 Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        fila = dtNotaCredito.Rows.Count - 1
                        celda = New DataGridCell(fila, 0)
                        dgNotaCredito.CurrentCell = celda
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
                Case 4
                    If Not dtRetencion.Rows.Count = 0 Then
                        dgRetencion.DataSource = dtRetencion
                        fila = dtRetencion.Rows.Count - 1
                        celda = New DataGridCell(fila, 0)
                        dgRetencion.CurrentCell = celda
                    Else
                        dgRetencion.TableStyles.Clear()
                        dgRetencion.DataSource = Nothing
                    End If
            End Select
            ' With CodigoCompra equal to 0, focus goes to the entry box of the selected tab so
            ' typing can continue; otherwise it goes to cmdAceptar.
            If CodigoCompra = 0 Then
                Select Case TabControl1.SelectedIndex
                    Case 0
                        TextBox5.Focus()
                    Case 1
                        TextBox30.Focus()
                    Case 2
                        TextBox32.Focus()
                    Case 3
                        TextBox33.Focus()
                    Case 4
                        TextBox6.Focus()
                End Select
            Else
                cmdAceptar.Focus()
            End If

        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Each required cheque field is checked in order; a failure switches to TabPage3, shows the
    ''' message, focuses the field and sets aceptar False, which makes AgregarDetalleFormaPago drop
    ''' the whole payment line.
    ''' </summary>
    Private Sub AgregarCheque()
        If TextBox30.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Banco", WinPopup1)
            aceptar = False
            TextBox30.Focus()
            Exit Sub
        End If
        If TextBox29.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese una Cuenta", WinPopup1)
            aceptar = False
            TextBox29.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Tipo de Débito", WinPopup1)
            aceptar = False
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox4.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Tipo de Cheque", WinPopup1)
            aceptar = False
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox27.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Numero", WinPopup1)
            aceptar = False
            TextBox27.Focus()
            Exit Sub
        End If
        If TextBox26.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Beneficiario", WinPopup1)
            aceptar = False
            TextBox26.Focus()
            Exit Sub
        End If
        If TextBox28.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensaje("Ingrese un Vencimiento", WinPopup1)
            aceptar = False
            TextBox28.Focus()
            Exit Sub
        End If
        ' Control values are copied into the shared fields before LimpiarCheque clears the
        ' controls, and MakeDatasetCheque reads only these fields, so this order must be kept; the
        ' bank code comes from TextBox30.Tag and the debit code from TextBox27.Tag, not from the
        ' visible text.
        codBanco = TextBox30.Tag
        Banco = Label67.Text.Trim
        CodTipoDebito = TextBox3.Tag
        NumTipoDebito = TextBox3.Text
        DesTipoDebito = Label5.Text
        CodTipoCheque = TextBox4.Tag
        NumTipoCheque = TextBox4.Text
        DesTipoCheque = Label7.Text
        Cuenta = TextBox29.Text.Trim
        Cheque = TextBox27.Text.Trim
        CodigoDebito = TextBox27.Tag
        Dim j As Integer
        ' A cheque is a duplicate when both its bank code and its number match an existing row;
        ' when editing, the row whose Linea equals the LIN of detFormaPago.Rows(lineaPago) is
        ' skipped so the cheque is not reported as a duplicate of itself.
        For j = 0 To dtCheque.Rows.Count - 1
            If modificarCheque Then
                If detFormaPago.Rows(lineaPago).Item("LIN") <> dtCheque.Rows(j).Item("Linea") Then
                    If codBanco = dtCheque.Rows(j).Item("CodBanco") Then
                        If Cheque = dtCheque.Rows(j).Item("Numero") Then
                            TabControl1.SelectedTab = TabPage3
                            Mensaje("Ya ha ingresado este Cheque", WinPopup1)
                            aceptar = False
                            TextBox27.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                If codBanco = dtCheque.Rows(j).Item("CodBanco") Then
                    If Cheque = dtCheque.Rows(j).Item("Numero") Then
                        TabControl1.SelectedTab = TabPage3
                        Mensaje("Ya ha ingresado este Cheque", WinPopup1)
                        aceptar = False
                        TextBox27.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next
        Beneficiario = TextBox26.Text.Trim
        Fecha = TextBox28.Text.Trim

        CodTipoDebito = TextBox3.Tag
        NumTipoDebito = TextBox3.Text
        DesTipoDebito = Label5.Text
        CodTipoCheque = TextBox4.Tag
        NumTipoCheque = TextBox4.Text
        DesTipoCheque = Label7.Text
        ' Clearing the controls before MakeDatasetCheque works only because the values already sit
        ' in the shared fields; the grid of the selected tab is refreshed last.
        LimpiarCheque()
        MakeDatasetCheque()
        MakeStyleCheque()
        MostrarDataGridFormaPago()
    End Sub
    ''' <summary>
    ''' Resets the cheque inputs and puts the Tags of TextBox3, TextBox4 and TextBox27 back to 0
    ''' (Label50's to the string "0"); TextBox30.Tag, which AgregarCheque reads as the bank code, is
    ''' not reset here.
    ''' </summary>
    Public Sub LimpiarCheque()
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        TextBox29.Text = ""
        TextBox3.Tag = 0
        TextBox3.Text = ""
        TextBox4.Tag = 0
        TextBox4.Text = ""
        Label50.Text = ""
        Label50.Tag = "0"
        TextBox27.Tag = 0
        Label67.Text = ""
        Label5.Text = ""
        Label7.Text = ""
        TextBox3.Text = ""
        TextBox3.Tag = 0
        TextBox4.Text = ""
        TextBox4.Tag = 0
        Label5.Text = ""
        Label7.Text = ""
    End Sub
    ''' <summary>
    ''' Only the card text boxes and Label68 are cleared; no Tag is touched.
    ''' </summary>
    Public Sub LimpiarTarjeta()
        TextBox32.Text = ""
        TextBox31.Text = ""
        Label68.Text = ""
    End Sub

    Public Sub LimpiarNotaCredito()
        TextBox33.Text = ""
    End Sub
    ''' <summary>
    ''' Rebuilds the rows of dtCheque from a table with upper-case column names: existing rows are
    ''' cleared, then each source row is copied into the shared fields and MakeDatasetCheque appends
    ''' it, or updates a matching row if modificarCheque is True. A failed conversion, such as a
    ''' DBNull value, shows the exception text and stops the loop but keeps the rows already loaded;
    ''' Finally still styles and shows the grid, and lineaPago is left at the last LINEA read.
    ''' </summary>
    Private Sub CargarCheque(ByVal detChequesDatos As DataTable)
        Dim dt As DataTable
        dt = detChequesDatos
        dtCheque.Rows.Clear()
        Dim i As Integer
        Try
            For i = 0 To dt.Rows.Count - 1
                lineaPago = CType(dt.Rows(i).Item("LINEA"), Integer)
                codBanco = CType(dt.Rows(i).Item("CODBANCO"), Long)
                Banco = CType(dt.Rows(i).Item("BANCO"), String)
                Cuenta = CType(dt.Rows(i).Item("CUENTA"), String)
                Cheque = CType(dt.Rows(i).Item("NUMERO"), String)
                CodTipoDebito = CType(dt.Rows(i).Item("CODTIPODEBITO"), String)
                NumTipoDebito = CType(dt.Rows(i).Item("NUMTIPODEBITO"), String)
                DesTipoDebito = CType(dt.Rows(i).Item("DESTIPODEBITO"), String)
                CodTipoCheque = CType(dt.Rows(i).Item("CODTIPOCHEQUE"), String)
                NumTipoCheque = CType(dt.Rows(i).Item("NUMTIPOCHEQUE"), String)
                DesTipoCheque = CType(dt.Rows(i).Item("DESTIPOCHEQUE"), String)
                Beneficiario = CType(dt.Rows(i).Item("BENEFICIARIO"), String)
                Fecha = CType(dt.Rows(i).Item("VENCIMIENTO"), String)
                CodigoDebito = CType(dt.Rows(i).Item("CODDEBITO"), Long)
                MakeDatasetCheque()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleCheque()
            MostrarDataGridFormaPago()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces dtCheque with a new empty table, so a grid still bound to the old instance keeps
    ''' showing the old data. Linea is the primary key, so a second row with the same line number is
    ''' refused. The code columns are Integer, so text codes such as those loaded by CargarCheque
    ''' are converted on assignment and must be numeric.
    ''' </summary>
    Private Sub MakeTableCheque()
        Dim linea As New DataColumn("Linea", GetType(Integer))
        Dim codbanco As New DataColumn("CodBanco", GetType(Integer))
        Dim banco As New DataColumn("Banco", GetType(String))
        Dim cuenta As New DataColumn("Cuenta", GetType(String))
        Dim codTipoDebito As New DataColumn("CodTipoDebito", GetType(Integer))
        Dim numTipoDebito As New DataColumn("NumTipoDebito", GetType(String))
        Dim desTipoDebito As New DataColumn("DesTipoDebito", GetType(String))
        Dim codTipoCheque As New DataColumn("CodTipoCheque", GetType(Integer))
        Dim numTipoCheque As New DataColumn("NumTipoCheque", GetType(String))
        Dim desTipoCheque As New DataColumn("DesTipoCheque", GetType(String))
        Dim numero As New DataColumn("Numero", GetType(String))
        Dim beneficiario As New DataColumn("Beneficiario", GetType(String))
        Dim vencimiento As New DataColumn("Vencimiento", GetType(String))
        Dim codDebito As New DataColumn("CodDebito", GetType(Integer))
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()
        dtCheque.Columns.Add(linea)
        Dim pk(1) As DataColumn
        pk(0) = linea
        dtCheque.PrimaryKey = pk
        dtCheque.Columns.Add(codbanco)
        dtCheque.Columns.Add(banco)
        dtCheque.Columns.Add(codTipoDebito)
        dtCheque.Columns.Add(numTipoDebito)
        dtCheque.Columns.Add(desTipoDebito)
        dtCheque.Columns.Add(codTipoCheque)
        dtCheque.Columns.Add(numTipoCheque)
        dtCheque.Columns.Add(desTipoCheque)
        dtCheque.Columns.Add(cuenta)
        dtCheque.Columns.Add(numero)
        dtCheque.Columns.Add(beneficiario)
        dtCheque.Columns.Add(vencimiento)
        dtCheque.Columns.Add(codDebito)
    End Sub
    ''' <summary>
    ''' In edit mode this finds the row whose Linea equals the LIN of detFormaPago.Rows(lineaPago),
    ''' overwrites every column except Linea and returns; if no row matches, nothing is written.
    ''' </summary>
    Private Sub MakeDatasetCheque()
        If modificarCheque Then
            Dim i As Integer
            For i = 0 To dtCheque.Rows.Count - 1
                If detFormaPago.Rows(lineaPago).Item("LIN") = dtCheque.Rows(i).Item("Linea") Then
                    dtCheque.Rows(i).Item("CodBanco") = codBanco
                    dtCheque.Rows(i).Item("Banco") = Banco
                    dtCheque.Rows(i).Item("Cuenta") = Cuenta
                    dtCheque.Rows(i).Item("CodTipoDebito") = CodTipoDebito
                    dtCheque.Rows(i).Item("NumTipoDebito") = NumTipoDebito
                    dtCheque.Rows(i).Item("DesTipoDebito") = DesTipoDebito
                    dtCheque.Rows(i).Item("CodTipoCheque") = CodTipoCheque
                    dtCheque.Rows(i).Item("NumTipoCheque") = NumTipoCheque
                    dtCheque.Rows(i).Item("DesTipoCheque") = DesTipoCheque
                    dtCheque.Rows(i).Item("Numero") = Cheque
                    dtCheque.Rows(i).Item("Beneficiario") = Beneficiario
                    dtCheque.Rows(i).Item("Vencimiento") = Fecha
                    dtCheque.Rows(i).Item("CodDebito") = CodigoDebito
                    Exit Sub
                End If
            Next
        Else
            ' In add mode a row keyed by lineaPago is appended and then filled by index: with 2
            ' existing rows fila is 3 and the new row sits at index 2, because Rows.Add puts it
            ' last. A lineaPago already present in Linea makes Rows.Add throw a constraint
            ' exception.
            Dim fila As Integer
            fila = dtCheque.Rows.Count + 1
            Dim r As DataRow
            r = dtCheque.NewRow
            r("Linea") = lineaPago
            dtCheque.Rows.Add(r)
            dtCheque.Rows(fila - 1).Item("Linea") = lineaPago
            dtCheque.Rows(fila - 1).Item("CodBanco") = codBanco
            dtCheque.Rows(fila - 1).Item("Banco") = Banco
            dtCheque.Rows(fila - 1).Item("Cuenta") = Cuenta
            dtCheque.Rows(fila - 1).Item("CodTipoDebito") = CodTipoDebito
            dtCheque.Rows(fila - 1).Item("NumTipoDebito") = NumTipoDebito
            dtCheque.Rows(fila - 1).Item("DesTipoDebito") = DesTipoDebito
            dtCheque.Rows(fila - 1).Item("CodTipoCheque") = CodTipoCheque
            dtCheque.Rows(fila - 1).Item("NumTipoCheque") = NumTipoCheque
            dtCheque.Rows(fila - 1).Item("DesTipoCheque") = DesTipoCheque
            dtCheque.Rows(fila - 1).Item("Numero") = Cheque
            dtCheque.Rows(fila - 1).Item("Beneficiario") = Beneficiario
            dtCheque.Rows(fila - 1).Item("Vencimiento") = Fecha
            dtCheque.Rows(fila - 1).Item("CodDebito") = CodigoDebito
        End If
    End Sub

End Class
