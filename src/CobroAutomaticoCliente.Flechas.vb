' This partial form class drives editing in a customer collection screen. It loads a clicked
' invoice row from detFactura into the edit boxes and recomputes the invoice total and remaining
' balance. It also checks and accepts payment-method entries, moves focus between fields with the
' Up and Down arrows, and builds the empty schemas of the detNCredito and detDefinido detail
' tables. State is shared through form-level fields: LineaFactu, a 1-based row number, and
' EstadoFactura, plus LineaFP and EstadoFP for payment lines. dgFacturas_MouseUp must set
' LineaFactu before it calls CargarLineaFactura. CargarLineaFactura must set EstadoFactura before
' TotalFacturas, because that value decides whether the edited line's amount is subtracted.
Imports Funcion.Funcion

Partial Public Class CobroAutomaticoCliente

    Inherits System.Windows.Forms.Form



#Region "Codigo generado por el Diseñador de Windows Forms "

#End Region

    ''' <summary>
    ''' Handshake with dgFacturas_MouseUp, which clears it before a load. CargarLineaFactura sets it
    ''' only after every column of the row has been read. If it is still False after an exception,
    ''' no field of the new row was read, and MouseUp restores the previous line number.
    ''' </summary>
    Private LineaFacturaLeida As Boolean


    ''' <summary>
    ''' Reads row LineaFactu - 1 of detFactura, because LineaFactu is 1-based: LineaFactu = 3 reads
    ''' Rows(2). Each value is converted to String before any box is touched. A missing column or a
    ''' DBNull conversion therefore throws before the edit boxes change.
    ''' </summary>
    Public Sub CargarLineaFactura()
        Dim Fila As DataRow = detFactura.Rows((LineaFactu - 1))
        Dim TipoCompro As String = Fila("TipoCompro")
        Dim Numventa As String = Fila("Numventa")
        Dim Cuota As String = Fila("Cuota")
        Dim ImpRecibo As String = Fila("ImpRecibo")
        Dim Moneda As String = Fila("Moneda")
        Dim CotizacionDebito As String = Fila("CotizacionDebito")
        Dim SaldoCuota As String = Fila("SaldoCuota")
        Dim FecVcto As String = Fila("FecVcto")
        LineaFacturaLeida = True
        TextBox17.Text = TipoCompro
        TextBox18.Text = Numventa
        TextBox19.Text = Cuota
        TxtMoneda9.Text = ImpRecibo
        TextBox20.Text = (Moneda)
        TxtMoneda11.Text = CotizacionDebito
        TxtMoneda14.Text = SaldoCuota
        TextBox21.Text = FecVcto
        ' The Tags keep the code columns behind the visible descriptions. CalcularImporteFactura
        ' later reads TextBox20.Tag to find the currency's decimal count.
        TextBox20.Tag = Fila("CodMoneda")
        TextBox18.Tag = Fila("Codventa")
        TextBox19.Tag = Fila("CodPagare")
        TextBox17.Focus()
        ' EstadoFactura = 2 makes TotalFacturas leave out the line being edited. Example: rows
        ' 100, 250 and 50 with row 2 loaded give 400 - 250 = 150.
        EstadoFactura = 2
        TotalFacturas()
    End Sub

    ''' <summary>
    ''' Checks the type, number, installment and amount in that order, focusing the first empty box
    ''' and stopping there. Only when all four are filled does it rebuild the invoice dataset and
    ''' its grid style, then rebind dgFacturas to the "detFactura" table of myDataSet2.
    ''' </summary>
    Public Sub AgregarFactura()

        If TextBox17.Text.Length = 0 Then
            Mensaje("Ingrese Tipo de Comprobante")
            TextBox17.Focus()
        Else
            If TextBox18.Text.Length = 0 Then
                Mensaje("Ingrese Número de Comprobante")
                TextBox18.Focus()
            Else
                If TextBox19.Text.Length = 0 Then
                    Mensaje("Ingrese el Número de Cuota")
                    TextBox19.Focus()
                Else
                    If TxtMoneda9.Text.Length = 0 Then
                        Mensaje("Ingrese Monto a Cobrar")
                        TxtMoneda9.Focus()
                    Else
                        MakeDatasetFacturas()
                        MakeStyleFacturas()
                        dgFacturas.DataSource = myDataSet2.tables("detFactura")
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the invoice edit boxes and puts 0 into the code Tags of TextBox19, TextBox20 and
    ''' TxtMoneda13, so no stale code outlives the cleared text. LineaFactu and EstadoFactura are
    ''' left as they are.
    ''' </summary>
    Private Sub limpiarFactura()
        TextBox17.Text = ""
        TextBox23.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox19.Tag = 0
        TextBox20.Text = ""
        TextBox20.Tag = 0
        TxtMoneda13.Text = ""
        TxtMoneda13.Tag = 0
        TxtMoneda14.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda11.Text = ""
        TextBox21.Text = ""
        TextBox17.Focus()
    End Sub

    ''' <summary>
    ''' Sums ImpRecibo over every detFactura row, using indexes i - 1 because the loop runs 1 to
    ''' Count; an empty table gives 0. The balance is TxtMoneda1 minus that total. The box texts are
    ''' converted implicitly to numbers, so an empty or non-numeric TxtMoneda9 or TxtMoneda1 throws
    ''' here.
    ''' </summary>
    Private Sub TotalFacturas()
        Dim Total As Decimal
        Dim Saldo As Decimal
        Dim i As Integer

        Total = 0
        Saldo = 0
        For i = 1 To detFactura.Rows.Count
            Total = Total + detFactura.Rows(i - 1)("ImpRecibo")
        Next
        ' In edit mode the loaded line's amount is still inside the sum, so it is removed.
        ' Example: total 400, edited amount 250, TxtMoneda1 = 500 gives Total 150 and Saldo 350.
        If EstadoFactura = 2 Then Total = Total - TxtMoneda9.Text
        Saldo = TxtMoneda1.Text - Total
        TxtMoneda12.TextoText(Total)
        TxtMoneda15.TextoText(Saldo)
    End Sub
    Private Sub dgFacturas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFacturas.MouseUp
        ' A click outside the data rows gives HitTest row -1, and the Item call then throws. The
        ' Catch swallows that, so the click simply does nothing. An error while loading a row is
        ' shown, and the previous line number is kept if the row could not be read.
        Dim LineaAnterior = LineaFactu
        Dim Cargando As Boolean = False
        Try
            Dim myDataGrid As DataGrid
            myDataGrid = CType(sender, DataGrid)
            Dim myHitInfo As DataGrid.HitTestInfo

            myHitInfo = myDataGrid.HitTest(e.X, e.Y)
            ' LineaFactu takes the value in column 0 of the clicked grid row, not the row
            ' position. CargarLineaFactura's Rows(LineaFactu - 1) therefore assumes that column
            ' numbers the rows 1, 2, 3 in table order.
            LineaFactu = dgFacturas.Item(myHitInfo.Row, 0)
            ' Cargando is set only after the line number has been read. A click outside the rows
            ' throws before this point and stays silent in the Catch.
            Cargando = True
            LineaFacturaLeida = False
            dgFacturas.Select(myHitInfo.Row)
            CargarLineaFactura()
        Catch ex As Exception
            If Cargando Then
                ' If the failure came after all fields were read, for example inside
                ' TotalFacturas, the boxes already show the new row. The new line number is then
                ' kept so that it matches them.
                If Not LineaFacturaLeida Then LineaFactu = LineaAnterior
                Mensaje(ex.Message)
            End If
        Finally
            ' Si sucede una excepcion fuera de las filas de la grilla, no se hace nada con ella.
        End Try
    End Sub

    ''' <summary>
    ''' TextBox51 can hold either the letter codes or the numeric codes of a payment type. CHE and
    ''' "2" require the bank, TAR and "4" the card type, and NC and "3" the voucher type. Any other
    ''' value, including an empty one, skips these checks.
    ''' </summary>
    Private Sub cmdGrabar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar2.Click
        Select Case TextBox51.Text
            Case "CHE"
                If TextBox7.Text.Length = 0 Then
                    Mensaje("Ingrese el Banco")
                    TextBox7.Focus()
                    Exit Sub
                End If
            Case "TAR"
                If TextBox15.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Tarjeta")
                    TextBox15.Focus()
                    Exit Sub
                End If
            Case "NC"
                If TextBox26.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Comprobante")
                    TextBox26.Focus()
                    Exit Sub
                End If
            Case "2" 'CHEQUE
                If TextBox7.Text.Length = 0 Then
                    Mensaje("Ingrese el Banco")
                    TextBox7.Focus()
                    Exit Sub
                End If
            Case "4" 'TARJETA
                If TextBox15.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Tarjeta")
                    TextBox15.Focus()
                    Exit Sub
                End If
            Case "3" 'Nota de Credito
                If TextBox26.Text.Length = 0 Then
                    Mensaje("Ingrese el Tipo de Comprobante")
                    TextBox26.Focus()
                    Exit Sub
                End If
        End Select

        ' TotalFP runs both before and after limpiarFP. The totals are therefore recomputed once
        ' with the entered line and once more with the entry boxes empty.
        AceptaFP()
        TotalFP()
        limpiarFP()
        TotalFP()
        TextBox51.Focus()
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Header chain for Down: TxtMoneda25 → TxtMoneda26 → TxtMoneda1 → TextBox10 → TxtMoneda2 →
    ''' TextBox51. Up walks the same chain backwards.
    ''' </summary>
    Private Sub TxtMoneda25_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda26.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda25.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda26.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox51.Focus()
        End Select
    End Sub

    Private Sub TextBox51_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox51.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox50.Focus()
        End Select
    End Sub

    Private Sub TextBox50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox50.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox51.Focus()
            Case Keys.Down
                TxtMoneda5.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox50.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps back to TextBox51, so the payment-entry block TextBox51 → TextBox50 → TxtMoneda5
    ''' → TxtMoneda6 → TxtMoneda4 loops. The bank, card and voucher groups each go Up to TxtMoneda4.
    ''' </summary>
    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()
            Case Keys.Down
                TextBox51.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The box never keeps focus: clicking or tabbing into it hands focus to TextBox50. TextBox25
    ''' does the same with TxtMoneda5, and TextBox8 with TextBox7.
    ''' </summary>
    Private Sub TextBox24_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.GotFocus
        TextBox50.Focus()
    End Sub

    Private Sub TextBox25_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.GotFocus
        TxtMoneda5.Focus()
    End Sub

    ''' <summary>
    ''' Bank group: Down cycles TextBox7 → TextBox11 → TextBox13 → TextBox14 and back to TextBox7.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.GotFocus
        TextBox7.Focus()
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox14.Focus()
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The card group has two fields, so both arrows from TextBox16 return to TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Starts a new payment line by clearing the entry boxes and putting -1 in LineaFP and 0 in
    ''' EstadoFP.
    ''' </summary>
    Private Sub CmdNuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuevo2.Click
        limpiarFP()
        LineaFP = -1
        EstadoFP = 0
        TextBox51.Focus()
    End Sub

    Private Sub CmdCargar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCargar1.Click
        AgregarFP()

    End Sub

    ''' <summary>
    ''' Converts the installment amount: TxtMoneda9 × TxtMoneda11 / TxtMoneda25, rounded to the
    ''' decimal count of the currency coded in TextBox20.Tag. Example: 10 × 1 / 3 = 3.333…, which
    ''' with 2 decimals gives 3.33. The operands are box texts converted implicitly, so they must be
    ''' numeric.
    ''' </summary>
    Private Sub CalcularImporteFactura()
        Dim Decimales As Integer
        Decimales = DecimalMoneda(TextBox20.Tag)
        TxtMoneda13.Text = Math.Round(TxtMoneda9.Text * TxtMoneda11.Text / TxtMoneda25.Text, Decimales)
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
        TxtMoneda13.TextoText(TxtMoneda13.Text)

    End Sub


    Private Sub TextBox26_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox28_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox28.GotFocus
        MoverLinea(sender, True)
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox28. '*' (42) opens the voucher-type lookup, but only while
    ''' cmdGrabar is enabled. The chosen key, through Val, loads a record whose NUMCODIGO column is
    ''' bound to the box's Text. Earlier bindings are cleared first so that Text carries only one
    ''' binding. e.Handled keeps the asterisk from being typed.
    ''' </summary>
    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        Dim CaracterASCII As Short = Asc(e.KeyChar)
        Dim ds As DataSet

        If CaracterASCII = 13 Then 'Enter
            TextBox28.Focus()
        End If

        If CaracterASCII = 42 And Me.cmdGrabar.Enabled = True Then
            ds = New DataSet
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")
            TextBox26.DataBindings.Clear()
            ds.Dispose()
            ds.Clear()
            ds = sentFuncion.DsRecorrerTabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Val(campo_clave_tablas), Principal.EmpCodigo)
            TextBox26.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))
            TextBox26.Text = TextBox26.Text.Trim()
            e.Handled = True
        End If

        ' A null character is swallowed rather than inserted.
        If CaracterASCII = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox28.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The typed code is upper-cased and looked up for the current company, and the result goes
    ''' into the Tag. A result of 0 means the code does not exist: the Tag stays 0, the description
    ''' stays empty, and focus returns to the box. Otherwise the description is fetched with the
    ''' same text.
    ''' </summary>
    Private Sub TextBox26_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox26.Validated
        Dim Codigo As Long
        Dim Descripcion As String

        TextBox26.Text = TextBox26.Text.ToUpper
        TextBox27.Text = ""

        Codigo = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox26.Text, Principal.EmpCodigo)
        TextBox26.Tag = Codigo

        If Codigo = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox26.Focus()
        Else
            Descripcion = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox26.Text, Principal.EmpCodigo)
            TextBox27.Text = Descripcion
        End If
    End Sub


    ''' <summary>
    ''' Lets through only digits, Backspace, Enter and '*'. Any other key, for example 'a', makes
    ''' InStr return 0, is turned into 0 and swallowed. Enter also moves focus to cmdGrabar2.
    ''' </summary>
    Private Sub TextBox28_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox28.KeyPress
        Dim CaracterASCII As Short = Asc(e.KeyChar)

        If InStr("0123456789" & Chr(Keys.Back) & Chr(Keys.Return) & "*", Chr(CaracterASCII)) = 0 Then
            CaracterASCII = 0
        Else
            If CaracterASCII = 13 Then 'enter
                cmdGrabar2.Focus()
            End If
        End If

        If CaracterASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up jumps to cmdGrabar2 and Down wraps to TextBox26, closing the voucher group's loop.
    ''' </summary>
    Private Sub TextBox28_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox28.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                cmdGrabar2.Focus()
            Case Keys.Down
                TextBox26.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Each call replaces detNCredito with a new, empty table. The column order comes from the Add
    ''' calls, not from the declarations: Lin, CodTipoFP, TipCom, DesTipCom, NroCredito, CodTipCom,
    ''' CodMoneda, Moneda, Importe, ImpRecibo, Cotizacion1, Cotizacion2, CantidadDecimales, LineaFP.
    ''' Any code that reads columns by position depends on that order.
    ''' </summary>
    Private Sub MakeTablaNCredito()
        Dim colLin As New DataColumn("Lin", GetType(Long))
        Dim colCodTipoFP As DataColumn
        Dim colTipCom As New DataColumn("TipCom", GetType(String))
        Dim colDesTipCom As DataColumn
        Dim colCodTipCom As DataColumn
        Dim colNroCredito As DataColumn
        Dim colCodMoneda As DataColumn
        Dim colMoneda As DataColumn
        Dim colImporte As DataColumn
        Dim colImpRecibo As DataColumn
        Dim colCotizacion1 As DataColumn
        Dim colCotizacion2 As DataColumn
        Dim colCantidadDecimales As DataColumn
        Dim colLineaFP As DataColumn

        detNCredito = New DataTable("detNCredito")
        'tabla de Detalle
        colDesTipCom = New DataColumn("DesTipCom", GetType(String))
        colCodTipCom = New DataColumn("CodTipCom", GetType(Long))
        colNroCredito = New DataColumn("NroCredito", GetType(String))
        colCodMoneda = New DataColumn("CodMoneda", GetType(Long))
        colMoneda = New DataColumn("Moneda", GetType(String))
        colImporte = New DataColumn("Importe", GetType(Decimal))
        colImpRecibo = New DataColumn("ImpRecibo", GetType(Decimal))
        colCotizacion1 = New DataColumn("Cotizacion1", GetType(Decimal))
        colCotizacion2 = New DataColumn("Cotizacion2", GetType(Decimal))
        colCantidadDecimales = New DataColumn("CantidadDecimales", GetType(Long))
        colLineaFP = New DataColumn("LineaFP", GetType(Long))
        colCodTipoFP = New DataColumn("CodTipoFP", GetType(Long))
        detNCredito.Columns.Add(colLin)
        detNCredito.Columns.Add(colCodTipoFP)
        detNCredito.Columns.Add(colTipCom)
        detNCredito.Columns.Add(colDesTipCom)
        detNCredito.Columns.Add(colNroCredito)
        detNCredito.Columns.Add(colCodTipCom)
        detNCredito.Columns.Add(colCodMoneda)
        detNCredito.Columns.Add(colMoneda)
        detNCredito.Columns.Add(colImporte)
        detNCredito.Columns.Add(colImpRecibo)
        detNCredito.Columns.Add(colCotizacion1)
        detNCredito.Columns.Add(colCotizacion2)
        detNCredito.Columns.Add(colCantidadDecimales)
        detNCredito.Columns.Add(colLineaFP)
    End Sub

    ''' <summary>
    ''' Enter moves to cmdGrabar2. Unlike TextBox28, this box does not filter which characters may
    ''' be typed.
    ''' </summary>
    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox29.KeyPress
        Dim CaracterASCII As Short = Asc(e.KeyChar)

        If CaracterASCII = 13 Then
            cmdGrabar2.Focus()
        End If
        If CaracterASCII = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox29_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox51.Focus()
            Case Keys.Down
                cmdGrabar2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Each call replaces detDefinido with a new, empty table. It has the same money columns as
    ''' detNCredito (Lin, CodTipoFP, CodMoneda, Moneda, Importe, ImpRecibo, Cotizacion1,
    ''' Cotizacion2, CantidadDecimales, LineaFP) and adds DesDefinido last. It has none of the
    ''' voucher columns.
    ''' </summary>
    Private Sub MakeTablaDefinido()
        Dim colLin As New DataColumn("Lin", GetType(Long))
        Dim colCodMoneda As DataColumn
        Dim colMoneda As New DataColumn("Moneda", GetType(String))
        Dim colImporte As DataColumn
        Dim colImpRecibo As DataColumn
        Dim colCotizacion1 As DataColumn
        Dim colCotizacion2 As DataColumn
        Dim colCantidadDecimales As DataColumn
        Dim colLineaFP As DataColumn
        Dim colCodTipoFP As DataColumn
        Dim colDesDefinido As DataColumn

        detDefinido = New DataTable("detDefinido")
        colCodMoneda = New DataColumn("CodMoneda", GetType(Long))
        colImporte = New DataColumn("Importe", GetType(Decimal))
        colImpRecibo = New DataColumn("ImpRecibo", GetType(Decimal))
        colCotizacion1 = New DataColumn("Cotizacion1", GetType(Decimal))
        colCotizacion2 = New DataColumn("Cotizacion2", GetType(Decimal))
        colCantidadDecimales = New DataColumn("CantidadDecimales", GetType(Long))
        colLineaFP = New DataColumn("LineaFP", GetType(Long))
        colCodTipoFP = New DataColumn("CodTipoFP", GetType(Long))
        colDesDefinido = New DataColumn("DesDefinido", GetType(String))
        detDefinido.Columns.Add(colLin)
        detDefinido.Columns.Add(colCodTipoFP)
        detDefinido.Columns.Add(colCodMoneda)
        detDefinido.Columns.Add(colMoneda)
        detDefinido.Columns.Add(colImporte)
        detDefinido.Columns.Add(colImpRecibo)
        detDefinido.Columns.Add(colCotizacion1)
        detDefinido.Columns.Add(colCotizacion2)
        detDefinido.Columns.Add(colCantidadDecimales)
        detDefinido.Columns.Add(colLineaFP)
        detDefinido.Columns.Add(colDesDefinido)

    End Sub

    ''' <summary>
    ''' On leaving, an empty box is filled with Label10's text, so the field never stays blank after
    ''' validation.
    ''' </summary>
    Private Sub TextBox29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.Validated
        If TextBox29.Text.Length = 0 Then TextBox29.Text = Me.Label10.Text
    End Sub

    Private Sub TextBox29_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox29.GotFocus
        MoverLinea(sender, True)
    End Sub

End Class
