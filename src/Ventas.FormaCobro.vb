' Handles the payment-method section of the sales form. The payment lines are kept in dtFormaCobro
' and shown in dgFormaCobro, and importeIngresado is a running total of those lines converted to
' the sale's currency. CargarFormaCobro loads saved lines from the database and AgregarFormaCobro
' checks the entry boxes, then adds or overwrites a line. Clicking a grid row loads that line back
' for editing and takes its share out of the total, and EliminarFormaCobro deletes a line and
' rebuilds the total from the rows left. The modificar flags and lineaCobro carry the edit state
' between these handlers, and CalcularVuelto turns the total into change (vuelto) and shortfall
' (diferencia).
Imports Stock.BD
Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ' Manejo del Grid de Forma De Cobro

    Private Sub dgFormaCobro_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFormaCobro.MouseUp
        ' Keeps the previous lineaCobro so the catch can restore it if reading the clicked row
        ' fails.
        Dim saveLinea As Integer
        Try
            ' While a line is being edited, further clicks only re-highlight that line, so the
            ' edit cannot switch to another row halfway through.
            If modificarFormaCobro Then
                dgFormaCobro.Select(lineaCobro)
            Else
                Dim Formulario As Windows.Forms.DataGrid
                Dim ht As DataGrid.HitTestInfo

                Formulario = CType(sender, DataGrid)
                ' obtengo la informacion del click
                ht = Formulario.HitTest(e.X, e.Y)

                ' obtengo la posicion del puntero dentro del grid
                saveLinea = lineaCobro
                ' ht.Row is the row's position in the grid and is used directly as an index into
                ' dtFormaCobro.Rows. A click outside any row gives -1, which cannot index the
                ' table, and the catch then puts lineaCobro back.
                lineaCobro = ht.Row
                ' me posciono sobre el item del grid
                dgFormaCobro.Select(ht.Row)

                ' Besides the save behaviour, this flag makes AgregarFormaCobro keep lineaCobro
                ' and makes MakeDatasetFormaCobro overwrite a row instead of adding one.
                modificarFormaCobro = True ' Si se presiona el Boton Grabar la grilla se modifica
                ' Tag holds the code and Text the shown name. The description labels are looked up
                ' again by code rather than stored in the table.
                TextBox23.Tag = dtFormaCobro.Rows(lineaCobro)("CodForCobro")
                TextBox23.Text = dtFormaCobro.Rows(lineaCobro)("FormaCobro")
                Label48.Text = funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", TextBox23.Tag, EmpCodigo)

                TextBox24.Tag = dtFormaCobro.Rows(lineaCobro)("CodMoneda")
                TextBox24.Text = dtFormaCobro.Rows(lineaCobro)("Moneda")
                Label45.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox24.Tag, EmpCodigo)

                ' Rates and amount are stored as text in the table and copied back unchanged into
                ' the amount boxes.
                TxtMoneda30.Text = dtFormaCobro.Rows(lineaCobro)("Cotizacion1")
                TxtMoneda29.Text = dtFormaCobro.Rows(lineaCobro)("Cotizacion2")
                TxtMoneda28.Text = dtFormaCobro.Rows(lineaCobro)("ImporteFormaCobro")

                ' These fields, not the entry boxes, are what MakeDatasetFormaCobro writes when
                ' the line is saved again.
                codForCobro = CLng(TextBox23.Tag)
                FormaCobro = TextBox23.Text.Trim
                codmoneda = CLng(TextBox24.Tag)
                Moneda = TextBox24.Text.Trim

                ' Moneda has to be set before DecimalMonedaCobro runs, because that method looks
                ' up the currency's decimals by Moneda.
                cotizacion1.Text = TxtMoneda30.Text
                cotizacion2.Text = TxtMoneda29.Text
                DecimalMonedaCobro()
                importeFormaCobro.Text = TxtMoneda28.Text
                ' Removes this row's share from the running total so saving it again does not
                ' count it twice. The share is taken as AgregarFormaCobro adds it: the amount itself in the
                ' sale's currency, else amount × Cotizacion1 / TxtMoneda1, e.g. 100 × 40 / 1 = 4000,
                ' rounded to canDecimalesRedondeo.
                If Moneda = TextBox6.Text Then
                    importeIngresado -= Math.Round(CDec(importeFormaCobro.Text), canDecimalesRedondeo)
                Else
                    importeIngresado -= Math.Round(importeFormaCobro.Text * cotizacion1.Text / TxtMoneda1.Text, canDecimalesRedondeo)
                End If
                ' Recomputes change and shortfall with this line's share taken out, so the labels
                ' show the state as if the line were not yet entered.
                CalcularVuelto()
                TxtMoneda27.Text = vuelto
                TxtMoneda27.TextoSQL(TxtMoneda27.Text)
                Label37.Text = TxtMoneda27.Text


                ' The first three characters of the name choose which detail tab is loaded for
                ' editing. The "NC" case matches only when the whole trimmed name is those two
                ' letters, because any longer name yields three characters.
                Dim cabecera As String = Mid(TextBox23.Text.Trim, 1, 3)
                Select Case cabecera
                    Case "CHE"
                        ' Each detail branch sets its own modificar flag, so the detail entry is
                        ' edited in place as well.
                        SeleccionaCheque()
                        modificarCheque = True
                    Case "TAR"
                        SeleccionaTarjeta()
                        modificarTarjeta = True
                    Case "NC"
                        SeleccionaNotaCredito()
                        modificarNotaCredito = True
                End Select
                ' Deleting is possible only after a line has been picked. EliminarFormaCobro and
                ' AgregarFormaCobro turn this button off again.
                cmdEliminaFormaCobro.Enabled = True
            End If

        Catch ex As Exception
            lineaCobro = saveLinea
            MsgBox(ex.ToString)
        Finally
            ' Runs on success and on failure, so the cursor always returns to the payment-method
            ' box.
            TextBox23.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' A click on the cheque grid only moves focus to the tab's first entry box, whether or not
    ''' cmdGrabar is enabled.
    ''' </summary>
    Private Sub dgCheque_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCheque.MouseUp
        If cmdGrabar.Enabled Then
            Try

            Catch ex As Exception
            Finally
                TextBox30.Focus()
            End Try
        Else
            TextBox30.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same as the cheque grid: focus moves to the card tab's first entry box in both branches.
    ''' </summary>
    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        If cmdGrabar.Enabled Then
            Try

            Catch ex As Exception
            Finally
                TextBox32.Focus()
            End Try
        Else
            TextBox32.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same as the other detail grids: focus moves to the credit-note entry box in both branches.
    ''' </summary>
    Private Sub dgNotaCredito_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgNotaCredito.MouseUp
        If cmdGrabar.Enabled Then
            Try

            Catch ex As Exception
            Finally
                TextBox33.Focus()
            End Try
        Else
            TextBox33.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears only the visible entry boxes and labels. The fields codForCobro, Moneda and the rest,
    ''' and the cotizacion1, cotizacion2 and importeFormaCobro controls, keep their values, which
    ''' lets AgregarFormaCobro clear the screen before MakeDatasetFormaCobro reads them.
    ''' </summary>
    Public Sub LimpiarFormaCobro()
        TextBox23.Text = ""
        TextBox24.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""
        Label48.Text = ""
        Label45.Text = ""
    End Sub

    Public Sub LimpiarCheque()
        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox29.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""
        Label55.Text = ""
        Label51.Text = ""
    End Sub

    Public Sub LimpiarTarjeta()
        TextBox32.Text = ""
        TextBox31.Text = ""
        Label56.Text = ""
    End Sub

    Public Sub LimpiarNotaCredito()
        TextBox33.Text = ""
    End Sub

    ''' <summary>
    ''' Rebinding first makes the newly selected tab's grid show its table. Indexes 0 to 3 are
    ''' payments, cheques, cards and credit notes, and any other index leaves focus where it is.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        MostrarDataGridCaja()

        Select Case TabControl1.SelectedIndex
            Case 0
                TextBox23.Focus()
            Case 1
                TextBox30.Focus()
            Case 2
                TextBox32.Focus()
            Case 3
                TextBox33.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Looks up the DECIMALES column of MONEDA where NUMMONEDA equals Moneda. A value of 0 gives
    ''' whole-number amounts, and any other value gives CANDECIMALESIMPORTE places. Both amount
    ''' controls get the same precision, while canDecimalesRedondeo, used for the total, is not
    ''' touched here.
    ''' </summary>
    Private Sub DecimalMonedaCobro()
        decimales = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, EmpCodigo)

        If decimales = 0 Then
            canDecimalesFormaCobro = 0
        Else
            canDecimalesFormaCobro = CANDECIMALESIMPORTE
        End If

        importeFormaCobro.TxtMonedaDecimales = canDecimalesFormaCobro
        TxtMoneda28.TxtMonedaDecimales = canDecimalesFormaCobro
    End Sub

    ''' <summary>
    ''' Val reads empty or non-numeric text as 0. With both boxes at 0, a paid total of 1200 against
    ''' 1000 gives vuelto 200, and diferencia -200 is then reset to 0. Paying 800 gives vuelto -200
    ''' and diferencia 200, which is kept.
    ''' </summary>
    Private Sub CalcularVuelto()
        If Val(TextBox13.Text) = 0 And Val(TextBox8.Text) = 0 Then
            vuelto = importeIngresado - importeTotal
            diferencia = importeTotal - importeIngresado
        Else
            ' When either box is non-zero, no change is given. Since vuelto is 0, the check below
            ' also resets diferencia to 0 in this branch.
            vuelto = 0
            diferencia = importeTotal - importeIngresado
        End If
        TxtMoneda27.Text = vuelto
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        Label37.Text = TxtMoneda27.Text
        If vuelto >= 0 Then
            diferencia = 0
        End If
    End Sub

    ''' <summary>
    ''' All four grids are unbound, then only the selected tab's table is bound, with the current
    ''' cell on its last row so the newest line is in view. An empty table gets its styles cleared
    ''' and stays unbound, and errors raised while binding are caught here without a message.
    ''' </summary>
    Private Sub MostrarDataGridCaja()
        Dim x As DataGridCell
        Try
            dgFormaCobro.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing
            Select Case TabControl1.SelectedIndex
                Case 0

                    If Not dtFormaCobro.Rows.Count = 0 Then
                        Dim i As Integer
                        dgFormaCobro.DataSource = dtFormaCobro
                        i = dtFormaCobro.Rows.Count - 1
                        x = New DataGridCell(i, 0)
                        dgFormaCobro.CurrentCell = x
                    Else
                        dgFormaCobro.TableStyles.Clear()
                        dgFormaCobro.DataSource = Nothing
                    End If
                    TextBox23.Focus()
                Case 1
                    If Not dtCheque.Rows.Count = 0 Then
                        Dim i As Integer
                        dgCheque.DataSource = dtCheque
                        i = dtCheque.Rows.Count - 1
                        x = New DataGridCell(i, 0)
                        dgCheque.CurrentCell = x
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If
                Case 2
                    If Not dtTarjeta.Rows.Count = 0 Then
                        Dim i As Integer
                        dgTarjeta.DataSource = dtTarjeta
                        i = dtTarjeta.Rows.Count - 1
                        x = New DataGridCell(i, 0)
                        dgTarjeta.CurrentCell = x
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                Case 3
                    If Not dtNotaCredito.Rows.Count = 0 Then
                        Dim i As Integer
                        dgNotaCredito.DataSource = dtNotaCredito
                        i = dtNotaCredito.Rows.Count - 1
                        x = New DataGridCell(i, 0)
                        dgNotaCredito.CurrentCell = x
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ' obtengo las formas de cobro sobre ventas cerradas
    Private Sub CargarFormaCobro()
        ' The reader comes from sentVentas.DsRecorrerFormasCobro, keyed by what
        ' funcion.Validar_Tabla returns for CODINGRESO in CAJAFACTURASCOBRADAS for the sale number
        ' in TextBox1.
        Dim rowFormasCobro As SqlDataReader

        ' Must run before any row is added, because it replaces dtFormaCobro with a new table that
        ' has the Linea key.
        MakeTableFormaCobro()
        dtFormaCobro.Rows.Clear()
        rowFormasCobro = sentVentas.DsRecorrerFormasCobro(funcion.Validar_Tabla("CODINGRESO", _
        "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))

        ' lleno el datagrid
        Try
            ' obtengo las formas de cobros registradas en la venta
            importeIngresado = 0
            ' For each saved line, the shared fields and controls are filled exactly as the screen
            ' would fill them, and MakeDatasetFormaCobro then copies them into the table. Rows are
            ' appended only while modificarFormaCobro is False.
            While rowFormasCobro.Read
                ' Linea keeps the saved CODFORMACOBRO. Two saved lines with the same code would
                ' break the Linea primary key, raise a ConstraintException and end the load in the
                ' catch.
                lineaCobro = CInt(rowFormasCobro("CODFORMACOBRO"))
                codForCobro = CLng(rowFormasCobro("CODFORCOBRO"))
                FormaCobro = rowFormasCobro("NUMFORCOBRO")
                codmoneda = CLng(rowFormasCobro("CODMONEDA"))
                Moneda = rowFormasCobro("MONEDA")

                ' calculo decimales segun la moneda
                DecimalMonedaCobro()

                cotizacion1.Text = rowFormasCobro("COTIZACION1")
                cotizacion1.TextoSQL(cotizacion1.Text)
                cotizacion2.Text = rowFormasCobro("COTIZACION2")
                cotizacion2.TextoSQL(cotizacion2.Text)
                importeFormaCobro.Text = rowFormasCobro("IMPORTEFORMACOBRO")
                importeFormaCobro.TextoSQL(importeFormaCobro.Text)
                ' The amount is read back from the control after TextoSQL, so the decimals set by
                ' DecimalMonedaCobro apply before it is added to the total.
                importeCobro = CDec(importeFormaCobro.Text)
                ' calculo el importe ingresado segun la moneda

                If Moneda = TextBox6.Text Then 'se recibio en la moneda de la factura
                    ' coloco la cotizaciones usadas en la factura
                    importeIngresado = importeIngresado + Math.Round(importeCobro, canDecimalesRedondeo)
                Else ' se recibio en otra moneda
                    ' Uses the same conversion as AgregarFormaCobro: amount × COTIZACION1 / the
                    ' sale rate in TxtMoneda1, rounded to canDecimalesRedondeo.
                    aux = cotizacion1.Text
                    importeAuxiliar = importeCobro * aux
                    aux = TxtMoneda1.Text
                    importeIngresado = importeIngresado + Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
                End If

                MakeDatasetFormaCobro()
            End While

            TxtMoneda25.Text = importeIngresado
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)

            dgFormaCobro.CaptionText = "Formas de Cobro"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' The reader is closed and the grid styled even when a row fails, so the grid keeps
            ' its columns after a partial load.
            rowFormasCobro.Close()
            MakeStyleFormaCobro()
        End Try
    End Sub

    ''' <summary>
    ''' Linea is the primary key, so adding a second row with the same Linea raises an exception.
    ''' Rates and amount are kept as strings, copied from the controls' text, and converted back
    ''' where they are used.
    ''' </summary>
    Private Sub MakeTableFormaCobro()
        Dim pk(1) As DataColumn
        Dim LineaFormaCobro As New DataColumn("Linea", GetType(System.Int32))
        Dim colCodForCobro As New DataColumn("CodForCobro", GetType(System.Int32))
        Dim FormaCobro As New DataColumn("FormaCobro", GetType(System.String))
        Dim colCodMoneda As New DataColumn("CodMoneda", GetType(System.Int32))
        Dim Moneda As New DataColumn("Moneda", GetType(System.String))
        Dim colCotizacion1 As New DataColumn("Cotizacion1", GetType(System.String))
        Dim colCotizacion2 As New DataColumn("Cotizacion2", GetType(System.String))
        Dim colImporteFormaCobro As New DataColumn("ImporteFormaCobro", GetType(System.String))

        dtFormaCobro = New System.Data.DataTable("dtFormaCobro")
        dtFormaCobro.Clear()
        dtFormaCobro.Columns.Add(LineaFormaCobro)
        pk(0) = LineaFormaCobro
        dtFormaCobro.PrimaryKey = pk
        dtFormaCobro.Columns.Add(colCodForCobro)
        dtFormaCobro.Columns.Add(FormaCobro)
        dtFormaCobro.Columns.Add(colCodMoneda)
        dtFormaCobro.Columns.Add(Moneda)
        dtFormaCobro.Columns.Add(colCotizacion1)
        dtFormaCobro.Columns.Add(colCotizacion2)
        dtFormaCobro.Columns.Add(colImporteFormaCobro)
    End Sub

    ''' <summary>
    ''' Works in two modes. In edit mode it overwrites the row at index Linea, then clears all four
    ''' modificar flags to end the edit. Otherwise it appends a row whose Linea is lineaCobro.
    ''' </summary>
    Private Sub MakeDatasetFormaCobro()
        If modificarFormaCobro Then
            dtFormaCobro.Rows(Linea)("CodForCobro") = codForCobro
            dtFormaCobro.Rows(Linea)("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(Linea)("CodMoneda") = codmoneda
            dtFormaCobro.Rows(Linea)("Moneda") = Moneda
            dtFormaCobro.Rows(Linea)("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(Linea)("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(Linea)("ImporteFormaCobro") = importeFormaCobro.Text
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            ' Counted before the add, so intLinea - 1 is the index of the new last row. For
            ' example, 3 rows give intLinea 4, and the new row sits at index 3.
            Dim intLinea As Integer = dtFormaCobro.Rows.Count + 1
            Dim dtrFilaFormaCobro As DataRow
            dtrFilaFormaCobro = dtFormaCobro.NewRow
            ' When adding from the screen this is the highest Linea + 1. When loading it is the saved code.
            dtrFilaFormaCobro("Linea") = lineaCobro
            dtFormaCobro.Rows.Add(dtrFilaFormaCobro)
            dtFormaCobro.Rows(intLinea - 1)("CodForCobro") = codForCobro
            dtFormaCobro.Rows(intLinea - 1)("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(intLinea - 1)("CodMoneda") = codmoneda
            dtFormaCobro.Rows(intLinea - 1)("Moneda") = Moneda
            dtFormaCobro.Rows(intLinea - 1)("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(intLinea - 1)("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(intLinea - 1)("ImporteFormaCobro") = importeFormaCobro.Text
        End If
    End Sub

    ''' <summary>
    ''' The MappingName must equal the table name "dtFormaCobro", or the grid ignores this style.
    ''' Only the type, currency and amount are visible, with Linea at width 0, and the codes and
    ''' rates stay in the table without being shown.
    ''' </summary>
    Private Sub MakeStyleFormaCobro()
        Dim myTableStyle As New DataGridTableStyle
        myTableStyle.MappingName = "dtFormaCobro"
        myTableStyle.AlternatingBackColor = Color.LightGray
        Dim TextCol As DataGridColumnStyle

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Linea"
        TextCol.HeaderText = "Linea"
        TextCol.Width = 0
        myTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "FormaCobro"
        TextCol.HeaderText = "Tipo"
        TextCol.Width = 60
        myTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "Moneda"
        TextCol.HeaderText = "Moneda"
        TextCol.Width = 80
        myTableStyle.GridColumnStyles.Add(TextCol)

        TextCol = New DataGridTextBoxColumn
        TextCol.MappingName = "ImporteFormaCobro"
        TextCol.HeaderText = "Importe"
        TextCol.Width = 125
        myTableStyle.GridColumnStyles.Add(TextCol)

        myTableStyle.SelectionBackColor = Color.PaleGreen

        With dgFormaCobro
            ' A read-only grid forces changes to go through the entry boxes and AgregarFormaCobro.
            .ReadOnly = True
            .TableStyles.Clear()
            .TableStyles.Add(myTableStyle)
        End With
    End Sub

    ''' <summary>
    ''' The first empty name or zero value gets a message and focus, and nothing is saved or added
    ''' to the total. The checks run in screen order: method, currency, both rates, then amount.
    ''' </summary>
    Private Sub AgregarFormaCobro()
        If TextBox23.Text.Trim = "" Then
            Mensajes("Ingrese una Forma de cobro")
            TextBox23.Focus()
        ElseIf TextBox24.Text.Trim = "" Then
            Mensajes("Ingrese una Moneda")
            TextBox24.Focus()
        ElseIf CDec(TxtMoneda30.Text.Trim) = 0 Then
            Mensajes("Ingrese una cotizacion")
            TxtMoneda30.Focus()
        ElseIf CDec(TxtMoneda29.Text.Trim) = 0 Then
            Mensajes("Ingrese una cotizacion")
            TxtMoneda29.Focus()
        ElseIf CDec(TxtMoneda28.Text.Trim) = 0 Then
            Mensajes("Ingrese un Importe")
            TxtMoneda28.Focus()
        Else
            ' New lines are numbered one above the highest Linea. While editing, the line picked
            ' in the grid is kept.
            Dim maxLinea As Object = dtFormaCobro.Compute("Max(Linea)", "")
            ' On an empty table Compute returns DBNull, so the first line gets 1. Existing Linea
            ' values 1, 2 and 5 give 6.
            If Not modificarFormaCobro Then lineaCobro = If(IsDBNull(maxLinea), 0, CInt(maxLinea)) + 1
            cotizacion1.Text = TxtMoneda30.Text
            cotizacion2.Text = TxtMoneda29.Text
            importeFormaCobro.Text = TxtMoneda28.Text
            ' The detail methods called next can clear aceptar, and this method then stops before
            ' changing the total or the table.
            aceptar = True

            Dim cabecera As String = Mid(TextBox23.Text.Trim, 1, 3)
            Select Case cabecera
                Case "CHE"
                    AgregarCheque()
                Case "TAR"
                    AgregarTarjeta()
                Case "NC"
                    AgregarNotaCredito()
            End Select

            If Not aceptar Then
                Exit Sub
            End If

            ' The currency test uses the Moneda field, not TextBox24, so Moneda must already hold
            ' the chosen currency.
            importeCobro = CDec(importeFormaCobro.Text)
            ' calculo el importe ingresado segun la moneda

            If Moneda = TextBox6.Text Then 'se recibio en la moneda de la factura
                ' coloco la cotizaciones usadas en la factura
                importeIngresado = importeIngresado + Math.Round(importeCobro, canDecimalesRedondeo)
            Else ' se recibio en otra moneda
                aux = cotizacion1.Text
                importeAuxiliar = importeCobro * aux
                aux = TxtMoneda1.Text
                importeIngresado = importeIngresado + Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
            End If

            TxtMoneda25.Text = importeIngresado
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)


            ' The order matters. The screen is cleared, the row is written from the fields, and
            ' the grid is restyled, rebound so the new line shows, and the change recomputed.
            cmdEliminaFormaCobro.Enabled = False
            LimpiarFormaCobro()
            MakeDatasetFormaCobro()
            MakeStyleFormaCobro()

            MostrarDataGridCaja()
            CalcularVuelto()
            TextBox23.Focus()
        End If
    End Sub

    ''' <summary>
    ''' With no line picked (lineaCobro below 0), it only rebinds the grid and resets the buttons.
    ''' The detail entry is removed first because the row's FormaCobro is needed to choose which
    ''' one.
    ''' </summary>
    Private Sub EliminarFormaCobro()
        If Not lineaCobro < 0 Then
            If MsgBox("¿Esta seguro de eliminar esta Forma de Cobro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Eliminar Factura ingresada") = MsgBoxResult.Yes Then
                Dim cabecera As String = Mid(dtFormaCobro.Rows(lineaCobro)("FormaCobro"), 1, 3)
                Select Case cabecera
                    Case "CHE"
                        EliminaCheque()
                    Case "TAR"
                        EliminaTarjeta()
                    Case "NC"
                        EliminaNotaCredito()
                End Select
                ' elimino la forma de cobro
                dtFormaCobro.Rows(lineaCobro).Delete()

                ' re-calculo el valor del importe ingresado y vuelto

                Dim i As Integer
                ' The total is rebuilt from zero over the remaining rows. Each row adds its amount
                ' × Cotizacion1 / TxtMoneda1, rounded, so 200 × 1 / 1 adds 200.
                importeIngresado = 0
                For i = 0 To dtFormaCobro.Rows.Count - 1
                    cotizacion1.Text = dtFormaCobro.Rows(i)("Cotizacion1")
                    importeFormaCobro.Text = dtFormaCobro.Rows(i)("ImporteFormaCobro")
                    importeIngresado = importeIngresado + Math.Round(importeFormaCobro.Text * cotizacion1.Text / TxtMoneda1.Text, canDecimalesRedondeo)
                Next
                TxtMoneda25.Text = importeIngresado
                TxtMoneda25.TextoSQL(TxtMoneda25.Text)
                CalcularVuelto()
            Else
                dgFormaCobro.UnSelect(Linea)
            End If

            ' Answering Yes or No both end any edit in progress and clear the entry boxes.
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()
        End If
        MostrarDataGridCaja()
        ' Accepting payment is allowed only when the sale has at least one detail line in
        ' detVentas.
        If Not detVentas.Rows.Count = 0 Then
            cmdAceptaFormaCobro.Enabled = True
        Else
            cmdAceptaFormaCobro.Enabled = False
        End If
        TextBox23.Focus()
        ' The delete button stays off until a grid row is clicked again.
        cmdEliminaFormaCobro.Enabled = False
    End Sub

End Class
