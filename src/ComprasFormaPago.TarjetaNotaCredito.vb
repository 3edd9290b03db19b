' Keeps the cheque, card and credit note detail tables of the purchase payment form in step with
' the payment lines in detFormaPago, and shows the amount entered against the total due. Card and
' credit note each have an in-memory DataTable keyed by Linea: a Make table method builds it, a
' Cargar method fills it from loaded data, an Agregar method checks the entry controls and writes
' a row, and Elimina and Selecciona remove or reload the row for the current line. Cheques here
' only get a grid style, deletion and reloading into the controls. Values move between these
' methods through shared form fields rather than parameters: lineaPago picks the current
' detFormaPago row, and CodTarjeta, TipoTarjeta, Tarjeta or NumNotaCredito must be set before the
' matching MakeDataset method runs. The modificar flags decide whether that method updates the row
' for the current line or appends a new one.
Partial Public Class ComprasFormaPago
    Inherits System.Windows.Forms.Form

    'Pago en Cheque
    'Pago en Nota de Credito
    'Pago en Tarjeta

#Region "Pago Con Cheque"
    ''' <summary>
    ''' Binds dtCheque to dgCheque through a table style whose MappingName must equal the DataTable
    ''' name "dtCheque", or the grid ignores the style and shows default columns.
    ''' </summary>
    Private Sub MakeStyleCheque()
        Dim ts As New DataGridTableStyle, tb As DataGridTextBoxColumn
        ts.MappingName = "dtCheque"
        ts.AlternatingBackColor = Color.LightGray

        tb = New DataGridTextBoxColumn
        tb.MappingName = "Linea"
        tb.HeaderText = "Linea"
        ' Width 0 keeps Linea in the style but out of sight; it is the value that links a grid row
        ' back to its line in detFormaPago.
        tb.Width = 0
        ts.GridColumnStyles.Add(tb)

        tb = New DataGridTextBoxColumn
        tb.MappingName = "Banco"
        tb.HeaderText = "Banco"
        tb.Width = 100
        ts.GridColumnStyles.Add(tb)

        tb = New DataGridTextBoxColumn
        tb.MappingName = "Cuenta"
        tb.HeaderText = "Cuenta"
        tb.Width = 100
        ts.GridColumnStyles.Add(tb)

        tb = New DataGridTextBoxColumn
        tb.MappingName = "DesTipoDebito"
        tb.HeaderText = "Débito"
        tb.Width = 100
        ts.GridColumnStyles.Add(tb)

        tb = New DataGridTextBoxColumn
        tb.MappingName = "DesTipoCheque"
        tb.HeaderText = "Tipo Cheque"
        tb.Width = 80
        ts.GridColumnStyles.Add(tb)

        tb = New DataGridTextBoxColumn
        tb.MappingName = "Numero"
        tb.HeaderText = "Numero"
        tb.Width = 100
        ts.GridColumnStyles.Add(tb)

        tb = New DataGridTextBoxColumn
        tb.MappingName = "Beneficiario"
        tb.HeaderText = "Beneficiario"
        tb.Width = 80
        ts.GridColumnStyles.Add(tb)

        tb = New DataGridTextBoxColumn
        tb.MappingName = "Vencimiento"
        tb.HeaderText = "Vencimiento"
        tb.Width = 80
        ts.GridColumnStyles.Add(tb)

        ts.SelectionBackColor = Color.PaleGreen

        dgCheque.ReadOnly = True
        ' Existing styles are cleared first so repeated calls do not stack a second style with the
        ' same MappingName.
        Me.dgCheque.TableStyles.Clear()
        Me.dgCheque.TableStyles.Add(ts)
    End Sub
    ''' <summary>
    ''' Removes the cheque row tied to the current payment line, matching Linea against the LIN of
    ''' detFormaPago row lineaPago, and then resets modificarCheque so the next cheque entry is
    ''' treated as new.
    ''' </summary>
    Private Sub EliminaCheque()
        Dim LineaDetalle, fila As Integer

        LineaDetalle = detFormaPago.Rows(lineaPago).Item("LIN")

        For fila = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(fila).Item("Linea") = LineaDetalle Then
                dtCheque.Rows(fila).Delete()
                ' Only the first match is deleted, since Linea is the table key and a line has at
                ' most one cheque.
                Exit For
            End If
        Next

        modificarCheque = False

    End Sub
    Private Sub SeleccionaCheque()
        Dim fila As DataRow
        ' Rows.Find searches the primary key, so this relies on dtCheque being keyed by Linea;
        ' when no row matches, fila is Nothing and the reads below fail.
        fila = dtCheque.Rows.Find(detFormaPago.Rows(lineaPago).Item("LIN"))
        TextBox30.Tag = fila.Item("CodBanco")
        TextBox30.Text = funcion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, EmpCodigo)
        Label55.Text = fila.Item("Banco")

        TextBox29.Text = fila.Item("Cuenta")
        ' The where fragment ends in "AND CODBANCO" so the helper can append the bank code
        ' comparison; single quotes in the account number are doubled so they stay inside the SQL
        ' literal.
        Label50.Text = funcion.Descripcion_Tabla("DESCRIPCION", "CUENTABANCARIA", "NUMCUENTA = '" & TextBox29.Text.Trim.Replace("'", "''") & "' AND CODBANCO", TextBox30.Tag, EmpCodigo)
        TextBox27.Text = fila.Item("Numero")
        TextBox26.Text = fila.Item("Beneficiario")
        TextBox28.Text = fila.Item("Vencimiento")

        TextBox3.Tag = fila.Item("CodTipoDebito")
        TextBox3.Text = fila.Item("NumTipoDebito")
        Label5.Text = fila.Item("DesTipoDebito")

        TextBox4.Tag = fila.Item("CodTipoCheque")
        TextBox4.Text = fila.Item("NumTipoCheque")
        Label7.Text = fila.Item("DesTipoCheque")

    End Sub
#End Region

#Region "Pago Con Tarjeta"
    ''' <summary>
    ''' Rebuilds dtTarjeta from a saved detail table; the argument is typed Object and cast, so
    ''' anything other than a DataTable fails here, before the Try.
    ''' </summary>
    Private Sub CargarTarjeta(ByVal detTarjetaDatos As Object)
        Dim detalleTarjeta As DataTable = CType(detTarjetaDatos, Data.DataTable)
        Dim fila As Integer

        dtTarjeta.Rows.Clear()
        Try
            For fila = 0 To detalleTarjeta.Rows.Count - 1
                ' Each row's values go into the shared fields that MakeDatasetTarjeta reads, so
                ' these four assignments must come before the call.
                lineaPago = detalleTarjeta.Rows(fila).Item("LINEA")
                CodTarjeta = detalleTarjeta.Rows(fila).Item("CODTARJETA")
                TipoTarjeta = detalleTarjeta.Rows(fila).Item("TIPOTARJETA")
                Tarjeta = detalleTarjeta.Rows(fila).Item("NUMERO")
                MakeDatasetTarjeta()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' Runs even after an error, so the grid is restyled and refreshed with whatever rows
            ' were loaded before the failure.
            Call MakeStyleTarjeta()

            Call MostrarDataGridFormaPago()
        End Try
    End Sub
    ''' <summary>
    ''' Creates a fresh, empty dtTarjeta with Linea as key, which is what Rows.Find in
    ''' SeleccionaTarjeta searches.
    ''' </summary>
    Private Sub MakeTableTarjeta()
        Dim ColLinea, ColCodTarjeta, ColTipoTarjeta, ColNumero As DataColumn

        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()
        Dim PrimaryKey(1) As DataColumn

        ColLinea = New DataColumn("Linea", GetType(System.Int32))
        dtTarjeta.Columns.Add(ColLinea)
        PrimaryKey(0) = ColLinea
        dtTarjeta.PrimaryKey = PrimaryKey

        ColCodTarjeta = New DataColumn("CodTarjeta", GetType(System.Int32))
        dtTarjeta.Columns.Add(ColCodTarjeta)

        ColTipoTarjeta = New DataColumn("TipoTarjeta", GetType(System.String))
        dtTarjeta.Columns.Add(ColTipoTarjeta)

        ColNumero = New DataColumn("Numero", GetType(System.String))
        dtTarjeta.Columns.Add(ColNumero)

    End Sub
    ''' <summary>
    ''' Writes the shared card fields into dtTarjeta: with modificarTarjeta set it overwrites the
    ''' row whose Linea equals the current detFormaPago LIN, otherwise it appends a row for
    ''' lineaPago.
    ''' </summary>
    Private Sub MakeDatasetTarjeta()
        Dim fila, totFilas As Integer
        Dim dr As DataRow

        If modificarTarjeta = True Then
            For fila = 0 To dtTarjeta.Rows.Count - 1
                ' In update mode nothing is written when no row carries this line's LIN.
                If detFormaPago.Rows(lineaPago).Item("LIN") = dtTarjeta.Rows(fila).Item("Linea") Then
                    dtTarjeta.Rows(fila).Item("CodTarjeta") = CodTarjeta
                    dtTarjeta.Rows(fila).Item("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(fila).Item("Numero") = Tarjeta
                    Exit For
                End If
            Next
        Else
            ' Rows.Add appends, so the new row sits at index Count; for example with 2 rows
            ' totFilas is 3 and the row is filled at index 2.
            totFilas = dtTarjeta.Rows.Count + 1
            dr = dtTarjeta.NewRow
            ' Linea is set before Add because Add checks the primary key; a line number already
            ' present raises a constraint error here.
            dr.Item("Linea") = lineaPago
            dtTarjeta.Rows.Add(dr)

            dtTarjeta.Rows(totFilas - 1).Item("Linea") = lineaPago
            dtTarjeta.Rows(totFilas - 1).Item("CodTarjeta") = CodTarjeta
            dtTarjeta.Rows(totFilas - 1).Item("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(totFilas - 1).Item("Numero") = Tarjeta
        End If
    End Sub
    ''' <summary>
    ''' Same binding scheme as the cheque style: MappingName must match "dtTarjeta", and Linea is
    ''' kept hidden at width 0.
    ''' </summary>
    Private Sub MakeStyleTarjeta()
        Dim ts As New DataGridTableStyle, tb As DataGridTextBoxColumn
        ts.MappingName = "dtTarjeta"
        ts.AlternatingBackColor = Color.LightGray

        tb = New DataGridTextBoxColumn
        tb.MappingName = "Linea"
        tb.HeaderText = "Linea"
        tb.Width = 0
        ts.GridColumnStyles.Add(tb)

        tb = New DataGridTextBoxColumn
        tb.MappingName = "TipoTarjeta"
        tb.HeaderText = "Tipo"
        tb.Width = 300
        ts.GridColumnStyles.Add(tb)

        tb = New DataGridTextBoxColumn
        tb.MappingName = "Numero"
        tb.HeaderText = "Numero"
        tb.Width = 300
        ts.GridColumnStyles.Add(tb)

        ts.SelectionBackColor = Color.PaleGreen

        dgTarjeta.ReadOnly = True
        Me.dgTarjeta.TableStyles.Clear()
        Me.dgTarjeta.TableStyles.Add(ts)
    End Sub
    ''' <summary>
    ''' Validates the card entry controls, rejects a card already recorded on another line, then
    ''' stores it through MakeDatasetTarjeta and refreshes the grid.
    ''' </summary>
    Private Sub AgregarTarjeta()
        Dim fila As Integer

        ' A missing field switches to the card tab, shows the message and clears aceptar so the
        ' caller can tell the entry failed.
        If Me.TextBox32.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Call Mensaje("Ingrese un Tipo de Tarjeta", WinPopup1)
            aceptar = False
            Me.TextBox32.Focus()
            Exit Sub
        End If

        If Me.TextBox31.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Call Mensaje("Ingrese un Numero", WinPopup1)
            aceptar = False
            Me.TextBox31.Focus()
            Exit Sub
        End If

        ' The values are copied into the shared fields before LimpiarTarjeta runs, so
        ' MakeDatasetTarjeta works from these fields and not from the controls.
        CodTarjeta = TextBox32.Tag
        TipoTarjeta = Label68.Text.Trim
        Tarjeta = TextBox31.Text.Trim

        'Chequeo que no exista ya
        For fila = 0 To dtTarjeta.Rows.Count - 1
            If CodTarjeta = dtTarjeta.Rows(fila).Item("CodTarjeta") Then
                ' A match counts as a duplicate only on a different line, so re-saving the card on
                ' its own line while editing passes; "LINEA" finds the Linea column because
                ' DataTable column lookup ignores case.
                If Tarjeta = dtTarjeta.Rows(fila).Item("Numero") And detFormaPago.Rows(lineaPago).Item("LIN") <> dtTarjeta.Rows(fila).Item("LINEA") Then
                    TabControl1.SelectedTab = TabPage4
                    Call Mensaje("Ya ha ingresado esta Tarjeta", WinPopup1)
                    TextBox31.Focus()
                    Exit Sub
                End If
            End If
        Next

        LimpiarTarjeta()

        MakeDatasetTarjeta()

        MakeStyleTarjeta()

        Call MostrarDataGridFormaPago()

    End Sub

    ''' <summary>
    ''' Deletes the card row for the current line; unlike EliminaCheque it leaves modificarTarjeta
    ''' unchanged.
    ''' </summary>
    Private Sub EliminaTarjeta()
        Dim LineaDetalle, fila As Integer

        LineaDetalle = detFormaPago.Rows(lineaPago).Item("LIN")

        For fila = 0 To dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(fila).Item("Linea") = LineaDetalle Then
                dtTarjeta.Rows(fila).Delete()
                Exit Sub
            End If
        Next

    End Sub
    Private Sub SeleccionaTarjeta()
        Dim fila As DataRow
        ' The type code and its description are fetched again from the TIPOTARJETA table by code,
        ' while the number comes from the stored row.
        fila = dtTarjeta.Rows.Find(detFormaPago.Rows(lineaPago).Item("LIN"))
        TextBox32.Tag = fila.Item("CodTarjeta")
        TextBox32.Text = funcion.Descripcion_Tabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, EmpCodigo)
        Label68.Text = funcion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, EmpCodigo)
        TextBox31.Text = fila.Item("Numero")

    End Sub
