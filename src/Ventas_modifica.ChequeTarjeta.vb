' Keeps the cheque, card and credit-note details behind each payment line of a sale being edited.
' Each kind of detail lives in its own DataTable keyed by the payment line's Linea value and is
' shown in its own read-only grid. Load and add paths stage one record at a time in shared form
' fields (lineaCobro, codBanco, Cheque, codTarjeta, NumNotaCredito and others) and then call the
' matching MakeDataset method. That method appends a row, or, when its modificar flag is True,
' overwrites the row tied to dtFormaCobro row lineaCobro. Add paths validate input and reject
' duplicates, then call MakeDataset, MakeStyle and MostrarDataGridCaja in that order, while
' EliminarFormaCobroParaModificar drops every payment line with its detail and recomputes the
' collected total.
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form

#Region "GRILLA FORMA COBRO"

    Private Sub EliminarFormaCobroParaModificar()
        ' Walks from the last index down so that indexes not yet visited stay valid when Delete
        ' removes a newly added row from the collection.
        For i As Integer = dtFormaCobro.Rows.Count - 1 To 0 Step -1
            ' The detail row is removed before its payment row, because it is found through that
            ' payment row's Linea, which cannot be read once the payment row is deleted.
            Select Case dtFormaCobro.Rows(i).Item("FormaCobro")
                Case "CHE"
                    EliminaChequeParaModificar(i)
                Case "TAR"
                    EliminaTarjetaParaModificar(i)
                Case "NC"
                    EliminaNotaCreditoParaModificar(i)
            End Select
            dtFormaCobro.Rows(i).Delete()
        Next
        'RECALCULAR COBRADO
        importeIngresado = 0
        ' Each remaining line is converted with its Cotizacion1 divided by TxtMoneda1 and rounded
        ' before summing. For example, amount 100 at rate 3.5 with TxtMoneda1 at 1 adds 350. The
        ' values pass through text boxes, so the arithmetic relies on VB's implicit
        ' string-to-number conversion.
        For i As Integer = 0 To dtFormaCobro.Rows.Count - 1
            cotizacion1.Text = dtFormaCobro.Rows(i).Item("Cotizacion1")
            importeFormaCobro.Text = dtFormaCobro.Rows(i).Item("ImporteFormaCobro")
            importeIngresado = importeIngresado + System.Math.Round((importeFormaCobro.Text * cotizacion1.Text) / TxtMoneda1.Text, canDecimalesRedondeo)
        Next i

        ' The new total is written to TxtMoneda25 before CalcularVuelto is called.
        TxtMoneda25.Text = importeIngresado
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)

        CalcularVuelto()

        ' Clearing every edit flag sends the next add into the append branch of each MakeDataset
        ' method instead of the overwrite branch.
        modificarFormaCobro = False
        modificarCheque = False
        modificarTarjeta = False
        modificarNotaCredito = False

        LimpiarFormaCobro()
        LimpiarCheque()
        LimpiarTarjeta()
        TextBox23.Focus()
        ' No payment line is selected after this, so the delete button is disabled.
        cmdEliminaFormaCobro.Enabled = False

    End Sub

#End Region

