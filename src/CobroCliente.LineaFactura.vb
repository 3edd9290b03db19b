Partial Public Class CobroCliente
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Private campo_clave_tablas As Int64

#End Region

    ''' <summary>
    ''' Flag for the comprobante entered in TextBox18. TextBox18_Validated sets it to 0 on entry and
    ''' to 1 only at the end of the promissory-note path, once the client, balance and currency
    ''' checks all pass. A sale found in FACTURACOBRAR leaves it at 0.
    ''' </summary>
    Private EsUnPagare As Int32
    Private LineaFactu As Integer
    ''' <summary>
    ''' Set to 2 while the entry fields show a line already in detFactura, and to 0 after a
    ''' deletion. At 2, TotalFacturas leaves the shown line's amount out of the sum, and
    ''' TextBox18_Validated skips the whole comprobante lookup.
    ''' </summary>
    Private EstadoFactura As Integer ' estado = 0 NO EXISTE, ESTADO =2 EXISTE

    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda9 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda11 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda12 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Copies the selected detFactura row into the entry fields, with display numbers in Text and
    ''' internal codes in Tag. LineaFactu must lie between 1 and the row count, or Rows throws; when
    ''' the call comes from dgFacturas_MouseUp, that exception is caught there and the load is
    ''' abandoned.
    ''' </summary>
    Public Sub CargarLineaFactura()

        TextBox17.Text = detFactura.Rows(LineaFactu - 1).Item("TipoCompro")
        TextBox18.Text = detFactura.Rows(LineaFactu - 1).Item("Numventa")
        TextBox19.Text = detFactura.Rows(LineaFactu - 1).Item("Cuota")
        TxtMoneda9.Text = detFactura.Rows(LineaFactu - 1).Item("ImpRecibo")
        TextBox20.Text = detFactura.Rows(LineaFactu - 1).Item("Moneda")
        TxtMoneda11.Text = detFactura.Rows(LineaFactu - 1).Item("CotizacionDebito")
        TxtMoneda14.Text = detFactura.Rows(LineaFactu - 1).Item("SaldoCuota")
        TextBox21.Text = detFactura.Rows(LineaFactu - 1).Item("FecVcto")
        ' The Tags keep the codes behind the displayed numbers. TextBox20.Tag is the currency code
        ' that TextBox18_Validated compares with the receipt currency in TextBox6.Tag.
        TextBox20.Tag = detFactura.Rows(LineaFactu - 1).Item("CodMoneda")
        TextBox18.Tag = detFactura.Rows(LineaFactu - 1).Item("Codventa")
        TextBox19.Tag = detFactura.Rows(LineaFactu - 1).Item("CodPagare")

        TextBox17.Focus()
        ' Must be set before TotalFacturas so the loaded line is not counted twice. With lines of
        ' 200 and 150 and the 150 line loaded, the listed total shows 200.
        EstadoFactura = 2
        TotalFacturas()

    End Sub

    ''' <summary>
    ''' Checks the four required entry fields in screen order and stops at the first empty one, with
    ''' a message and the focus there. Only after all four pass does it call MakeDatasetFacturas and
    ''' MakeStyleFacturas and rebind dgFacturas to the detFactura table in myDataSet2. Only Length
    ''' is tested, so a field holding just spaces passes.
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

        Call MakeDatasetFacturas()
        Call MakeStyleFacturas()
        dgFacturas.DataSource = myDataSet2.tables("detFactura")

    End Sub

    ''' <summary>
    ''' Empties the entry fields and puts the code Tags of TextBox19, TextBox20 and TxtMoneda13 back
    ''' to 0. TextBox17.Tag and TextBox18.Tag keep their values until TextBox17_Validated or
    ''' TextBox18_Validated assign them again.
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
    ''' After a Yes in the confirmation dialog, removes the selected line, renumbers the rest,
    ''' rebinds the grid, empties the entry fields and sets EstadoFactura to 0. With no selected
    ''' line (LineaFactu 0), no question is asked.
    ''' </summary>
    Private Sub EliminarFactura()
        Dim m As frmMensaje
        Dim i As Integer
        Dim ds As DataSet

        If LineaFactu = 0 Then
            Exit Sub
        End If
        m = New frmMensaje
        m.lblMensaje.Text = "Desea eliminar el comprobante"
        m.ShowDialog()
        If m.DialogResult = Windows.Forms.DialogResult.Yes Then
            ds = New DataSet
            i = LineaFactu - 1
            detFactura.Rows(i).Delete()
            ' Clearing the selection makes a second Borrar click do nothing until another row is
            ' clicked.
            LineaFactu = 0
            For i = 0 To detFactura.Rows.Count - 1
                detFactura.Rows(i).Item("Lin") = i + 1
            Next
            Call MakeStyleFacturas()
            dgFacturas.DataSource = myDataSet2.tables("detFactura")
            Call limpiarFactura()
            EstadoFactura = 0
            ' The client field is enabled again only once the receipt has no invoice lines left.
            If detFactura.Rows.Count = 0 Then
                TextBox3.Enabled = True
            End If
        End If
        ' The dialog is disposed whether or not the user confirmed.
        m.Dispose()
    End Sub

    ''' <summary>
    ''' Sums ImpRecibo over all detFactura rows into TxtMoneda12 and shows in TxtMoneda15 what
    ''' remains of the amount in TxtMoneda1. For example, TxtMoneda1 = 500 with lines of 200 and 150
    ''' gives 350 listed and 150 remaining; with the 150 line loaded for editing, it gives 200 and
    ''' 300. An empty table gives 0 listed and the full amount remaining.
    ''' </summary>
    Private Sub TotalFacturas()
        Dim i As Integer
        Dim TotalFila As Decimal = 0
        Dim TotalAPagar As Decimal = 0

        ' The loop counts from 1 and indexes i - 1, so every row from index 0 is visited; with
        ' zero rows the body never runs.
        For i = 1 To detFactura.Rows.Count
            TotalFila = TotalFila + detFactura.Rows(i - 1).Item("ImpRecibo")

        Next

        If EstadoFactura = 2 Then
            ' The value subtracted is the amount as it currently stands in the entry field,
            ' converted implicitly from its text.
            TotalFila -= TxtMoneda9.Text
        End If

        ' The subtraction converts the text of TxtMoneda1 to a number implicitly; while a receipt
        ' is shown, that text holds IMPORTERECIBONETO.
        TotalAPagar = TxtMoneda1.Text - CDbl(TotalFila)

        TxtMoneda12.TextoText(TotalFila)
        TxtMoneda15.TextoText(TotalAPagar)
    End Sub

    ''' <summary>
    ''' Enter moves on to the comprobante number. An asterisk opens the BuscarCodigo lookup over
    ''' TIPOCOMPROBANTE; on OK the chosen code goes to Tag, and the number and description are read
    ''' back from the table by that code.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox18.Focus()
        End If
        If KeyAscii = 42 Then
            Dim BuscarCodigo As BuscarCodigo = New BuscarCodigo
            Dim S As Funcion.Funcion = New Funcion.Funcion
            campo_clave_tablas = 0
            ' BuscarCodigo takes its table and columns from these shared settings, so they are
            ' assigned before ShowDialog on every use.
            CodigoBus = "CODCOMPROBANTE"
            DescripcionBus = "DESCOMPROBANTE"
            NumCodigoBus = "NUMTIPOCOMPRO"
            NombretablaBus = "TIPOCOMPROBANTE"

            BuscarCodigo.Text = "Tipo Comprobante"
            BuscarCodigo.ShowDialog()
            If BuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim param As parametros
                param = BuscarCodigo.ResultadoBusqueda
                TextBox17.Tag = param.CodBuscar
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox17.Tag, EmpCodigo)
                TextBox23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox17.Tag, EmpCodigo)
            End If
            BuscarCodigo.Dispose()
            ' Marking the key as handled keeps the asterisk itself out of the text box.
            e.Handled = True
        End If
        ' A NUL character is swallowed as well.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Maps a click in dgFacturas to a line. The hit test gives the row under the mouse, its first
    ''' column becomes LineaFactu, and the line is loaded. A click on a header or empty area gives
    ''' row -1, which makes the grid indexer throw; the Catch then ends the handler with nothing
    ''' loaded.
    ''' </summary>
    Private Sub dgFacturas_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFacturas.MouseUp
        Try
            Dim dg As DataGrid = CType(sender, System.Windows.Forms.DataGrid)
            Dim ht As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            LineaFactu = dgFacturas.Item(ht.Row, 0)
            dgFacturas.Select(ht.Row)
            Call CargarLineaFactura()
        Catch
            Exit Sub
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' TotalFacturas runs after the dialog in every case. After a confirmed delete EstadoFactura is
    ''' 0, so all remaining lines are summed.
    ''' </summary>
    Private Sub CmdBorrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBorrar1.Click
        Call EliminarFactura()
        Call TotalFacturas()
    End Sub

    ''' <summary>
    ''' A comprobante type is accepted only once a client is present. A non-empty number is turned
    ''' into CODCOMPROBANTE in Tag; a result of 0 is taken as undefined and keeps the focus here. A
    ''' description returned as "0" is shown as empty, and an empty number clears the description.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox3.Text.Length = 0 Then
            Mensaje("Ingrese Codigo del Cliente")
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox17.Text.Trim.Length > 0 Then
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox17.Text, EmpCodigo)
            If TextBox17.Tag = 0 Then
                Mensaje("Tipo de comprobante no esta definido")
                TextBox17.Focus()
                Exit Sub
            End If
            TextBox23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox17.Text, EmpCodigo)
            If TextBox23.Text = "0" Then TextBox23.Text = ""

        Else
            TextBox23.Text = ""
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves on to the installment field.
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Dim BuscarCodigo As BuscarCodigo = New BuscarCodigo
            Dim S As Funcion.Funcion = New Funcion.Funcion
            campo_clave_tablas = 0
            CodigoBus = "CODCOMPROBANTE"
            DescripcionBus = "DESCOMPROBANTE"
            NumCodigoBus = "NUMTIPOCOMPRO"
            NombretablaBus = "TIPOCOMPROBANTE"

            BuscarCodigo.Text = "Tipo Comprobante"
            BuscarCodigo.ShowDialog()
            If BuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim param As parametros
                param = BuscarCodigo.ResultadoBusqueda
                TextBox18.Tag = param.CodBuscar
                TextBox18.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox18.Tag, EmpCodigo)
                TextBox23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", TextBox18.Tag, EmpCodigo)
            End If
            BuscarCodigo.Dispose()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves a typed comprobante number for a new line, and runs only when the number is
    ''' non-empty, cmdGrabar is enabled and no detFactura line is loaded. The number is first sought
    ''' in VENTAS. A sale listed in FACTURACOBRAR is read through Ventas_Debitos; otherwise the
    ''' number is sought in PAGARE and read through Pagares. Either way the document must belong to
    ''' the receipt's client (TextBox3.Tag), have a nonzero balance and use the receipt currency
    ''' (TextBox6.Tag). The first failed check shows a message, empties the number and returns the
    ''' focus.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated

        ' Reset first, so every early exit leaves the flag at 0.
        EsUnPagare = 0
        If TextBox18.Text.Length = 0 Then Exit Sub
        If Not Me.cmdGrabar.Enabled Then Exit Sub

        If EstadoFactura <> 2 Then
            Dim CodTipComprobante As Long
            Dim i As Integer
            Dim esFacturaPagare As Long
            Dim ds As System.data.dataset
            Dim MontoCotizacion As Decimal
            Dim dsPagare As System.data.Dataset
            Dim MontoCotizacionPagare As Decimal

            ' TextBox17.Tag is the comprobante type code set by TextBox17_Validated or the lookup,
            ' and it narrows both searches below.
            CodTipComprobante = CLng(TextBox17.Tag)
            i = 0

            ' The company argument carries an extra condition, so type code 3 limits the search
            ' with "EmpCodigo AND CODCOMPROBANTE = 3 ". Tag becomes the sale's CODVENTA.
            TextBox18.Tag = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox18.Text, EmpCodigo & " AND CODCOMPROBANTE = " & CodTipComprobante & " ")
            esFacturaPagare = sentFuncion.Validar_Tabla("CODVENTA", "FACTURACOBRAR", "CODVENTA", TextBox18.Tag, EmpCodigo)

            ' A positive code means the sale appears in FACTURACOBRAR and is handled as an
            ' invoice; otherwise the number is retried as a promissory note.
            If esFacturaPagare > 0 Then
                EsUnPagare = 0

                ds = New DataSet
                'Limpia la Informacion
                ds.Dispose()
                ds.Clear()

                ' Each control bound below is unbound first, because this handler runs again for
                ' every new number and a property cannot take two bindings.
                TxtMoneda14.DataBindings.Clear()
                TxtMoneda11.DataBindings.Clear()
                TextBox17.DataBindings.Clear()
                TextBox18.DataBindings.Clear()
                TextBox23.DataBindings.Clear()
                TextBox20.DataBindings.Clear()
                TextBox21.DataBindings.Clear()
                TextBox19.DataBindings.Clear()

                ds = SentCobranzas.Ventas_Debitos(CLng(TextBox18.Tag), EmpCodigo)

                ' The bindings read the first row of the returned "Table". TextBox23.Tag receives
                ' the document's client code only so it can be compared with the receipt's.
                TextBox23.DataBindings.Add(New Binding("Tag", ds, "Table.CODCLIENTE"))
                TxtMoneda14.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.SALDO"))
                TextBox20.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
                TextBox20.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
                TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CUOTACONSALDO"))
                TxtMoneda11.DataBindings.Add(New Binding("Text", ds, "Table.COTIZACION1"))

                If TextBox3.Tag <> TextBox23.Tag Then
                    Mensaje("Comprobante no corresponde al Cliente")
                    TextBox18.Text = ""
                    TextBox18.Tag = 0
                    TxtMoneda14.Text = ""
                    TextBox18.Focus()
                    Exit Sub
                End If
                ' A balance of exactly 0 means nothing is left to collect on this document.
                If CDbl(TxtMoneda14.Text) = 0 Then
                    Mensaje("Comprobante no posee saldo pendiente")
                    TextBox18.Text = ""
                    TextBox18.Tag = 0
                    TextBox23.Tag = ""
                    TxtMoneda14.Text = ""
                    TextBox18.Focus()
                    Exit Sub
                End If
                If TextBox20.Tag <> TextBox6.Tag Then
                    Mensaje("Comprobante Debe ser de la misma moneda al Comprobante de Cobro")
                    TextBox18.Text = ""
                    TextBox18.Tag = 0
                    TxtMoneda14.Text = ""
                    TextBox18.Focus()
                    Exit Sub
                End If

                If TextBox12.Text.Length > 0 Then
                    MontoCotizacion = CDec(TxtMoneda11.Text)
                End If

                ' The amounts are unbound and rewritten from their own current text through
                ' TextoSQL and TextoText, so they keep the values read here once the data set is
                ' no longer bound.
                TxtMoneda14.DataBindings.Clear()
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                TxtMoneda11.DataBindings.Clear()
                TxtMoneda11.TextoSQL(TxtMoneda11.Text)

                TxtMoneda14.TextoText(TxtMoneda14.Text)
                TxtMoneda11.TextoText(TxtMoneda11.Text)


            Else
                ' The same type filter is applied to PAGARE. Tag now holds CODPAGARE instead of a
                ' sale code, and 0 means the number is in neither table.
                TextBox18.Tag = sentFuncion.Validar_Tabla("CODPAGARE", "PAGARE", "NUMPAGARE", TextBox18.Text, EmpCodigo & " AND CODCOMPROBANTE = " & CodTipComprobante & " ")
                esFacturaPagare = TextBox18.Tag
                If esFacturaPagare = 0 Then
                    Mensaje("Comprobante no Existe en Cta.Cte.")
                    TextBox18.Text = ""
                    TextBox18.Tag = 0
                    TextBox23.Text = ""
                    TxtMoneda14.Text = ""
                    TextBox18.Focus()
                    Exit Sub
                Else

                    dsPagare = New DataSet
                    'Limpia la Informacion
                    dsPagare.Dispose()
                    dsPagare.Clear()

                    TxtMoneda14.DataBindings.Clear()
                    TxtMoneda11.DataBindings.Clear()
                    TextBox17.DataBindings.Clear()
                    TextBox18.DataBindings.Clear()
                    TextBox23.DataBindings.Clear()
                    TextBox20.DataBindings.Clear()
                    TextBox21.DataBindings.Clear()
                    TextBox19.DataBindings.Clear()

                    ' Here the balance comes from SALDOPAGARE; the other columns match the sale
                    ' path.
                    dsPagare = SentCobranzas.Pagares(CLng(TextBox18.Tag), EmpCodigo)

                    TextBox23.DataBindings.Add(New Binding("Tag", dsPagare, "Table.CODCLIENTE"))
                    TxtMoneda14.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsPagare, "Table.SALDOPAGARE"))
                    TextBox20.DataBindings.Add(New Binding("Tag", dsPagare, "Table.CODMONEDA"))
                    TextBox20.DataBindings.Add(New Binding("Text", dsPagare, "Table.NUMMONEDA"))
                    TextBox19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsPagare, "Table.CUOTACONSALDO"))
                    TxtMoneda11.DataBindings.Add(New Binding("Text", dsPagare, "Table.COTIZACION1"))

                    If TextBox3.Tag <> TextBox23.Tag Then
                        Mensaje("Comprobante no corresponde al Cliente")
                        TextBox18.Text = ""
                        TextBox18.Tag = 0
                        TxtMoneda14.Text = ""
                        TextBox18.Focus()
                        Exit Sub
                    End If
                    If CDbl(TxtMoneda14.Text) = 0 Then
                        Mensaje("Comprobante no posee saldo pendiente")
                        TextBox18.Text = ""
                        TextBox18.Tag = 0
                        TextBox23.Tag = ""
                        TxtMoneda14.Text = ""
                        TextBox18.Focus()
                        Exit Sub
                    End If

                    If TextBox12.Text.Length > 0 Then
                        MontoCotizacionPagare = CDec(TxtMoneda11.Text)
                    End If

                    ' In this path the currency is checked after the balance, but a failure has
                    ' the same outcome.
                    If TextBox20.Tag <> TextBox6.Tag Then
                        Mensaje("Comprobante Debe ser de la misma moneda al Comprobante de Cobro")
                        TextBox18.Text = ""
                        TextBox18.Tag = 0
                        TxtMoneda14.Text = ""
                        TextBox18.Focus()
                        Exit Sub
                    End If
                    TxtMoneda14.DataBindings.Clear()
                    TxtMoneda14.TextoSQL(TxtMoneda14.Text)
                    TxtMoneda11.DataBindings.Clear()
                    TxtMoneda11.TextoSQL(TxtMoneda11.Text)

                    TxtMoneda14.TextoText(TxtMoneda14.Text)
                    TxtMoneda11.TextoText(TxtMoneda11.Text)

                    ' Reached only when every check has passed.
                    EsUnPagare = 1

                End If
            End If
        End If

    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Enter moves on to the amount field, completing the entry order TextBox17, TextBox18,
        ' TextBox19, TxtMoneda9.
        If KeyAscii = 13 Then
            TxtMoneda9.Focus()
        End If
        If KeyAscii = 42 Then
            Dim BuscarCodigo As BuscarCodigo = New BuscarCodigo
            Dim S As Funcion.Funcion = New Funcion.Funcion
            campo_clave_tablas = 0
            CodigoBus = "CODCOMPROBANTE"
            DescripcionBus = "DESCOMPROBANTE"
            NumCodigoBus = "NUMTIPOCOMPRO"
            NombretablaBus = "TIPOCOMPROBANTE"

            BuscarCodigo.Text = "Tipo Comprobante"
            BuscarCodigo.ShowDialog()
            If BuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim param As parametros
                param = BuscarCodigo.ResultadoBusqueda
                TextBox19.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", param.CodBuscar, EmpCodigo)
                TextBox23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", param.CodBuscar, EmpCodigo)
            End If
            BuscarCodigo.Dispose()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
