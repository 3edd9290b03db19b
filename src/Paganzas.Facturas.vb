' Manages the grid of debit installments being paid. AgregarFactura validates the entry fields,
' MakeDatasetFacturas converts the typed amount between currencies and writes it into the
' detFactura table, and MakeStyleFacturas binds that table to dgFacturas. Clicking a grid row sets
' LineaFactu from its Lin column, and CargarLineaFactura reloads the fields with EstadoFactura =
' 2, so the next save overwrites that row instead of appending. LineaFactu and EstadoFactura are
' shared by these handlers, and Lin is kept equal to row position plus one because every row
' access uses LineaFactu - 1. TotalFacturas sums the amounts to pay against the total in
' TxtMoneda1.
Imports System.Math

Partial Public Class Paganzas
    Inherits System.Windows.Forms.Form

#Region " FACTURAS "

    Private Sub MakeDatasetFacturas()
        ' Once a line is written the provider field is locked; EliminarFactura unlocks it only
        ' when the table is empty again.
        TextBox3.Enabled = False
        ' Empty amount and rate fields become 0 so the Decimal conversions below do not fail on
        ' blank text.
        If TxtMoneda9.Text.Length = 0 Then TxtMoneda9.Text = 0
        If TxtMoneda11.Text.Length = 0 Then TxtMoneda11.Text = 0
        If TextBox9.Text.Length = 0 Then TextBox9.Text = 0
        If TxtMoneda14.Text.Length = 0 Then TxtMoneda14.Text = 0
        Dim Recibo As Decimal
        Dim Cotiza As Decimal
        Dim CotizaDia As Decimal
        Dim Vencida As Decimal
        Dim ImpRecibo As Decimal
        Dim Importe As Decimal
        Dim saldoMonedaPrincipal As Decimal
        Dim ImpAfectarMonedaPrincipal As Decimal
        Dim CantDecimales As Integer

        Recibo = TxtMoneda14.Text
        Cotiza = TxtMoneda11.Text
        CotizaDia = TxtMoneda25.Text
        CantDecimales = DecimalMoneda(TextBox20.Tag)
        Importe = Round(Importe, CantDecimales)
        ' The installment balance in the main currency is the balance times the debit's rate,
        ' rounded to the main currency's decimals; e.g. 100 × 7000 gives 700000.
        saldoMonedaPrincipal = Round(Recibo * Cotiza, candecimalMonedaPrincipal)

        Importe = TxtMoneda9.Text
        Vencida = TxtMoneda9.Text

        ' The amount is converted only when the currency code in TextBox6.Tag differs from the
        ' debit's; e.g. Vencida 0.33, CotizaDia 3 and Cotiza 1 give 0.99 at two decimals.
        If TextBox6.Tag <> TextBox20.Tag Then
            Importe = Round(Vencida * CotizaDia / Cotiza, CantDecimales)
        End If

        ImpAfectarMonedaPrincipal = Round(Vencida * TxtMoneda25.Text, candecimalMonedaPrincipal)

        ' The full balance is converted into the unit the user types, the inverse of the
        ' conversion above; e.g. Recibo 1, Cotiza 1 and CotizaDia 3 give 0.33 at two decimals.
        ImpRecibo = Round(Recibo * TxtMoneda11.Text / TxtMoneda25.Text, cantdecimalRecibo)

        ' Importe never exceeds the balance. When the user pays exactly the converted full
        ' balance, a rounding gap still settles the whole balance: with the numbers above, 0.33
        ' converts back to 0.99, but because Vencida equals ImpRecibo, Importe becomes 1.
        If Importe > Recibo Then
            Importe = Recibo
        ElseIf Importe < Recibo Then
            If Vencida = ImpRecibo Then
                Importe = Recibo
            End If
        End If

        ' detFactura is attached to myDataSet2 only on first use, since the grid binds through
        ' myDataSet2.tables("detFactura").
        If myDataSet2.Tables.Contains("detFactura") = False Then
            myDataSet2.Tables.Add(detFactura)
        End If
        ' EstadoFactura 2 is set by CargarLineaFactura. The row picked in the grid is overwritten
        ' in place and keeps its Lin, and the edit state is then reset so the next save appends.
        If EstadoFactura = 2 Then
            detFactura.Rows(LineaFactu - 1)("TipoCompro") = TextBox17.Text
            detFactura.Rows(LineaFactu - 1)("NumCompra") = TextBox18.Text
            detFactura.Rows(LineaFactu - 1)("Cuota") = TextBox19.Text

            detFactura.Rows(LineaFactu - 1)("Saldo") = Recibo
            detFactura.Rows(LineaFactu - 1)("Moneda") = TextBox20.Text
            detFactura.Rows(LineaFactu - 1)("CodMoneda") = TextBox20.Tag
            detFactura.Rows(LineaFactu - 1)("CodCompra") = TextBox18.Tag
            detFactura.Rows(LineaFactu - 1)("Importe") = Importe
            detFactura.Rows(LineaFactu - 1)("CotizacionDebito") = TxtMoneda11.Text
            detFactura.Rows(LineaFactu - 1)("CotizacionDia") = TxtMoneda25.Text
            ' This column holds the amount the user typed (Vencida), not the local ImpRecibo;
            ' TotalFacturas sums it and CargarLineaFactura reads it back into TxtMoneda9.
            detFactura.Rows(LineaFactu - 1)("ImpRecibo") = Vencida
            detFactura.Rows(LineaFactu - 1)("CantidadDecimales") = CantDecimales

            detFactura.Rows(LineaFactu - 1)("FecVcto") = TextBox21.Text
            detFactura.Rows(LineaFactu - 1)("saldoMonedaPrincipal") = saldoMonedaPrincipal
            detFactura.Rows(LineaFactu - 1)("CodPagare") = TextBox19.Tag
            detFactura.Rows(LineaFactu - 1)("SaldoCuota") = TxtMoneda14.Text
            detFactura.Rows(LineaFactu - 1)("ImpAfectarMonedaPrincipal") = ImpAfectarMonedaPrincipal
            LineaFactu = 0
            EstadoFactura = 0
        Else
            ' New lines are numbered one past the current count, which matches the renumbering in
            ' EliminarFactura; because Rows.Add appends, index linea - 1 is the row just added.
            Dim linea As Integer = detFactura.Rows.Count + 1

            Dim dr As DataRow = detFactura.NewRow()
            dr("Lin") = linea
            detFactura.Rows.Add(dr)
            detFactura.Rows(linea - 1)("TipoCompro") = TextBox17.Text
            detFactura.Rows(linea - 1)("NumCompra") = TextBox18.Text
            detFactura.Rows(linea - 1)("Cuota") = TextBox19.Text

            detFactura.Rows(linea - 1)("Saldo") = Recibo
            detFactura.Rows(linea - 1)("Moneda") = TextBox20.Text
            detFactura.Rows(linea - 1)("CodMoneda") = TextBox20.Tag
            detFactura.Rows(linea - 1)("CodCompra") = TextBox18.Tag
            detFactura.Rows(linea - 1)("Importe") = Importe
            detFactura.Rows(linea - 1)("CotizacionDebito") = TxtMoneda11.Text
            detFactura.Rows(linea - 1)("CotizacionDia") = TxtMoneda25.Text
            detFactura.Rows(linea - 1)("ImpRecibo") = Vencida
            detFactura.Rows(linea - 1)("CantidadDecimales") = CantDecimales

            detFactura.Rows(linea - 1)("FecVcto") = TextBox21.Text
            detFactura.Rows(linea - 1)("saldoMonedaPrincipal") = saldoMonedaPrincipal
            detFactura.Rows(linea - 1)("ImpAfectarMonedaPrincipal") = ImpAfectarMonedaPrincipal

            detFactura.Rows(linea - 1)("CodPagare") = TextBox19.Tag
            detFactura.Rows(linea - 1)("SaldoCuota") = TxtMoneda14.Text
        End If
    End Sub
    ''' <summary>
    ''' With a table style present, the grid shows only these ten columns, so codes such as
    ''' CodMoneda, CodCompra and CodPagare stay hidden while remaining in the table.
    ''' </summary>
    Private Sub MakeStyleFacturas()
        Dim ts1 As New DataGridTableStyle
        Dim gridCellStyle As DataGridTextBoxColumn
        ts1.MappingName = "detFactura"
        ts1.AlternatingBackColor = Color.LightGray

        gridCellStyle = New DataGridTextBoxColumn()
        ' Lin must stay the first column because dgFacturas_MouseUp reads column 0 of the clicked
        ' row as the line number.
        gridCellStyle.MappingName = "Lin"
        gridCellStyle.HeaderText = "Lin"
        gridCellStyle.Width = 20
        ts1.GridColumnStyles.Add(gridCellStyle)


        gridCellStyle = New DataGridTextBoxColumn()
        gridCellStyle.MappingName = "TipoCompro"
        gridCellStyle.HeaderText = "Comprobte"
        gridCellStyle.Width = 70
        ts1.GridColumnStyles.Add(gridCellStyle)

        gridCellStyle = New DataGridTextBoxColumn()
        gridCellStyle.MappingName = "NumCompra"
        gridCellStyle.HeaderText = "Numero"

        gridCellStyle.Width = 90
        ts1.GridColumnStyles.Add(gridCellStyle)

        gridCellStyle = New DataGridTextBoxColumn()
        gridCellStyle.MappingName = "Cuota"
        gridCellStyle.HeaderText = "Nro.Cuota"

        gridCellStyle.Width = 90
        ts1.GridColumnStyles.Add(gridCellStyle)

        gridCellStyle = New DataGridTextBoxColumn()
        gridCellStyle.MappingName = "ImpRecibo"
        gridCellStyle.HeaderText = "Importe a Pagar"

        gridCellStyle.Width = 130
        ts1.GridColumnStyles.Add(gridCellStyle)

        gridCellStyle = New DataGridTextBoxColumn()
        gridCellStyle.MappingName = "Moneda"
        gridCellStyle.HeaderText = "Moneda"

        gridCellStyle.Width = 60
        ts1.GridColumnStyles.Add(gridCellStyle)

        gridCellStyle = New DataGridTextBoxColumn()
        gridCellStyle.MappingName = "CotizacionDebito"
        gridCellStyle.HeaderText = "Cotizacion"

        gridCellStyle.Width = 90
        ts1.GridColumnStyles.Add(gridCellStyle)

        gridCellStyle = New DataGridTextBoxColumn()
        gridCellStyle.MappingName = "Importe"
        gridCellStyle.HeaderText = "Importe Afectar"

        gridCellStyle.Width = 100
        ts1.GridColumnStyles.Add(gridCellStyle)

        gridCellStyle = New DataGridTextBoxColumn()
        gridCellStyle.MappingName = "FecVcto"
        gridCellStyle.HeaderText = "Vencimiento"

        gridCellStyle.Width = 90
        ts1.GridColumnStyles.Add(gridCellStyle)

        gridCellStyle = New DataGridTextBoxColumn()
        gridCellStyle.MappingName = "SaldoCuota"
        gridCellStyle.HeaderText = "Saldo Cuota Debito"

        gridCellStyle.Width = 90
        ts1.GridColumnStyles.Add(gridCellStyle)


        ts1.SelectionBackColor = Color.PaleGreen
        ' Lines change only through the entry fields, never by typing in the grid.
        dgFacturas.ReadOnly = True

        ' Clearing first lets this run after every add or delete without piling up a second style
        ' for detFactura.
        dgFacturas.TableStyles.Clear()
        dgFacturas.TableStyles.Add(ts1)
    End Sub
    ''' <summary>
    ''' With EstadoFactura back at 0, the next AgregarFactura appends instead of overwriting the row
    ''' last loaded.
    ''' </summary>
    Public Sub AgregarNuevaFactura()
        limpiarFactura()
        LineaFactu = 0
        EstadoFactura = 0
        TextBox17.Focus()
    End Sub
    ''' <summary>
    ''' Copies row LineaFactu - 1 back into the entry fields, so LineaFactu must be a valid 1-based
    ''' line, as set by dgFacturas_MouseUp. TxtMoneda25 is not reloaded, so a re-save uses the day
    ''' rate shown at that moment.
    ''' </summary>
    Public Sub CargarLineaFactura()

        TextBox17.Text = detFactura.Rows(LineaFactu - 1)("TipoCompro")
        TextBox18.Text = detFactura.Rows(LineaFactu - 1)("NumCompra")
        TextBox19.Text = detFactura.Rows(LineaFactu - 1)("Cuota")
        TxtMoneda9.Text = detFactura.Rows(LineaFactu - 1)("ImpRecibo")
        TextBox20.Text = detFactura.Rows(LineaFactu - 1)("Moneda")
        TxtMoneda11.Text = detFactura.Rows(LineaFactu - 1)("CotizacionDebito")
        TxtMoneda14.Text = detFactura.Rows(LineaFactu - 1)("SaldoCuota")
        TextBox21.Text = detFactura.Rows(LineaFactu - 1)("FecVcto")
        TextBox20.Tag = detFactura.Rows(LineaFactu - 1)("CodMoneda")
        TextBox18.Tag = detFactura.Rows(LineaFactu - 1)("CodCompra")
        TextBox19.Tag = detFactura.Rows(LineaFactu - 1)("CodPagare")

        TextBox17.Focus()
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)
        ' From here a save overwrites this row, and TotalFacturas leaves this line out of the
        ' total because the same amount now sits in TxtMoneda9.
        EstadoFactura = 2
        TotalFacturas()
    End Sub

    ''' <summary>
    ''' Fields are checked in entry order and the first empty one gets focus; rates and balance are
    ''' not checked here, because MakeDatasetFacturas defaults them to 0.
    ''' </summary>
    Public Sub AgregarFactura()
        If TextBox17.Text.Length = 0 Then
            Mensaje("Ingrese Tipo de Comprobante")

            TextBox17.Focus()
            Exit Sub
        End If
        If TextBox18.Text.Length = 0 Then
            Mensaje("Ingrese Número de Comprobante")
            TextBox18.Focus()
            Exit Sub
        End If
        If TextBox19.Text.Length = 0 Then
            Mensaje("Ingrese el Número de Cuota")
            TextBox19.Focus()
            Exit Sub
        End If
        If TxtMoneda9.Text.Length = 0 Then
            Mensaje("Ingrese Monto a Cobrar")
            TxtMoneda9.Focus()
            Exit Sub
        End If

        MakeDatasetFacturas()
        MakeStyleFacturas()


        dgFacturas.DataSource = myDataSet2.tables("detFactura")


    End Sub
    ''' <summary>
    ''' The installment, currency and TxtMoneda13 codes are reset to 0, while TextBox17.Tag and
    ''' TextBox18.Tag keep their last values.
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
    Private Sub EliminarFactura()

        Dim frm As frmMensaje
        Dim linea As Integer
        ' A positive LineaFactu means a line is selected. With 0, or -1 after CmdNuevo1, nothing
        ' happens.
        If LineaFactu > 0 Then
            frm = New frmMensaje
            frm.lblMensaje.Text = "Desea eliminar el comprobante"
            frm.ShowDialog()
            If frm.DialogResult = Windows.Forms.DialogResult.Yes Then

                Dim dscompra As New DataSet

                linea = LineaFactu - 1
                detFactura.Rows(linea).Delete()
                For linea = 0 To detFactura.Rows.Count - 1
                    detFactura.Rows(linea)("Lin") = linea + 1
                Next
                MakeStyleFacturas()
                dgFacturas.DataSource = myDataSet2.tables("detFactura")


                limpiarFactura()
                EstadoFactura = 0
                LineaFactu = 0

                ' With no lines left, the provider field is unlocked again.
                If detFactura.Rows.Count = 0 Then TextBox3.Enabled = True

            End If
            ' The dialog is disposed whatever the answer was.
            frm.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Runs only while saving is enabled. It sums the typed amounts, leaves out the line being
    ''' edited and shows what remains of TxtMoneda1. E.g. with 500 and lines of 200 and 150 it shows
    ''' 350 and 150; while the 150 line is being edited it shows 200 and 300.
    ''' </summary>
    Private Sub TotalFacturas()
        If cmdGrabar.Enabled Then
            Dim Total As Decimal, TotalOrig As Decimal
            For i As Integer = 1 To detFactura.Rows.Count
                Total += detFactura.Rows(i - 1)("ImpRecibo")
            Next
            If EstadoFactura = 2 Then
                If TxtMoneda9.TextLength = 0 Then TxtMoneda9.Text = 0
                Total -= TxtMoneda9.Text
            End If
            TotalOrig = TxtMoneda1.Text - Total
            TxtMoneda12.TextoText(Total)
            TxtMoneda15.TextoText(TotalOrig)
        End If

    End Sub

    ''' <summary>
    ''' Enter (13) moves to the number field, and '*' (42) opens a search of installments with a
    ''' nonzero balance for the provider in TextBox3.Tag.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
                TextBox18.Focus()
            Case 42
                Campo_clave_tablas = 0
                CodigoBus = "F.CODCOMPRA"
                DescripcionBus = "CAST(C.NUMCOMPRA AS VARCHAR) + ' ' + RTRIM(T.NUMTIPOCOMPRO) + ' - CUOTA ' + CAST(F.NUMEROCUOTA AS VARCHAR) + ' - VENCE EL ' + CONVERT(VARCHAR(10), F.FECHAVCTO, 103)"
                NumCodigoBus = "LTRIM(STR(SALDOCUOTA,20,  2))"
                NombretablaBus = "FACTURAPAGAR F INNER JOIN COMPRAS C ON C.CODCOMPRA = F.CODCOMPRA INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE"
                ' Campo_clave_tablas is reset to 0 beforehand, so only a nonzero value after the
                ' search counts as a pick. The picked key is a CODCOMPRA, from which the voucher
                ' type, its description and the purchase number are filled.
                Buscar_Tabla(NombretablaBus, DescripcionBus, CodigoBus, NumCodigoBus, "Buscar Débito", "F.SALDOCUOTA <> 0 AND C.CODPROVEEDOR = " & TextBox3.Tag & " AND F.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "COMPRAS", "CODCOMPRA", Campo_clave_tablas, EmpCodigo)
                    TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox17.Tag, EmpCodigo)
                    TextBox23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox17.Tag, EmpCodigo)
                    TextBox18.Text = sentFuncion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", Campo_clave_tablas, EmpCodigo)
                    TextBox18.Focus()
                End If
                ' Zeroing KeyAscii marks the '*' as handled so it is not typed into the box, while
                ' Enter is passed on.
                KeyAscii = 0
        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub



    ''' <summary>
    ''' The line number comes from the Lin cell (column 0) of the clicked row, not from hti.Row. Any
    ''' exception while reading it or loading the line is swallowed by the empty Catch.
    ''' </summary>
    Private Sub dgFacturas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFacturas.MouseUp
        Try
            Dim hti As DataGrid.HitTestInfo
            With CType(sender, DataGrid)
                hti = .HitTest(e.X, e.Y)
                LineaFactu = CInt(dgFacturas.Item(hti.Row, 0))
                dgFacturas.Select(hti.Row)
                CargarLineaFactura()
            End With
        Catch
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' After a confirmed deletion EstadoFactura is 0, so every remaining line counts in the total.
    ''' </summary>
    Private Sub CmdBorrar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdBorrar1.Click
        EliminarFactura()
        TotalFacturas()
    End Sub

    ''' <summary>
    ''' Validated runs after focus has left, so Exit Sub with Focus only pulls the user back and
    ''' cancels nothing. A provider must be entered before the voucher type.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If cmdGrabar.Enabled Then
            If TextBox3.Text.Length = 0 Then
                Mensaje("Ingrese Codigo del Proveedor")
                TextBox3.Focus()
                Exit Sub
            End If
            If TextBox17.Text.Trim.Length > 0 Then
                TextBox17.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox17.Text, EmpCodigo)
                ' A Validar_Tabla result of 0 is treated as an unknown voucher type.
                If TextBox17.Tag = 0 Then
                    Mensaje("Tipo de comprobante no esta definido")
                    TextBox17.Focus()
                    Exit Sub
                End If
                TextBox23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox17.Text, EmpCodigo)
                ' A description of "0" is treated as not found and shown blank.
                If TextBox23.Text = "0" Then
                    TextBox23.Text = ""
                End If
            Else
                TextBox23.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            Case 13
                TextBox19.Focus()
            Case 42
                Campo_clave_tablas = 0
                ' DISTINCT collapses the repeated rows that several unpaid installments of one
                ' purchase would produce.
                CodigoBus = " DISTINCT F.CODCOMPRA"
                DescripcionBus = "RTRIM(C.NUMCOMPRA)+ ' ' + RTRIM(T.NUMTIPOCOMPRO)+ ' ' + CONVERT(VARCHAR(10), FECHACOMPRA, 103) "
                NumCodigoBus = "CONVERT(VARCHAR(20),OP.NROORDEN) + ' OP'"
                ' The inner join with ORDENPAGO lists only purchases that have a payment order,
                ' and its NROORDEN is shown beside each one.
                NombretablaBus = "FACTURAPAGAR F INNER JOIN COMPRAS C ON C.CODCOMPRA = F.CODCOMPRA INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN ORDENPAGO OP ON OP.CODCOMPRA = C.CODCOMPRA"
                ' The search is narrowed to the provider in TextBox3.Tag and to the voucher type
                ' resolved into TextBox17.Tag, so the type must be entered first.
                Buscar_Tabla(NombretablaBus, DescripcionBus, CodigoBus, NumCodigoBus, "Buscar Compra", "F.SALDOCUOTA <> 0 AND C.CODPROVEEDOR = " & TextBox3.Tag & "  AND C.CODCOMPROBANTE = " & TextBox17.Tag & " AND F.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    ' The purchase key goes into TextBox18.Tag, which MakeDatasetFacturas stores
                    ' as CodCompra.
                    TextBox18.Tag = Val(Campo_clave_tablas)
                    TextBox18.Text = sentFuncion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", Campo_clave_tablas, EmpCodigo)
                    TextBox19.Focus()
                End If
                KeyAscii = 0
        End Select
        If KeyAscii = 0 Then e.Handled = True
    End Sub

#End Region

End Class