#Region "CHEQUE"

    Private Sub CargarCheque()

        MakeTableCheque()
        dtCheque.Rows.Clear()
        ' The reader comes from sentVentas.DsRecorrerCheque, fed by funcion.Validar_Tabla with a
        ' CODVENTA condition built from Val(TextBox1.Text), which yields 0 for non-numeric text.
        ' dtCheque is rebuilt first, so any earlier rows are dropped.
        Dim Rdr As SqlClient.SqlDataReader = sentVentas.DsRecorrerCheque(funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        Try
            Do While Rdr.Read
                With Rdr
                    ' Each record is staged in the shared fields and then appended by
                    ' MakeDatasetCheque, so modificarCheque must be False while loading or rows
                    ' would be overwritten rather than added.
                    lineaCobro = .Item("CODFORMACOBRO")
                    codBanco = .Item("CODBANCO")
                    Banco = .Item("DESBANCO")
                    Cheque = .Item("NUMCHEQUE")
                    codEstado = .Item("CODESTADO")
                    Librador = .Item("LIBRADOR")
                    Me.Fecha = .Item("VENCIMIENTO")

                    MakeDatasetCheque()
                End With
            Loop
            dgCheque.CaptionText = "Cheques Recibidos"
        Catch ex As Exception
            ' Errors are shown in a message box; the Finally block still closes the reader, styles
            ' the grid and refreshes the display, so rows read before the error remain visible.
            MsgBox(ex.ToString)
        Finally
            Rdr.Close()
            MakeStyleCheque()
            MostrarDataGridCaja()
        End Try

    End Sub

    Private Sub MakeTableCheque()

        ' The table name must match the MappingName set in MakeStyleCheque, or the grid ignores
        ' that style.
        dtCheque = New DataTable("dtCheque")
        dtCheque.Clear()

        Dim dcLinea As DataColumn
        Dim dcCodBanco As DataColumn
        Dim dcBanco As DataColumn
        Dim dcNumero As DataColumn
        Dim dcCodEstado As DataColumn
        Dim dcLibrador As DataColumn
        Dim dcVencimiento As DataColumn

        Dim Pk(1) As DataColumn

        dcLinea = New DataColumn("Linea", GetType(Int32))
        dtCheque.Columns.Add(dcLinea)
        Pk(0) = dcLinea
        ' Linea as primary key lets SeleccionaCheque use Rows.Find, and adding a second row with
        ' the same Linea raises a ConstraintException.
        dtCheque.PrimaryKey = Pk

        dcCodBanco = New DataColumn("CodBanco", GetType(Int32))
        dtCheque.Columns.Add(dcCodBanco)

        dcBanco = New DataColumn("Banco", GetType(String))
        dtCheque.Columns.Add(dcBanco)

        dcNumero = New DataColumn("Numero", GetType(String))
        dtCheque.Columns.Add(dcNumero)

        dcCodEstado = New DataColumn("CodEstado", GetType(Int32))
        dtCheque.Columns.Add(dcCodEstado)

        dcLibrador = New DataColumn("Librador", GetType(String))
        dtCheque.Columns.Add(dcLibrador)

        ' Due dates are kept as text, exactly as loaded from the reader or typed into TextBox28.
        dcVencimiento = New DataColumn("Vencimiento", GetType(String))
        dtCheque.Columns.Add(dcVencimiento)

    End Sub

    Private Sub MakeDatasetCheque()

        Dim nextRenglon As Integer
        Dim r As DataRow

        ' The edit branch targets the detail row whose Linea equals that of dtFormaCobro row
        ' number lineaCobro, so here lineaCobro is a row index. If no row matches, nothing
        ' changes.
        If modificarCheque = True Then
            'obtiene el valor de la formaCobro
            For i As Integer = 0 To dtCheque.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtCheque.Rows(i).Item("Linea") Then
                    dtCheque.Rows(i).Item("Linea") = dtFormaCobro.Rows(lineaCobro).Item("Linea")
                    dtCheque.Rows(i).Item("CodBanco") = codBanco
                    dtCheque.Rows(i).Item("Banco") = Banco
                    dtCheque.Rows(i).Item("Numero") = Cheque
                    dtCheque.Rows(i).Item("CodEstado") = codEstado
                    dtCheque.Rows(i).Item("Librador") = Librador
                    dtCheque.Rows(i).Item("Vencimiento") = Me.Fecha
                    Exit For
                End If
            Next
        Else
            'renglones
            nextRenglon = dtCheque.Rows.Count + 1

            'crea una nueva fila
            r = dtCheque.NewRow
            r.Item("Linea") = lineaCobro
            dtCheque.Rows.Add(r)

            dtCheque.Rows(nextRenglon - 1).Item("Linea") = lineaCobro
            dtCheque.Rows(nextRenglon - 1).Item("CodBanco") = codBanco
            dtCheque.Rows(nextRenglon - 1).Item("Banco") = Banco
            dtCheque.Rows(nextRenglon - 1).Item("Numero") = Cheque
            dtCheque.Rows(nextRenglon - 1).Item("CodEstado") = codEstado
            dtCheque.Rows(nextRenglon - 1).Item("Librador") = Librador
            dtCheque.Rows(nextRenglon - 1).Item("Vencimiento") = Me.Fecha
        End If

    End Sub

    Private Sub MakeStyleCheque()

        Dim tsHistorial As New DataGridTableStyle
        tsHistorial.MappingName = "dtCheque"
        tsHistorial.AlternatingBackColor = Color.LightGray

        Dim tcLinea As New DataGridTextBoxColumn
        tcLinea.MappingName = "Linea"
        tcLinea.HeaderText = "Linea"
        ' Width 0 hides the key column while keeping it in the style. CodBanco, CodEstado and
        ' Librador have no column style, so only bank, number and due date are visible.
        tcLinea.Width = 0
        tsHistorial.GridColumnStyles.Add(tcLinea)

        Dim tcBanco As New DataGridTextBoxColumn
        tcBanco.MappingName = "Banco"
        tcBanco.HeaderText = "Banco"
        tcBanco.Width = 100
        tsHistorial.GridColumnStyles.Add(tcBanco)

        Dim tcNumero As New DataGridTextBoxColumn
        tcNumero.MappingName = "Numero"
        tcNumero.HeaderText = "Numero"
        tcNumero.Width = 110
        tsHistorial.GridColumnStyles.Add(tcNumero)

        Dim tcVencimiento As New DataGridTextBoxColumn
        tcVencimiento.MappingName = "Vencimiento"
        tcVencimiento.HeaderText = "Vcto"
        tcVencimiento.Width = 95
        tsHistorial.GridColumnStyles.Add(tcVencimiento)

        tsHistorial.SelectionBackColor = Color.PaleGreen

        dgCheque.ReadOnly = True
        ' Existing styles are cleared first because this runs after every add and load, and would
        ' otherwise stack a second style for the same table.
        dgCheque.TableStyles.Clear()
        dgCheque.TableStyles.Add(tsHistorial)

    End Sub

    Private Sub AgregarCheque()

        ' Fields are checked in order: bank, number, state, drawer, due date. The first empty one
        ' switches to TabPage3, shows a message, sets aceptar to False, takes focus and ends the
        ' add. aceptar is never set True here.
        If TextBox30.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensajes("Ingrese un Banco")
            aceptar = False
            TextBox30.Focus()
            Exit Sub
        End If

        If TextBox27.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensajes("Ingrese un Numero")
            aceptar = False
            TextBox27.Focus()
            Exit Sub
        End If

        If TextBox29.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensajes("Ingrese un Estado")
            aceptar = False
            TextBox29.Focus()
            Exit Sub
        End If

        If TextBox26.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensajes("Ingrese un Librador")
            aceptar = False
            TextBox26.Focus()
            Exit Sub
        End If

        If TextBox28.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage3
            Mensajes("Ingrese un Vencimiento")
            aceptar = False
            TextBox28.Focus()
            Exit Sub
        End If

        'valida el cheque repetido
        codBanco = TextBox30.Tag
        Banco = Label55.Text.Trim
        Cheque = TextBox27.Text.Trim

        'busca en la grilla si ya existe el item agregado
        For i As Integer = 0 To dtCheque.Rows.Count - 1
            If modificarCheque = True Then
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtCheque.Rows(i).Item("Linea") Then
                    If codBanco = dtCheque.Rows(i).Item("CodBanco") Then
                        If Cheque = dtCheque.Rows(i).Item("Numero") Then
                            TabControl1.SelectedTab = TabPage3
                            Mensajes("Ya ha ingresado este Cheque")
                            aceptar = False
                            TextBox27.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            Else
                If codBanco = dtCheque.Rows(i).Item("CodBanco") Then
                    If Cheque = dtCheque.Rows(i).Item("Numero") Then
                        TabControl1.SelectedTab = TabPage3
                        Mensajes("Ya ha ingresado este Cheque")
                        aceptar = False
                        TextBox27.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next i

        ' The remaining values are read only after the duplicate check passes.
        codEstado = TextBox29.Tag
        Librador = TextBox26.Text.Trim
        Me.Fecha = TextBox28.Text.Trim

        ' The inputs are cleared only after every value is copied into the fields, because
        ' MakeDatasetCheque reads those fields, not the text boxes.
        LimpiarCheque()

        'GENERA EL DATASET Y UNA NUEVA LINEA SI LA VENTA NO ENCOUENTRA EL ARTICULO EN EL SET DE DATOS
        MakeDatasetCheque()

        'CONSTRUYE LA GRILLA PARA ARTICULOS
        MakeStyleCheque()

        MostrarDataGridCaja()

    End Sub

    Private Sub EliminaCheque()

        Dim Linea As Integer
        ' lineaCobro is read as a dtFormaCobro row index. At most one detail row is deleted, and
        ' the loop stops right after Delete so it never reads past a removed row.
        Linea = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        'elimina el artículo de la grilla y del dataset
        For i As Integer = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(i).Item("Linea") = Linea Then
                dtCheque.Rows(i).Delete()
                Exit For
            End If
        Next
        modificarCheque = False
    End Sub

    ''' <summary>
    ''' Same as EliminaCheque, but the payment row index is passed in, so
    ''' EliminarFormaCobroParaModificar can call it for each row while walking the table.
    ''' </summary>
    Private Sub EliminaChequeParaModificar(ByVal LineaElimina As Integer)

        Dim Linea As Integer
        Linea = dtFormaCobro.Rows(LineaElimina).Item("Linea")
        'elimina el artículo de la grilla y del dataset
        For i As Integer = 0 To dtCheque.Rows.Count - 1
            If dtCheque.Rows(i).Item("Linea") = Linea Then
                dtCheque.Rows(i).Delete()
                Exit For
            End If
        Next
        modificarCheque = False
    End Sub

    Private Sub SeleccionaCheque()

        Dim dataSetRow As DataRow

        'obtiene el registro a editar
        dataSetRow = dtCheque.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox30.Tag = dataSetRow("CodBanco") 'CODIGO
        ' The text boxes show values fetched with funcion.Descripcion_Tabla for the stored codes,
        ' while Label55 takes the bank name stored in the row itself.
        TextBox30.Text = funcion.Descripcion_Tabla("NUMBANCO", "BANCO", "CODBANCO", TextBox30.Tag, EmpCodigo) 'NOMBRE
        Label55.Text = dataSetRow("Banco")
        TextBox27.Text = dataSetRow("Numero")
        TextBox29.Tag = dataSetRow("CodEstado") 'CODIGO
        TextBox29.Text = funcion.Descripcion_Tabla("NUMESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, EmpCodigo) 'NOMBRE
        Label51.Text = funcion.Descripcion_Tabla("DESESTADO", "ESTADOCHEQUE", "CODESTADO", TextBox29.Tag, EmpCodigo) 'NOMBRE
        TextBox26.Text = dataSetRow("Librador")
        TextBox28.Text = dataSetRow("Vencimiento")

    End Sub

#End Region

#Region "TARJETA"

    Private Sub CargarTarjeta()

        MakeTableTarjeta()
        dtTarjeta.Rows.Clear()

        ' Mirrors CargarCheque: dtTarjeta is rebuilt, then each record is staged in codTarjeta,
        ' TipoTarjeta and Tarjeta and appended, which needs modificarTarjeta to be False.
        Dim Rdr As SqlClient.SqlDataReader = sentVentas.DsRecorrerTarjeta(funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        Try
            Do While Rdr.Read
                With Rdr
                    lineaCobro = .Item("CODFORMACOBRO")
                    codTarjeta = .Item("CODTARJETA")
                    TipoTarjeta = .Item("DESTARJETA")
                    Tarjeta = .Item("NUMTARJETA")

                    MakeDatasetTarjeta()
                End With
            Loop
            dgTarjeta.CaptionText = "Tarjetas"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Rdr.Close()
            MakeStyleTarjeta()
            MostrarDataGridCaja()
        End Try

    End Sub

    Private Sub MakeTableTarjeta()

        ' The name "dtTarjeta" must match the MappingName in MakeStyleTarjeta.
        dtTarjeta = New DataTable("dtTarjeta")
        dtTarjeta.Clear()

        Dim dcLinea As DataColumn
        Dim dcCodTarjeta As DataColumn
        Dim dcTipoTarjeta As DataColumn
        Dim dcNumero As DataColumn

        Dim Pk(1) As DataColumn

        dcLinea = New DataColumn("Linea", GetType(Int32))
        dtTarjeta.Columns.Add(dcLinea)
        Pk(0) = dcLinea
        ' Linea is the key used by SeleccionaTarjeta's Rows.Find and must be unique per card row.
        dtTarjeta.PrimaryKey = Pk

        dcCodTarjeta = New DataColumn("CodTarjeta", GetType(Int32))
        dtTarjeta.Columns.Add(dcCodTarjeta)

        dcTipoTarjeta = New DataColumn("TipoTarjeta", GetType(String))
        dtTarjeta.Columns.Add(dcTipoTarjeta)

        dcNumero = New DataColumn("Numero", GetType(String))
        dtTarjeta.Columns.Add(dcNumero)

    End Sub

    Private Sub MakeDatasetTarjeta()

        Dim nextRenglon As Integer
        Dim r As DataRow

        ' When editing, only the code, type and number are overwritten; Linea stays as it was.
        If modificarTarjeta = True Then
            'obtiene el valor de la formaCobro
            For i As Integer = 0 To dtTarjeta.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtTarjeta.Rows(i).Item("Linea") Then
                    dtTarjeta.Rows(i).Item("CodTarjeta") = codTarjeta
                    dtTarjeta.Rows(i).Item("TipoTarjeta") = TipoTarjeta
                    dtTarjeta.Rows(i).Item("Numero") = Tarjeta
                    Exit For
                End If
            Next
        Else
            'renglones
            nextRenglon = dtTarjeta.Rows.Count + 1

            'crea una nueva fila
            r = dtTarjeta.NewRow
            r.Item("Linea") = lineaCobro
            dtTarjeta.Rows.Add(r)

            dtTarjeta.Rows(nextRenglon - 1).Item("Linea") = lineaCobro
            dtTarjeta.Rows(nextRenglon - 1).Item("CodTarjeta") = codTarjeta
            dtTarjeta.Rows(nextRenglon - 1).Item("TipoTarjeta") = TipoTarjeta
            dtTarjeta.Rows(nextRenglon - 1).Item("Numero") = Tarjeta
        End If

    End Sub

    Private Sub MakeStyleTarjeta()

        Dim tsHistorial As New DataGridTableStyle
        tsHistorial.MappingName = "dtTarjeta"
        tsHistorial.AlternatingBackColor = Color.LightGray

        Dim tcLinea As New DataGridTextBoxColumn
        tcLinea.MappingName = "Linea"
        tcLinea.HeaderText = "Linea"
        ' The hidden zero-width Linea column keeps the key out of view; only card type and number
        ' are shown.
        tcLinea.Width = 0
        tsHistorial.GridColumnStyles.Add(tcLinea)

        Dim tcTipoTarjeta As New DataGridTextBoxColumn
        tcTipoTarjeta.MappingName = "TipoTarjeta"
        tcTipoTarjeta.HeaderText = "Tipo"
        tcTipoTarjeta.Width = 150
        tsHistorial.GridColumnStyles.Add(tcTipoTarjeta)

        Dim tcNumero As New DataGridTextBoxColumn
        tcNumero.MappingName = "Numero"
        tcNumero.HeaderText = "Numero"
        tcNumero.Width = 150
        tsHistorial.GridColumnStyles.Add(tcNumero)

        tsHistorial.SelectionBackColor = Color.PaleGreen

        dgTarjeta.ReadOnly = True
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(tsHistorial)

    End Sub

    Private Sub AgregarTarjeta()

        ' The card type is checked before the number, and each failure moves to TabPage4, sets
        ' aceptar to False and focuses the empty box.
        If TextBox32.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensajes("Ingrese un Tipo de Tarjeta")
            aceptar = False
            TextBox32.Focus()
            Exit Sub
        End If

        If TextBox31.Text.Trim = "" Then
            TabControl1.SelectedTab = TabPage4
            Mensajes("Ingrese un Numero")
            aceptar = False
            TextBox31.Focus()
            Exit Sub
        End If

        'busca en la grilla si ya existe el item agregado
        codTarjeta = TextBox32.Tag
        TipoTarjeta = Label56.Text.Trim
        Tarjeta = TextBox31.Text.Trim

        ' A duplicate is the same card type code and trimmed number. When editing, the row being
        ' edited is skipped, and a duplicate sets aceptar to False.
        For i As Integer = 0 To dtTarjeta.Rows.Count - 1
            If (modificarTarjeta = False OrElse dtFormaCobro.Rows(lineaCobro).Item("Linea") <> dtTarjeta.Rows(i).Item("Linea")) AndAlso codTarjeta = dtTarjeta.Rows(i).Item("CodTarjeta") Then
                If Tarjeta = dtTarjeta.Rows(i).Item("Numero") Then
                    TabControl1.SelectedTab = TabPage4
                    Mensajes("Ya ha ingresado esta Tarjeta")
                    aceptar = False
                    TextBox31.Focus()
                    Exit Sub
                End If
            End If
        Next i

        ' The inputs are cleared after the fields are filled, since MakeDatasetTarjeta reads only
        ' the fields.
        LimpiarTarjeta()

        'GENERA EL DATASET Y UNA NUEVA LINEA SI LA VENTA NO ENCOUENTRA EL ARTICULO EN EL SET DE DATOS
        MakeDatasetTarjeta()

        'CONSTRUYE LA GRILLA PARA ARTICULOS
        MakeStyleTarjeta()

        MostrarDataGridCaja()

    End Sub

    Private Sub EliminaTarjeta()

        Dim Linea As Integer
        ' Deletes the card row tied to dtFormaCobro row lineaCobro. Unlike EliminaCheque, it
        ' leaves modificarTarjeta unchanged.
        Linea = dtFormaCobro.Rows(lineaCobro).Item("Linea")
        'elimina el artículo de la grilla y del dataset
        For i As Integer = 0 To dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(i).Item("Linea") = Linea Then
                dtTarjeta.Rows(i).Delete()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Index-based variant used while EliminarFormaCobroParaModificar walks dtFormaCobro; that
    ''' caller clears modificarTarjeta itself.
    ''' </summary>
    Private Sub EliminaTarjetaParaModificar(ByVal lineaEliminar As Integer)

        Dim Linea As Integer
        Linea = dtFormaCobro.Rows(lineaEliminar).Item("Linea")
        'elimina el artículo de la grilla y del dataset
        For i As Integer = 0 To dtTarjeta.Rows.Count - 1
            If dtTarjeta.Rows(i).Item("Linea") = Linea Then
                dtTarjeta.Rows(i).Delete()
                Exit For
            End If
        Next

    End Sub


    Private Sub SeleccionaTarjeta()

        Dim dataSetRow As DataRow

        'obtiene el registro a editar
        dataSetRow = dtTarjeta.Rows.Find(dtFormaCobro.Rows(lineaCobro).Item("Linea"))
        TextBox32.Tag = dataSetRow("CodTarjeta") 'CODIGO
        ' The text box shows the stored type description, while Label56 is filled with a fresh
        ' lookup by code.
        TextBox32.Text = dataSetRow("TipoTarjeta") 'NOMBRE
        Label56.Text = funcion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", TextBox32.Tag, EmpCodigo) 'NOMBRE
        TextBox31.Text = dataSetRow("Numero")

    End Sub


#End Region

#Region "NOTA CREDITO"

    Private Sub CargarNotaCredito()

        MakeTableNotaCredito()
        dtNotaCredito.Rows.Clear()

        ' Only the payment line and the note number are read per record, and each one is appended
        ' through MakeDatasetNotaCredito with modificarNotaCredito False.
        Dim Rdr As SqlClient.SqlDataReader = sentVentas.DsRecorrerNotaCredito(funcion.Validar_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & Val(TextBox1.Text) & " --", Val(TextBox1.Text), EmpCodigo))
        Try
            Do While Rdr.Read
                With Rdr
                    lineaCobro = .Item("CODFORMACOBRO")
                    NumNotaCredito = .Item("NUMNOTACREDITO")

                    MakeDatasetNotaCredito()
                End With
            Loop

            dgNotaCredito.CaptionText = "Notas de Crédito"
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Rdr.Close()
            MakeStyleNotaCredito()
            MostrarDataGridCaja()
        End Try

    End Sub

    Private Sub MakeTableNotaCredito()

        ' The name "dtNotaCredito" must match the MappingName in MakeStyleNotaCredito.
        dtNotaCredito = New DataTable("dtNotaCredito")
        dtNotaCredito.Clear()

        Dim dcLinea As DataColumn
        Dim dcNumero As DataColumn

        Dim Pk(1) As DataColumn

        dcLinea = New DataColumn("Linea", GetType(Int32))
        dtNotaCredito.Columns.Add(dcLinea)
        Pk(0) = dcLinea
        ' Linea is unique per credit-note row, matching one payment line.
        dtNotaCredito.PrimaryKey = Pk

        dcNumero = New DataColumn("Numero", GetType(String))
        dtNotaCredito.Columns.Add(dcNumero)

    End Sub

    Private Sub MakeDatasetNotaCredito()

        Dim nextRenglon As Integer
        Dim r As DataRow

        ' When editing, only Numero is replaced, in the row tied to dtFormaCobro row lineaCobro.
        If modificarNotaCredito = True Then
            'obtiene el valor de la formaCobro
            For i As Integer = 0 To dtNotaCredito.Rows.Count - 1
                If dtFormaCobro.Rows(lineaCobro).Item("Linea") = dtNotaCredito.Rows(i).Item("Linea") Then
                    dtNotaCredito.Rows(i).Item("Numero") = NumNotaCredito
                    Exit For
                End If
            Next
        Else
            'renglones
            nextRenglon = dtNotaCredito.Rows.Count + 1

            'crea una nueva fila
            r = dtNotaCredito.NewRow
            r.Item("Linea") = lineaCobro
            dtNotaCredito.Rows.Add(r)

            dtNotaCredito.Rows(nextRenglon - 1).Item("Linea") = lineaCobro
            dtNotaCredito.Rows(nextRenglon - 1).Item("Numero") = NumNotaCredito
        End If

    End Sub

    Private Sub MakeStyleNotaCredito()

        Dim tsHistorial As New DataGridTableStyle
        tsHistorial.MappingName = "dtNotaCredito"
        tsHistorial.AlternatingBackColor = Color.LightGray

        Dim tcLinea As New DataGridTextBoxColumn
        tcLinea.MappingName = "Linea"
        tcLinea.HeaderText = "Linea"
        ' Only the note number is visible; Linea stays in the style at width 0.
        tcLinea.Width = 0
        tsHistorial.GridColumnStyles.Add(tcLinea)

        Dim tcNumero As New DataGridTextBoxColumn
        tcNumero.MappingName = "Numero"
        tcNumero.HeaderText = "Numero"
        tcNumero.Width = 150
        tsHistorial.GridColumnStyles.Add(tcNumero)

        tsHistorial.SelectionBackColor = Color.PaleGreen

        dgNotaCredito.ReadOnly = True
        ' The styles are cleared before adding so repeated loads keep a single style for the
        ' table.
        dgNotaCredito.TableStyles.Clear()
        dgNotaCredito.TableStyles.Add(tsHistorial)

    End Sub

#End Region

End Class