#End Region

#Region "Pago Nota de Credito"
    ''' <summary>
    ''' Same load pattern as CargarTarjeta, but only the line and the credit note number are carried
    ''' in the shared fields.
    ''' </summary>
    Private Sub CargarNotaCredito(ByVal detNotaCredito As DataTable)
        Dim fila As Integer

        dtNotaCredito.Rows.Clear()

        Try
            For fila = 0 To detNotaCredito.Rows.Count - 1
                lineaPago = detNotaCredito.Rows(fila).Item("LINEA")
                NumNotaCredito = detNotaCredito.Rows(fila).Item("NUMERO")
                MakeDatasetNotaCredito()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Call MakeStyleNotaCredito()

            Call MostrarDataGridFormaPago()
        End Try
    End Sub
    Private Sub MakeTableNotaCredito()
        Dim ColLinea, ColNumero As DataColumn

        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()
        Dim PrimaryKey(1) As DataColumn

        ColLinea = New DataColumn("Linea", GetType(System.Int32))
        dtNotaCredito.Columns.Add(ColLinea)
        PrimaryKey(0) = ColLinea
        dtNotaCredito.PrimaryKey = PrimaryKey

        ColNumero = New DataColumn("Numero", GetType(System.String))
        dtNotaCredito.Columns.Add(ColNumero)

    End Sub
    ''' <summary>
    ''' With modificarNotaCredito set, only Numero of the row for the current LIN changes; otherwise
    ''' a row is appended using the same index arithmetic as MakeDatasetTarjeta.
    ''' </summary>
    Private Sub MakeDatasetNotaCredito()
        Dim fila, totFilas As Integer
        Dim dr As DataRow

        If modificarNotaCredito = True Then
            For fila = 0 To dtNotaCredito.Rows.Count - 1
                If detFormaPago.Rows(lineaPago).Item("LIN") = dtNotaCredito.Rows(fila).Item("Linea") Then
                    dtNotaCredito.Rows(fila).Item("Numero") = NumNotaCredito
                    Exit For
                End If
            Next
        Else
            totFilas = dtNotaCredito.Rows.Count + 1
            dr = dtNotaCredito.NewRow
            dr.Item("Linea") = lineaPago
            dtNotaCredito.Rows.Add(dr)

            dtNotaCredito.Rows(totFilas - 1).Item("Linea") = lineaPago
            dtNotaCredito.Rows(totFilas - 1).Item("Numero") = NumNotaCredito
        End If
    End Sub
    Private Sub MakeStyleNotaCredito()
        Dim ts As New DataGridTableStyle, tb As DataGridTextBoxColumn
        ts.MappingName = "dtNotaCredito"
        ts.AlternatingBackColor = Color.LightGray

        tb = New DataGridTextBoxColumn
        tb.MappingName = "Linea"
        tb.HeaderText = "Linea"
        tb.Width = 0
        ts.GridColumnStyles.Add(tb)

        tb = New DataGridTextBoxColumn
        tb.MappingName = "Numero"
        tb.HeaderText = "Numero"
        tb.Width = 300
        ts.GridColumnStyles.Add(tb)

        ts.SelectionBackColor = Color.PaleGreen

        dgNotaCredito.ReadOnly = True
        Me.dgNotaCredito.TableStyles.Clear()
        Me.dgNotaCredito.TableStyles.Add(ts)
    End Sub
    ''' <summary>
    ''' Validates the credit note number, rejects a number already used on another line, then stores
    ''' it and refreshes the grid.
    ''' </summary>
    Private Sub AgregarNotaCredito()
        Dim fila As Integer

        If Me.TextBox33.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage5
            Call Mensaje("Ingrese un Numero", WinPopup1)
            aceptar = False
            Me.TextBox33.Focus()
            Exit Sub
        End If

        ' The empty check trims, but the stored value is the raw text, so surrounding spaces are
        ' kept and take part in the duplicate check below.
        NumNotaCredito = TextBox33.Text

        'Chequeo que no exista ya
        For fila = 0 To dtNotaCredito.Rows.Count - 1
            If NumNotaCredito = dtNotaCredito.Rows(fila).Item("Numero") And detFormaPago.Rows(lineaPago).Item("LIN") <> dtNotaCredito.Rows(fila).Item("LINEA") Then
                TabControl1.SelectedTab = TabPage5
                Call Mensaje("Ya ha ingresado este Número", WinPopup1)
                Me.TextBox33.Focus()
                Exit Sub
            End If
        Next

        LimpiarNotaCredito()

        MakeDatasetNotaCredito()

        MakeStyleNotaCredito()

        Call MostrarDataGridFormaPago()

    End Sub

    ''' <summary>
    ''' Deletes the credit note row for the current line; modificarNotaCredito is left as it is.
    ''' </summary>
    Private Sub EliminaNotaCredito()
        Dim LineaDetalle, fila As Integer

        LineaDetalle = detFormaPago.Rows(lineaPago).Item("LIN")

        For fila = 0 To dtNotaCredito.Rows.Count - 1
            If dtNotaCredito.Rows(fila).Item("Linea") = LineaDetalle Then
                dtNotaCredito.Rows(fila).Delete()
                Exit Sub
            End If
        Next

    End Sub
    ''' <summary>
    ''' Looks up by the current LIN through the Linea key; fila is Nothing when that line has no
    ''' credit note, and the read then fails.
    ''' </summary>
    Private Sub SeleccionaNotaCredito()
        Dim fila As DataRow
        fila = dtNotaCredito.Rows.Find(detFormaPago.Rows(lineaPago).Item("LIN"))
        TextBox33.Text = fila.Item("Numero")
    End Sub
#End Region

    ''' <summary>
    ''' Derives the change and the remaining balance from importeIngresado and importeTotal and
    ''' shows both totals with canDecimales decimals.
    ''' </summary>
    Private Sub CalcularVuelto()
        vuelto = importeIngresado - importeTotal
        ' Both are computed and diferencia is then zeroed when change is due: total 100 and paid
        ' 120 give vuelto 20, diferencia 0; paid 80 gives vuelto -20, diferencia 20.
        diferencia = importeTotal - importeIngresado

        TxtImporteIngresado.TxtMonedaDecimales = canDecimales
        ' The amount entered is rounded to canDecimales before display, while vuelto below is
        ' assigned without rounding.
        TxtImporteIngresado.Text = Math.Round(importeIngresado, canDecimales)
        TxtImporteIngresado.TextoSQL(TxtImporteIngresado.Text)

        TxtMonedaVuelto.Text = vuelto
        TxtMonedaVuelto.TextoSQL(TxtMonedaVuelto.Text)

        If vuelto >= 0 Then
            diferencia = 0
        End If

        Label74.Text = TxtImporteIngresado.Text
        Label75.Text = FormatNumber(importeTotal, canDecimales)
        Label73.Text = TxtMonedaVuelto.Text
    End Sub


End Class
