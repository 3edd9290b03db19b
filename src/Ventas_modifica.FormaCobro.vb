' Handles the payment lines of the sale-edit form. Each line (payment type, currency, two exchange
' rates, amount) is kept in the in-memory table dtFormaCobro, shown in dgFormaCobro, and summed
' into importeIngresado in the sale's currency. CargarFormaCobro fills the table from the
' database. AgregarFormaCobro validates the entry boxes and adds or updates a line. Clicking a
' grid row puts that line into edit mode through modificarFormaCobro, and EliminarFormaCobro
' removes a line and rebuilds the total. After each change CalcularVuelto recomputes change and
' outstanding amount, and lines whose type starts with CHE, TAR or NC also call the cheque, card
' or credit-note routines, which share the modificar* flags.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms
Imports System.Drawing
Imports Printing = System.Drawing.Printing


Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region " forma de cobro "
    
    ''' <summary>
    ''' Loads the clicked row into the entry boxes for editing and takes it out of the running
    ''' total. While a line is already being edited, a click only reselects that line, so no other
    ''' row can be opened until AgregarFormaCobro or EliminarFormaCobro clears modificarFormaCobro.
    ''' </summary>
    Private Sub dgFormaCobro_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFormaCobro.MouseUp
        
        Dim LineaActual As Integer
        Dim dg As DataGrid
        Dim hti As DataGrid.HitTestInfo

        Try
            If modificarFormaCobro = True Then
                dgFormaCobro.Select(lineaCobro)
                Exit Sub
            End If
            dg = CType(sender, DataGrid)
            hti = dg.HitTest(e.X, e.Y)
            ' The previous line index is kept so the Catch can restore lineaCobro when the click
            ' misses every row (hti.Row is -1) and the code that follows fails.
            LineaActual = lineaCobro
            lineaCobro = hti.Row
            dgFormaCobro.Select(hti.Row)

            modificarFormaCobro = True
            TextBox23.Tag = dtFormaCobro.Rows(lineaCobro).Item("CodForCobro")
            TextBox23.Text = dtFormaCobro.Rows(lineaCobro).Item("FormaCobro")
            Label48.Text = Funcion.Descripcion_Tabla("DESFORCOBRO", "TIPOFORMACOBRO", "CODFORCOBRO", TextBox23.Tag, EmpCodigo)
            TextBox24.Tag = dtFormaCobro.Rows(lineaCobro).Item("CodMoneda")
            TextBox24.Text = dtFormaCobro.Rows(lineaCobro).Item("Moneda")
            Label45.Text = Funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox24.Tag, EmpCodigo)
            TxtMoneda30.Text = dtFormaCobro.Rows(lineaCobro).Item("Cotizacion1")
            TxtMoneda29.Text = dtFormaCobro.Rows(lineaCobro).Item("Cotizacion2")
            TxtMoneda28.Text = dtFormaCobro.Rows(lineaCobro).Item("ImporteFormaCobro")

            codForCobro = TextBox23.Tag
            FormaCobro = TextBox23.Text.Trim
            codmoneda = TextBox24.Tag
            Moneda = TextBox24.Text.Trim

            cotizacion1.Text = TxtMoneda30.Text
            cotizacion2.Text = TxtMoneda29.Text

            ' Must run after Moneda is set, because it looks up decimals by Moneda, and before the
            ' amount is put into importeFormaCobro.
            DecimalMonedaCobro()
            importeFormaCobro.Text = TxtMoneda28.Text
            ' Takes this line's amount, converted as AgregarFormaCobro does, back out of the running total while it is being
            ' edited; AgregarFormaCobro adds it back, so skipping this would count the line twice.
            ' Example: 100 at Cotizacion1 40 with TxtMoneda1 1 removes 4000.
            If Moneda = TextBox6.Text Then
                importeIngresado = importeIngresado - System.Math.Round(CDec(importeFormaCobro.Text), canDecimalesRedondeo)
            Else
                importeIngresado = importeIngresado - System.Math.Round(importeFormaCobro.Text * cotizacion1.Text / TxtMoneda1.Text, canDecimalesRedondeo)
            End If

            ' The reduced total is shown only briefly: CalcularVuelto overwrites TxtMoneda27 and
            ' Label37 with the change amount.
            TxtMoneda27.Text = importeIngresado
            TxtMoneda27.TextoSQL(TxtMoneda27.Text)
            Label37.Text = TxtMoneda27.Text
            CalcularVuelto()

            ' The first three letters of the trimmed payment name choose the detail routine, the
            ' same rule AgregarFormaCobro and EliminarFormaCobro use.
            Dim forma As String = Mid(TextBox23.Text.Trim, 1, 3)

            Select Case forma
                Case "CHE"
                    SeleccionaCheque()
                    modificarCheque = True
                Case "TAR"
                    SeleccionaTarjeta()
                    modificarTarjeta = True
                Case "NC"
                    SeleccionaNotaCredito()
                    modificarNotaCredito = True

            End Select

            ' Delete is available only while a line is selected; AgregarFormaCobro and
            ' EliminarFormaCobro turn it off again.
            cmdEliminaFormaCobro.Enabled = True
        Catch ex As Exception
            lineaCobro = LineaActual
            MsgBox(ex.ToString)
        Finally
            ' Focus returns to the payment-type box whether or not loading the row succeeded.
            TextBox23.Focus()
        End Try


    End Sub

    ''' <summary>
    ''' In both branches the click only moves focus to the first cheque entry box.
    ''' </summary>
    Private Sub dgCheque_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCheque.MouseUp

        If cmdGrabar.Enabled = True Then
            Try

            Catch ex As Exception
            Finally
                TextBox30.Focus()
            End Try
        Else
            TextBox30.Focus()
            Return
        End If

    End Sub

    ''' <summary>
    ''' The click only moves focus to the first card entry box.
    ''' </summary>
    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp

        If cmdGrabar.Enabled = True Then
            Try

            Catch ex As Exception
            Finally
                TextBox32.Focus()
            End Try
        Else
            TextBox32.Focus()
            Return
        End If

    End Sub

    ''' <summary>
    ''' The click only moves focus to the credit-note entry box.
    ''' </summary>
    Private Sub dgNotaCredito_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgNotaCredito.MouseUp

        If cmdGrabar.Enabled = True Then
            Try

            Catch ex As Exception
            Finally
                TextBox33.Focus()
            End Try
        Else
            TextBox33.Focus()
            Return
        End If

    End Sub

    ''' <summary>
    ''' Clears only the entry boxes and description labels; codForCobro, Moneda, cotizacion1 and the
    ''' other module fields keep their values.
    ''' </summary>
    Sub LimpiarFormaCobro()

        TextBox23.Text = ""
        TextBox24.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda29.Text = ""
        TxtMoneda28.Text = ""

        Label48.Text = ""
        Label45.Text = ""
    End Sub

    ''' <summary>
    ''' Clears the cheque entry boxes and their two description labels.
    ''' </summary>
    Sub LimpiarCheque()

        TextBox30.Text = ""
        TextBox27.Text = ""
        TextBox29.Text = ""
        TextBox26.Text = ""
        TextBox28.Text = ""

        Label55.Text = ""
        Label51.Text = ""
    End Sub

    ''' <summary>
    ''' Clears the card entry boxes and label.
    ''' </summary>
    Sub LimpiarTarjeta()

        TextBox32.Text = ""
        TextBox31.Text = ""
        Label56.Text = ""
    End Sub

    Sub LimpiarNotaCredito()

        TextBox33.Text = ""
 
    End Sub

    ''' <summary>
    ''' MostrarDataGridCaja unbinds all four grids and rebinds only the one on the new tab; focus
    ''' then goes to that tab's first entry box (tabs 0 to 3: payments, cheques, cards, credit
    ''' notes).
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged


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
    ''' Reads DECIMALES from MONEDA where NUMMONEDA equals Moneda. Zero gives whole-number amounts;
    ''' any other value uses the company setting Principal.CANDECIMALESIMPORTE instead of the
    ''' looked-up count. Example: DECIMALES 2 with CANDECIMALESIMPORTE 4 gives 4.
    ''' </summary>
    Private Sub DecimalMonedaCobro()

        decimales = Funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Moneda, Principal.EmpCodigo)
        If decimales = 0 Then
            canDecimalesFormaCobro = 0
        Else
            canDecimalesFormaCobro = Principal.CANDECIMALESIMPORTE
        End If

        importeFormaCobro.TxtMonedaDecimales = canDecimalesFormaCobro
        TxtMoneda28.TxtMonedaDecimales = canDecimalesFormaCobro

    End Sub

    ''' <summary>
    ''' Derives vuelto (change) and diferencia (still owed) from importeIngresado and importeTotal.
    ''' Change is given only when TextBox13 and TextBox8 are both numerically zero; otherwise vuelto
    ''' is 0. Example: total 1000, entered 1200 gives vuelto 200 and diferencia -200, then
    ''' diferencia is zeroed; entered 800 gives vuelto -200 and diferencia 200, which is kept.
    ''' </summary>
    Private Sub CalcularVuelto()

        'Calcula el vuelto 
        If Val(TextBox13.Text) = 0 And Val(TextBox8.Text) = 0 Then
            vuelto = importeIngresado - importeTotal
            diferencia = importeTotal - importeIngresado
        Else
            vuelto = 0
            diferencia = importeTotal - importeIngresado
        End If

        ' The shown value is vuelto, which is negative when the sale is underpaid and both boxes
        ' are zero.
        TxtMoneda27.Text = vuelto
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)
        Label37.Text = TxtMoneda27.Text

        ' A non-negative change means the sale is fully paid, so nothing is left owing.
        If vuelto >= 0 Then
            diferencia = 0
        End If

    End Sub

    ''' <summary>
    ''' Unbinds all four grids, then binds only the grid of the selected tab and puts its current
    ''' cell on the last row so the newest line is in view. An empty table leaves its grid unbound
    ''' with its styles cleared, which is why AgregarFormaCobro calls MakeStyleFormaCobro before
    ''' this. Any exception is discarded.
    ''' </summary>
    Private Sub MostrarDataGridCaja()

        Try
            Dim i As Integer

            dgFormaCobro.DataSource = Nothing
            dgCheque.DataSource = Nothing
            dgTarjeta.DataSource = Nothing
            dgNotaCredito.DataSource = Nothing

            Select Case TabControl1.SelectedIndex

                Case 0
                    If dtFormaCobro.Rows.Count <> 0 Then
                        dgFormaCobro.DataSource = dtFormaCobro
                        i = dtFormaCobro.Rows.Count - 1
                        Dim dgc As New DataGridCell(i, 0)
                        dgFormaCobro.CurrentCell = dgc
                    Else
                        dgFormaCobro.TableStyles.Clear()
                        dgFormaCobro.DataSource = Nothing
                    End If

                    TextBox23.Focus()

                Case 1
                    If dtCheque.Rows.Count <> 0 Then
                        dgCheque.DataSource = dtCheque
                        i = dtCheque.Rows.Count - 1
                        Dim dgc As New DataGridCell(i, 0)
                        dgCheque.CurrentCell = dgc
                    Else
                        dgCheque.TableStyles.Clear()
                        dgCheque.DataSource = Nothing
                    End If
                Case 2
                    If dtTarjeta.Rows.Count <> 0 Then
                        dgTarjeta.DataSource = dtTarjeta
                        i = dtTarjeta.Rows.Count - 1
                        Dim dgc As New DataGridCell(i, 0)
                        dgTarjeta.CurrentCell = dgc
                    Else
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    End If
                Case 3
                    If dtNotaCredito.Rows.Count <> 0 Then
                        dgNotaCredito.DataSource = dtNotaCredito
                        i = dtNotaCredito.Rows.Count - 1
                        Dim dgc As New DataGridCell(i, 0)
                        dgNotaCredito.CurrentCell = dgc
                    Else
                        dgNotaCredito.TableStyles.Clear()
                        dgNotaCredito.DataSource = Nothing
                    End If

            End Select
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds dtFormaCobro from the stored payment lines of the sale whose number is in TextBox1.
    ''' For each row read, the module fields are set and MakeDatasetFormaCobro appends them, so
    ''' modificarFormaCobro must be False during loading or each row would overwrite the edited
    ''' line. Linea takes the stored CODFORMACOBRO.
    ''' </summary>
    Private Sub CargarFormaCobro() 'Modifica

        Dim dr As SqlClient.SqlDataReader

        MakeTableFormaCobro()
        dtFormaCobro.Rows.Clear()
        dr = sentVentas.DsRecorrerFormasCobro(funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))

        Try

            ' The total restarts at zero so a reload does not add onto an earlier total.
            importeIngresado = 0

            Do While dr.Read()

                lineaCobro = dr("CODFORMACOBRO")
                codForCobro = dr("CODFORCOBRO")
                FormaCobro = dr("NUMFORCOBRO")
                codmoneda = dr("CODMONEDA")
                Moneda = dr("MONEDA")
                DecimalMonedaCobro()
                cotizacion1.Text = dr("COTIZACION1")
                cotizacion1.TextoSQL(cotizacion1.Text)
                cotizacion2.Text = dr("COTIZACION2")
                cotizacion2.TextoSQL(cotizacion2.Text)
                importeFormaCobro.Text = dr("IMPORTEFORMACOBRO")
                importeFormaCobro.TextoSQL(importeFormaCobro.Text)
                importeCobro = importeFormaCobro.Text

                ' Currencies are compared by name against TextBox6. A foreign amount is converted
                ' as amount × Cotizacion1 ÷ TxtMoneda1 and then rounded. Example: 50 at
                ' Cotizacion1 20 with TxtMoneda1 1 adds 1000.
                If Moneda = TextBox6.Text Then
                    importeIngresado = importeIngresado + System.Math.Round(importeCobro, canDecimalesRedondeo)
                Else
                    aux = (cotizacion1.Text)
                    importeAuxiliar = importeCobro * aux
                    aux = (TxtMoneda1.Text)
                    importeIngresado = importeIngresado + System.Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
                End If

                MakeDatasetFormaCobro()

            Loop

            TxtMoneda25.Text = importeIngresado
            TxtMoneda25.TextoSQL(TxtMoneda25.Text)
            dgFormaCobro.CaptionText = "Formas de Cobro"

        Catch ex As Exception
            MsgBox(ex.ToString)
            Exit Sub
        Finally

            ' Finally still runs after the Exit Sub in the Catch, so the reader is closed and the
            ' grid style applied even when loading fails.
            dr.Close()
            MakeStyleFormaCobro()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces dtFormaCobro with a new empty table on each call. Linea is the primary key, so
    ''' adding a second row with the same Linea raises a constraint error. Rates and amounts are
    ''' stored as the text from the boxes. The table name matches the MappingName in
    ''' MakeStyleFormaCobro.
    ''' </summary>
    Private Sub MakeTableFormaCobro()  'Modifica

        Dim column As DataColumn
        Dim PrimaryKey(1) As DataColumn

        dtFormaCobro = New DataTable("dtFormaCobro")
        dtFormaCobro.Clear()

        column = New DataColumn("Linea", GetType(Integer))
        Dim columnCodForCobro As DataColumn = New DataColumn("CodForCobro", GetType(Integer))
        Dim columnFormaCobro As DataColumn = New DataColumn("FormaCobro", GetType(String))
        Dim columnCodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(Integer))
        Dim columnMoneda As DataColumn = New DataColumn("Moneda", GetType(String))
        Dim columnCotizacion1 As DataColumn = New DataColumn("Cotizacion1", GetType(String))
        Dim columnCotizacion2 As DataColumn = New DataColumn("Cotizacion2", GetType(String))
        Dim columnImporteFormaCobro As DataColumn = New DataColumn("ImporteFormaCobro", GetType(String))

        dtFormaCobro.Columns.Add(column)
        PrimaryKey(0) = column
        dtFormaCobro.PrimaryKey = PrimaryKey
        dtFormaCobro.Columns.Add(columnCodForCobro)
        dtFormaCobro.Columns.Add(columnFormaCobro)
        dtFormaCobro.Columns.Add(columnCodMoneda)
        dtFormaCobro.Columns.Add(columnMoneda)
        dtFormaCobro.Columns.Add(columnCotizacion1)
        dtFormaCobro.Columns.Add(columnCotizacion2)
        dtFormaCobro.Columns.Add(columnImporteFormaCobro)

    End Sub

    ''' <summary>
    ''' Copies the module fields and the cotizacion1, cotizacion2 and importeFormaCobro text into
    ''' the table. In edit mode it updates the row at position Me.Linea and clears all four
    ''' modificar flags, which ends editing; otherwise it appends a row.
    ''' </summary>
    Private Sub MakeDatasetFormaCobro() 'Modifica

        Dim NewRow As DataRow
        Dim LineasFormaCobro As Integer

        If modificarFormaCobro = True Then

            dtFormaCobro.Rows(Me.Linea).Item("CodForCobro") = codForCobro
            dtFormaCobro.Rows(Me.Linea).Item("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(Me.Linea).Item("CodMoneda") = codmoneda
            dtFormaCobro.Rows(Me.Linea).Item("Moneda") = Moneda
            dtFormaCobro.Rows(Me.Linea).Item("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(Me.Linea).Item("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(Me.Linea).Item("ImporteFormaCobro") = importeFormaCobro.Text
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False
        Else
            ' Rows.Add appends, so position LineasFormaCobro - 1 is the new row. Example: with 2
            ' rows, LineasFormaCobro is 3 and Rows(2) is filled.
            LineasFormaCobro = dtFormaCobro.Rows.Count + 1

            NewRow = dtFormaCobro.NewRow()

            ' Linea is set before Add because a primary-key column rejects DBNull, so adding the
            ' row without it would fail.
            NewRow("Linea") = lineaCobro
            dtFormaCobro.Rows.Add(NewRow)

            dtFormaCobro.Rows(LineasFormaCobro - 1).Item("CodForCobro") = codForCobro
            dtFormaCobro.Rows(LineasFormaCobro - 1).Item("FormaCobro") = FormaCobro
            dtFormaCobro.Rows(LineasFormaCobro - 1).Item("CodMoneda") = codmoneda
            dtFormaCobro.Rows(LineasFormaCobro - 1).Item("Moneda") = Moneda
            dtFormaCobro.Rows(LineasFormaCobro - 1).Item("Cotizacion1") = cotizacion1.Text
            dtFormaCobro.Rows(LineasFormaCobro - 1).Item("Cotizacion2") = cotizacion2.Text
            dtFormaCobro.Rows(LineasFormaCobro - 1).Item("ImporteFormaCobro") = importeFormaCobro.Text
        End If
    End Sub

    ''' <summary>
    ''' Replaces the grid's styles with a single style mapped to the table name. Linea gets width 0,
    ''' so it stays in the grid but is hidden, and the code columns are not listed, so they are not
    ''' shown.
    ''' </summary>
    Private Sub MakeStyleFormaCobro()

        Dim myGridTableStyle As New DataGridTableStyle()
        Dim myGridTextColumn As DataGridTextBoxColumn


        myGridTableStyle.MappingName = "dtFormaCobro"
        myGridTableStyle.AlternatingBackColor = Color.LightGray

        ' Create text box columns to be placed in the datagridtablestyle. 
        myGridTextColumn = New DataGridTextBoxColumn
        myGridTextColumn.MappingName = "Linea"
        myGridTextColumn.HeaderText = "Linea"
        myGridTextColumn.Width = 0
        myGridTableStyle.GridColumnStyles.Add(myGridTextColumn)

        myGridTextColumn = New DataGridTextBoxColumn
        myGridTextColumn.MappingName = "FormaCobro"
        myGridTextColumn.HeaderText = "Tipo"
        myGridTextColumn.Width = 60
        myGridTableStyle.GridColumnStyles.Add(myGridTextColumn)

        myGridTextColumn = New DataGridTextBoxColumn
        myGridTextColumn.MappingName = "Moneda"
        myGridTextColumn.HeaderText = "Moneda"
        myGridTextColumn.Width = 80
        myGridTableStyle.GridColumnStyles.Add(myGridTextColumn)

        myGridTextColumn = New DataGridTextBoxColumn
        myGridTextColumn.MappingName = "ImporteFormaCobro"
        myGridTextColumn.HeaderText = "Importe"
        myGridTextColumn.Width = 125

        myGridTableStyle.GridColumnStyles.Add(myGridTextColumn)

        myGridTableStyle.SelectionBackColor = Color.PaleGreen

        dgFormaCobro.ReadOnly = True
        dgFormaCobro.TableStyles.Clear()

        dgFormaCobro.TableStyles.Add(myGridTableStyle)

    End Sub

    ''' <summary>
    ''' Validates the entry boxes and copies the rates and amount into cotizacion1, cotizacion2 and
    ''' importeFormaCobro. It then lets the detail routine for the payment type cancel by setting
    ''' aceptar to False, adds the converted amount to the total and stores the line. The row
    ''' contents and the currency test use the module fields codForCobro, FormaCobro, codmoneda and
    ''' Moneda as they are already set, not the text boxes.
    ''' </summary>
    Private Sub AgregarFormaCobro()

        If TextBox23.Text.Trim = "" Then
            Mensajes("Ingrese una Forma de cobro")
            TextBox23.Focus()
            Return
        End If

        If TextBox24.Text.Trim = "" Then
            Mensajes("Ingrese una Moneda")
            TextBox24.Focus()
            Return
        End If

        If CDec(TxtMoneda30.Text.Trim) = 0 Then
            Mensajes("Ingrese una cotizacion")
            TxtMoneda30.Focus()
            Return
        End If

        If CDec(TxtMoneda29.Text.Trim) = 0 Then
            Mensajes("Ingrese una cotizacion")
            TxtMoneda29.Focus()
            Return
        End If

        If CDec(TxtMoneda28.Text.Trim) = 0 Then
            Mensajes("Ingrese un Importe")
            TxtMoneda28.Focus()
            Return
        End If

        If modificarFormaCobro = False Then
            ' A new line gets one more than the highest Linea in use; when editing, the number of the line under edit is kept.
            Dim maxLinea As Object = dtFormaCobro.Compute("MAX(Linea)", "")
            If IsDBNull(maxLinea) Then
                lineaCobro = 1
            Else
                lineaCobro = CInt(maxLinea) + 1
            End If
        End If

        cotizacion1.Text = TxtMoneda30.Text
        cotizacion2.Text = TxtMoneda29.Text
        importeFormaCobro.Text = TxtMoneda28.Text
        ' aceptar starts True; AgregarCheque, AgregarTarjeta or AgregarNotaCredito can set it
        ' False to stop before the total or table change.
        aceptar = True

        Dim forma = Mid(TextBox23.Text.Trim, 1, 3)

        Select Case forma
            Case "CHE"
                AgregarCheque()
            Case "TAR"
                AgregarTarjeta()
            Case "NC"
                AgregarNotaCredito()
        End Select

        If aceptar = False Then
            Exit Sub
        End If

        ' Same conversion as in CargarFormaCobro, so a line loaded from the database and a line
        ' entered by hand add the same value.
        importeCobro = importeFormaCobro.Text

        If Moneda = TextBox6.Text Then
            importeIngresado = importeIngresado + System.Math.Round(importeCobro, canDecimalesRedondeo)
        Else
            aux = (cotizacion1.Text)
            importeAuxiliar = importeCobro * aux
            aux = (TxtMoneda1.Text)
            importeIngresado = importeIngresado + System.Math.Round(importeAuxiliar / aux, canDecimalesRedondeo)
        End If

        TxtMoneda25.Text = importeIngresado
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        cmdEliminaFormaCobro.Enabled = False

        ' Clearing the boxes first is harmless because MakeDatasetFormaCobro reads the module
        ' fields and the cotizacion/importe controls, not these boxes.
        LimpiarFormaCobro()

        MakeDatasetFormaCobro()
        ' The style is rebuilt because MostrarDataGridCaja clears it whenever the table was empty.
        MakeStyleFormaCobro()
        MostrarDataGridCaja()
        CalcularVuelto()

        TextBox23.Focus()

    End Sub

    ''' <summary>
    ''' After confirmation, removes the line at position lineaCobro. It first calls the matching
    ''' detail removal, then recomputes the total over the table's rows as importe × Cotizacion1 ÷
    ''' TxtMoneda1, each rounded. Example: 100 at rate 1 and 10 at rate 40 with TxtMoneda1 1 give
    ''' 100 + 400 = 500.
    ''' </summary>
    Private Sub EliminarFormaCobro()

        Dim parcial As Object
        Dim indice As Integer

        ' A negative lineaCobro means no line is selected; then only the grid refresh and button
        ' states below run.
        If lineaCobro >= 0 Then

            If MsgBox("¿Esta seguro de eliminar esta Forma de Cobro?", _
                            MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Eliminar Factura ingresada") = MsgBoxResult.Yes Then
                'Eliminación
                parcial = Mid(dtFormaCobro.Rows(lineaCobro).Item("FormaCobro").ToString.Trim, 1, 3)

                ' Matched against the first three letters of the stored FormaCobro text, as when
                ' the line is added.
                Select Case parcial

                    Case "CHE"
                        EliminaCheque()

                    Case "TAR"
                        EliminaTarjeta()

                    Case "NC"
                        EliminaNotaCredito()

                End Select

                dtFormaCobro.Rows(lineaCobro).Delete()
                importeIngresado = 0
                For indice = 0 To dtFormaCobro.Rows.Count - 1
                    cotizacion1.Text = dtFormaCobro.Rows(indice).Item("Cotizacion1")
                    importeFormaCobro.Text = dtFormaCobro.Rows(indice).Item("ImporteFormaCobro")
                    importeIngresado = importeIngresado + System.Math.Round(((importeFormaCobro.Text * cotizacion1.Text) / TxtMoneda1.Text), canDecimalesRedondeo)
                Next

                TxtMoneda25.Text = importeIngresado
                TxtMoneda25.TextoSQL(TxtMoneda25.Text)

                CalcularVuelto()

            Else
                ' On No the row is unselected, but edit mode still ends because the flags below
                ' are cleared either way.
                dgFormaCobro.UnSelect(Me.Linea)
            End If

            ' Edit mode ends and the entry boxes are cleared whether or not the deletion was
            ' confirmed.
            modificarFormaCobro = False
            modificarCheque = False
            modificarTarjeta = False
            modificarNotaCredito = False

            LimpiarFormaCobro()
            LimpiarCheque()
            LimpiarTarjeta()

        End If

        MostrarDataGridCaja()

        ' Accepting the payment is possible only while the sale has detail lines in detVentas.
        If detVentas.Rows.Count <> 0 Then
            cmdAceptaFormaCobro.Enabled = True
        Else
            cmdAceptaFormaCobro.Enabled = False
        End If

        TextBox23.Focus()
        cmdEliminaFormaCobro.Enabled = False

    End Sub

#End Region

End Class
