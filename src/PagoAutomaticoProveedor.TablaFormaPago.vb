' Loads the invoices affected by a receipt into the "detFactura" grid and manages the
' "detFormaPago" table of payment lines shown in dgformas. Loading and entry both stage values in
' the form's text boxes: each reader row or entered payment is copied into controls first, then
' copied from those controls into a DataTable row. crearTablaFormaPago must run before
' MakeDatasetFormaPago, which attaches the table to myDataSet the first time and either edits or
' appends a line depending on EstadoFP and LineaFP. MoverLinea draws a six-piece frame around a
' given control.
Partial Public Class PagoAutomaticoProveedor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds myDataSet2 from scratch on every call, so earlier invoice rows are dropped before
    ''' the reader for TextBox1.Text and EmpCodigo is read.
    ''' </summary>
    Private Sub CargarFacturaAfectada()
        myDataSet2 = New DataSet
        MakeTableFacturas()
        Dim dr As SqlClient.SqlDataReader = SentPaganzas.Paganzas_FacturaAfectada(TextBox1.Text, EmpCodigo)
        limpiarFactura()
        Try
            ' The text boxes act as a one-row buffer: each reader row is written into them,
            ' MakeDatasetFacturas copies them into the table, and limpiarFactura clears them
            ' before the next row.
            While dr.Read

                Me.TextBox17.Text = dr("NUMTIPOCOMPRO")
                Me.TextBox23.Text = dr("DESCOMPROBANTE")
                Me.TextBox18.Text = dr("NUMCOMPRA")
                Me.TextBox18.Tag = dr("CODCOMPRA")
                Me.TextBox20.Text = dr("NUMMONEDADEB")
                Me.TextBox20.Tag = dr("CODMONEDADEBITO")
                Me.TextBox19.Text = dr("NUMEROCUOTA")
                ' The cuota Tag is always reset to 0 here rather than read from the reader.
                Me.TextBox19.Tag = 0
                Me.TxtMoneda13.Text = dr("IMPORTEDEBITO")
                ' TxtMoneda13 and TxtMoneda14 both start from the same IMPORTEDEBITO value.
                Me.TxtMoneda14.Text = dr("IMPORTEDEBITO")
                Me.TxtMoneda11.Text = dr("COTIZACION1DEBITO")
                ' Converts the debit amount into the receipt currency through the two rates, e.g.
                ' 100 × 40 / 20 = 200, rounded to cantdecimalRecibo places.
                Me.TxtMoneda9.Text = Math.Round((CDbl(Me.TxtMoneda13.Text) * CDbl(Me.TxtMoneda11.Text)) / dr("COTIZACIONRECIBO"), Me.cantdecimalRecibo)
                Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
                Me.TxtMoneda13.TextoSQL(Me.TxtMoneda13.Text)
                Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
                Me.TxtMoneda14.TextoSQL(Me.TxtMoneda14.Text)
                MakeDatasetFacturas()
                limpiarFactura()
            End While
        Finally
            ' Closing in Finally releases the reader even if copying a row throws.
            dr.Close()
        End Try
        MakeStyleFacturas()
        ' Binding happens only after the loop, so the grid sees the finished table once.
        Me.dgFacturas.DataSource = myDataSet2.tables("detFactura")
    End Sub
    ''' <summary>
    ''' Replaces the detFormaPago field with a new, empty table each call; it is not attached to
    ''' myDataSet here.
    ''' </summary>
    Private Sub crearTablaFormaPago()
        detFormaPago = New DataTable("detFormaPago")
        Dim C1 As New DataColumn("Lin", GetType(System.Int64))
        detFormaPago.Columns.Add(C1)

        Dim C2 As New DataColumn("TipoPago", GetType(System.String))
        detFormaPago.Columns.Add(C2)
        Dim C3 As New DataColumn("DesPago", GetType(System.String))
        Dim C4 As New DataColumn("CodTipoPago", GetType(System.Int64))
        detFormaPago.Columns.Add(C4)
        ' DesPago is added after CodTipoPago, so table column order differs from declaration
        ' order; the grid style maps by name, so display order is unaffected.
        detFormaPago.Columns.Add(C3)

        Dim C5 As New DataColumn("Moneda", GetType(System.String))
        detFormaPago.Columns.Add(C5)
        Dim C6 As New DataColumn("DesMoneda", GetType(System.String))
        detFormaPago.Columns.Add(C6)
        Dim C7 As New DataColumn("CodMoneda", GetType(System.Int64))
        detFormaPago.Columns.Add(C7)

        ' Importe and both rates are kept as strings, as typed in the controls, while ImpRecibo
        ' and DecimalMonedaPrincipal are Decimal.
        Dim C8 As New DataColumn("Importe", GetType(System.String))
        detFormaPago.Columns.Add(C8)
        Dim C14 As New DataColumn("ImpRecibo", GetType(System.Decimal))
        detFormaPago.Columns.Add(C14)

        Dim C9 As New DataColumn("Cotizacion1", GetType(System.String))
        detFormaPago.Columns.Add(C9)
        Dim C10 As New DataColumn("Cotizacion2", GetType(System.String))
        detFormaPago.Columns.Add(C10)

        Dim C11 As New DataColumn("CantidadDecimales", GetType(System.Int64))
        detFormaPago.Columns.Add(C11)

        Dim C12 As New DataColumn("ImporteMonedaPrincipal", GetType(System.String))
        detFormaPago.Columns.Add(C12)
        Dim C13 As New DataColumn("DecimalMonedaPrincipal", GetType(System.Decimal))
        detFormaPago.Columns.Add(C13)

        Dim C15 As New DataColumn("NumBanco", GetType(System.String))
        detFormaPago.Columns.Add(C15)
        Dim C16 As New DataColumn("DesBanco", GetType(System.String))
        detFormaPago.Columns.Add(C16)
        Dim C20 As New DataColumn("NumeroCheque", GetType(System.String))
        detFormaPago.Columns.Add(C20)
        Dim C17 As New DataColumn("CodBanco", GetType(System.Int64))
        detFormaPago.Columns.Add(C17)

        Dim C18 As New DataColumn("Vencimiento", GetType(System.String))
        detFormaPago.Columns.Add(C18)
        Dim C19 As New DataColumn("Beneficiario", GetType(System.String))
        detFormaPago.Columns.Add(C19)
    End Sub
    ''' <summary>
    ''' Writes the payment currently held in the entry controls into detFormaPago, editing line
    ''' LineaFP when EstadoFP is 2 and appending otherwise.
    ''' </summary>
    Private Sub MakeDatasetFormaPago()
        Me.TextBox6.Enabled = False
        Me.TxtMoneda25.Enabled = False
        Me.TxtMoneda26.Enabled = False
        Dim cd As Long
        Dim ImpRe, CantRe As Decimal
        ' Empty amount fields are set to 0 so the CDbl conversions below do not fail on an empty
        ' string.
        If Me.TxtMoneda4.Text.Length = 0 Then Me.TxtMoneda4.Text = 0
        If Me.TextBox6.Text.Length = 0 Then Me.TextBox6.Text = 0
        ' Amount in receipt currency: amount × rate 1 / receipt rate, e.g. 500 × 2 / 4 = 250,
        ' rounded to cantdecimalRecibo.
        ImpRe = Math.Round((CDbl(Me.TxtMoneda4.Text) * CDbl(Me.TxtMoneda5.Text)) / CDbl(Me.TxtMoneda25.Text), Me.cantdecimalRecibo)
        cd = DecimalMoneda(TextBox50.Tag)

        ' Amount in the principal currency is amount × rate 1 with no division, e.g. 500 × 2 =
        ' 1000, rounded to candecimalMonedaPrincipal.
        CantRe = Math.Round((CDbl(Me.TxtMoneda4.Text) * CDbl(Me.TxtMoneda5.Text)), Me.candecimalMonedaPrincipal)

        ' The table is attached lazily on the first payment line.
        If myDataSet.Tables.Contains("detFormaPago") = False Then
            myDataSet.Tables.Add(detFormaPago)
        End If
        ' LineaFP is 1-based, so the row index is LineaFP - 1; Lin itself is left unchanged on
        ' edit.
        If EstadoFP = 2 Then
            detFormaPago.Rows(LineaFP - 1).Item("TipoPago") = TextBox51.Text
            detFormaPago.Rows(LineaFP - 1).Item("CodTipoPago") = TextBox51.Tag
            detFormaPago.Rows(LineaFP - 1).Item("DesPago") = TextBox24.Text
            detFormaPago.Rows(LineaFP - 1).Item("Moneda") = TextBox50.Text
            detFormaPago.Rows(LineaFP - 1).Item("DesMoneda") = TextBox25.Text
            detFormaPago.Rows(LineaFP - 1).Item("CodMoneda") = TextBox50.Tag
            detFormaPago.Rows(LineaFP - 1).Item("Cotizacion1") = Me.TxtMoneda5.Text
            detFormaPago.Rows(LineaFP - 1).Item("Cotizacion2") = Me.TxtMoneda6.Text
            detFormaPago.Rows(LineaFP - 1).Item("Importe") = Me.TxtMoneda4.Text
            detFormaPago.Rows(LineaFP - 1).Item("ImpRecibo") = ImpRe
            detFormaPago.Rows(LineaFP - 1).Item("CantidadDecimales") = cd
            detFormaPago.Rows(LineaFP - 1).Item("ImporteMonedaPrincipal") = CantRe
            detFormaPago.Rows(LineaFP - 1).Item("DecimalMonedaPrincipal") = Me.candecimalMonedaPrincipal

            detFormaPago.Rows(LineaFP - 1).Item("NumBanco") = TextBox7.Text
            detFormaPago.Rows(LineaFP - 1).Item("DesBanco") = TextBox8.Text
            detFormaPago.Rows(LineaFP - 1).Item("NumeroCheque") = TextBox11.Text
            detFormaPago.Rows(LineaFP - 1).Item("CodBanco") = TextBox7.Tag
            detFormaPago.Rows(LineaFP - 1).Item("Vencimiento") = TextBox13.Text
            detFormaPago.Rows(LineaFP - 1).Item("Beneficiario") = TextBox14.Text
            ' Resetting both values returns the next call to append mode.
            LineaFP = 0
            EstadoFP = 0
        Else

            ' Lin is numbered one past the current count, so it matches the row's position only
            ' while rows are only ever appended at the end.
            Dim Nlinea As Integer = detFormaPago.Rows.Count + 1
            Dim fila As DataRow

            fila = detFormaPago.NewRow()

            fila("Lin") = Nlinea
            ' The row is added first and then filled through Rows(Nlinea - 1), which relies on the
            ' new row being the last one.
            detFormaPago.Rows.Add(fila)
            detFormaPago.Rows(Nlinea - 1).Item("TipoPago") = TextBox51.Text
            detFormaPago.Rows(Nlinea - 1).Item("CodTipoPago") = Me.TextBox51.Tag
            detFormaPago.Rows(Nlinea - 1).Item("DesPago") = Me.TextBox24.Text
            detFormaPago.Rows(Nlinea - 1).Item("Moneda") = Me.TextBox50.Text
            detFormaPago.Rows(Nlinea - 1).Item("DesMoneda") = Me.TextBox25.Text
            detFormaPago.Rows(Nlinea - 1).Item("CodMoneda") = Me.TextBox50.Tag
            detFormaPago.Rows(Nlinea - 1).Item("Cotizacion1") = Me.TxtMoneda5.Text
            detFormaPago.Rows(Nlinea - 1).Item("Cotizacion2") = Me.TxtMoneda6.Text
            detFormaPago.Rows(Nlinea - 1).Item("Importe") = Me.TxtMoneda4.Text
            detFormaPago.Rows(Nlinea - 1).Item("ImpRecibo") = ImpRe
            detFormaPago.Rows(Nlinea - 1).Item("CantidadDecimales") = cd
            detFormaPago.Rows(Nlinea - 1).Item("ImporteMonedaPrincipal") = CantRe
            detFormaPago.Rows(Nlinea - 1).Item("DecimalMonedaPrincipal") = Me.candecimalMonedaPrincipal

            detFormaPago.Rows(Nlinea - 1).Item("NumBanco") = TextBox7.Text
            detFormaPago.Rows(Nlinea - 1).Item("DesBanco") = TextBox8.Text
            detFormaPago.Rows(Nlinea - 1).Item("NumeroCheque") = TextBox11.Text
            detFormaPago.Rows(Nlinea - 1).Item("CodBanco") = TextBox7.Tag
            detFormaPago.Rows(Nlinea - 1).Item("Vencimiento") = TextBox13.Text
            detFormaPago.Rows(Nlinea - 1).Item("Beneficiario") = TextBox14.Text

        End If
    End Sub
    ''' <summary>
    ''' Only the mapped columns appear in dgformas; the code columns, ImpRecibo, CantidadDecimales
    ''' and the principal-currency values stay in the table but are hidden.
    ''' </summary>
    Private Sub MakeStyleFormaPago()
        Dim cts As New DataGridTableStyle
        cts.MappingName = "detFormaPago"
        cts.AlternatingBackColor = Color.LightGray

        Dim LinCol As New DataGridTextBoxColumn
        LinCol.MappingName = "Lin"
        LinCol.HeaderText = "Lin"
        LinCol.Width = 20
        cts.GridColumnStyles.Add(LinCol)

        Dim TP As New DataGridTextBoxColumn
        TP.MappingName = "TipoPago"
        TP.HeaderText = "F.C."
        TP.Width = 60
        cts.GridColumnStyles.Add(TP)

        Dim Descrip As New DataGridTextBoxColumn
        Descrip.MappingName = "DesPago"
        Descrip.HeaderText = "Forma de Pago"
        Descrip.Width = 90
        cts.GridColumnStyles.Add(Descrip)

        Dim CodHaber As New DataGridTextBoxColumn
        CodHaber.MappingName = "Moneda"
        CodHaber.HeaderText = "Moneda"
        CodHaber.Width = 90
        cts.GridColumnStyles.Add(CodHaber)

        ' No HeaderText is set, so this column shows the default header.
        Dim DesHaber As New DataGridTextBoxColumn
        DesHaber.MappingName = "DesMoneda"
        DesHaber.Width = 90
        cts.GridColumnStyles.Add(DesHaber)

        Dim Cot1 As New DataGridTextBoxColumn
        Cot1.MappingName = "Cotizacion1"
        Cot1.HeaderText = "Cotizacion 1"
        Cot1.Width = 90
        cts.GridColumnStyles.Add(Cot1)

        Dim Cot2 As New DataGridTextBoxColumn
        Cot2.MappingName = "Cotizacion2"
        Cot2.HeaderText = "Cotizacion 2"
        Cot2.Width = 90
        cts.GridColumnStyles.Add(Cot2)

        Dim Impo As New DataGridTextBoxColumn
        Impo.MappingName = "Importe"
        Impo.HeaderText = "Importe"
        Impo.Width = 90
        cts.GridColumnStyles.Add(Impo)

        Dim NumBa As New DataGridTextBoxColumn
        NumBa.MappingName = "NumBanco"
        NumBa.HeaderText = "Banco"
        NumBa.Width = 90
        cts.GridColumnStyles.Add(NumBa)

        Dim DesBa As New DataGridTextBoxColumn
        DesBa.MappingName = "DesBanco"
        DesBa.HeaderText = "Descripcion"
        DesBa.Width = 90
        cts.GridColumnStyles.Add(DesBa)

        Dim Numcheque As New DataGridTextBoxColumn
        Numcheque.MappingName = "NumeroCheque"
        Numcheque.HeaderText = "Numero de Cheque"
        Numcheque.Width = 90
        cts.GridColumnStyles.Add(Numcheque)

        Dim Vencheque As New DataGridTextBoxColumn
        Vencheque.MappingName = "Vencimiento"
        Vencheque.HeaderText = "Vencimiento"
        Vencheque.Width = 90
        cts.GridColumnStyles.Add(Vencheque)

        Dim benefic As New DataGridTextBoxColumn
        benefic.MappingName = "Beneficiario"
        benefic.HeaderText = "Beneficiario"
        benefic.Width = 90
        cts.GridColumnStyles.Add(benefic)

        cts.SelectionBackColor = System.Drawing.Color.PaleGreen

        dgformas.ReadOnly = True
        ' Clearing first lets the method run again without adding a second style for the same
        ' mapping name.
        dgformas.TableStyles.Clear()
        dgformas.TableStyles.Add(cts)
    End Sub

    ''' <summary>
    ''' Objeto is late-bound, so any control exposing Location, Width and Height works; the lines
    ''' are repositioned even when Mostrar is False.
    ''' </summary>
    Public Sub MoverLinea(ByVal Objeto As Object, ByVal Mostrar As Boolean)
        ' Bringing the lines to the front keeps them drawn above overlapping controls.
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        ' For a control at (100,50), 80 wide and 20 high: Linea1 runs down the left from y 25 to
        ' 70, Linea6 across the top at y 25 from x 98 to 162, and Linea5 down from there to y 50.
        Linea1.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, 3, 45)
        ' The bottom edge uses a fixed offset of 19 rather than Height, so it lines up only for
        ' controls about 20 pixels high.
        Linea2.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y + 19, Objeto.Width + 4, 3)
        Linea3.SetBounds(Objeto.Location.X + Objeto.Width - 1, Objeto.Location.Y - 2, 3, Objeto.Height + 2)
        ' Linea4 closes the notch on the right: with the same example it spans x 164 to 179 at y
        ' 48, meeting Linea3, which runs down the right side.
        Linea4.SetBounds(Objeto.Location.X + Objeto.Width - 16, Objeto.Location.Y - 2, 15, 3)
        Linea5.SetBounds(Objeto.Location.X + Objeto.Width - 18, Objeto.Location.Y - 25, 3, 25)
        Linea6.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, Objeto.Width - 16, 3)
    End Sub
End Class
