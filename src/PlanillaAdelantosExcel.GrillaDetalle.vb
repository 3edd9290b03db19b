' Builds the advance-payment detail table and its grid layout, then handles clicks that pick a
' payment method for each agent row. MakeTableAdelantosDetalle creates dtDetalle and
' MakeStyleDetalle lays out dgdetalle. The click handler finds flags and text by style column
' position, so those two methods and the handler must stay in step. In edit mode, a click on a
' flag column of dgdetalle runs provider, client and credit checks. It then toggles one of three
' payment flags (bank debit, minicarga, giros), marks the row as user-modified, recolours the
' selection and loads the row's amount, cedula and account into the edit boxes. Clicks on
' DgDetalle2 locate the detail row with the same agent code. Both handlers share dtDetalle, linea
' and the loop counter i.
Imports SentOTTelecel

Partial Public Class PlanillaAdelantosExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplies VerificarSaldoCliente, the credit check run before any flag change. It is not
    ''' created in this file, so it must be assigned before the first flag click on dgdetalle.
    ''' </summary>
    Private ImportarExtractoCuenta As OrdenAdelantos
    ''' <summary>
    ''' Built by MakeTableAdelantosDetalle; the click handlers read its rows, and the selection
    ''' refresh walks it by position.
    ''' </summary>
    Private dtDetalle As DataTable
    ''' <summary>
    ''' 1-based position in dtDetalle of the row the edit boxes belong to; both click handlers set
    ''' it.
    ''' </summary>
    Private linea As Integer
    Private estadoDetalle As Integer
    ''' <summary>
    ''' Form-level counter reused by the loops of both handlers; neither relies on its value between
    ''' calls.
    ''' </summary>
    Private i As Integer
    Private Adelanto As Decimal

#Region "detalle"
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgdetalle.MouseUp
        ' Runs before the edit-mode test, so the edit boxes are cleared on every click, including
        ' clicks outside edit mode and clicks rejected below.
        LimpiarDetalle()
        If cmdGrabar.Text = "&Grabar Mod." Then

            Try
                Dim myDataGrid As DataGrid
                myDataGrid = CType(sender, DataGrid)
                Dim myHitTest As DataGrid.HitTestInfo
                myHitTest = myDataGrid.HitTest(e.X, e.Y)
                ' HitTest returns -1 for clicks on headers or on the empty area below the last
                ' row.
                If myHitTest.Row < 0 Then Exit Sub
                dgdetalle.Select(myHitTest.Row)
                ' Going through the CurrencyManager list maps the row as seen in the grid's
                ' current sort order to its DataRow. For example, after sorting by Agente, grid
                ' row 0 may be table row 5, and fila is then that table row.
                Dim fila As DataRow = CType(CType(dgdetalle.BindingContext(dgdetalle.DataSource, dgdetalle.DataMember), CurrencyManager).List(myHitTest.Row), DataRowView).Row
                Dim col As Integer = myHitTest.Column
                ' Column 4 of the style is codsecuencia. Only rows showing "0" there can change; a
                ' row showing "17" falls to the message at the end of this If.
                If dgdetalle.Item(myHitTest.Row, 4) = "0" Then
                    Dim CodCliente As String
                    Dim CodProveedorPDA As String
                    ' Descripcion_Tabla's "0" result is treated as not found, both here and in the
                    ' client lookup below.
                    CodProveedorPDA = funcion.Descripcion_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMEROTOL", fila("agecod"), EmpCodigo)
                    ' Columns 1, 2 and 3 are the CONCILIAR, minicarga and giros checkboxes. The
                    ' provider, client and credit checks run before both marking and unmarking.
                    ' Clicks on other columns skip them and only load the edit boxes.
                    If col = 1 Or col = 2 Or col = 3 Then
                        If CodProveedorPDA <> "0" Then
                            'BUSCA EL CLIENTE SEGUN NUMERO DEL PROVEEDOR QUE POSEE EL PROVEEDOR RECIBIDO POR NUMERO DE CUENTA DEL PROVEEDOR ENCONTRADO
                            CodCliente = funcion.Descripcion_Tabla("CODCLIENTE", "CLIENTES", "CODPROVEEDOR", CodProveedorPDA, EmpCodigo)
                            If CodCliente <> "0" Then
                                ' The Adelanto value is a String column and is passed along
                                ' unchanged.
                                If Not ImportarExtractoCuenta.VerificarSaldoCliente(CodProveedorPDA, fila("Adelanto"), EmpCodigo) Then
                                    Mensajes("NO PUEDE AUTORIZAR... HA SUPERADO SU LIMITE DE CREDITO!!!")
                                    Exit Sub
                                End If
                            Else
                                Mensajes("NO PUEDE AUTORIZAR... NO EXISTE UN CLIENTE ASOCIADO A ESTE PROVEEDOR!!!")
                                Exit Sub
                            End If
                        Else
                            Mensajes("NO PUEDE AUTORIZAR... NO EXISTE UN PROVEEDOR REALACIONADO AL NUMERO PDA!!!")
                            Exit Sub
                        End If
                    End If
                    If col = 1 Then
                        ' DataRow name lookup falls back to a case-insensitive match, so the
                        ' upper-case names here reach the lower-case columns created in
                        ' MakeTableAdelantosDetalle.
                        If fila("INTERB") <> "" And fila("INTERB") <> "0" Then
                            ' Bank debit is marked only when neither other method is set. If GIROS
                            ' or MINICARGA is already True, nothing changes here and the chain
                            ' below reports the conflict.
                            If fila("CONCILIAR") = False And col = 1 And fila("GIROS") = False And fila("MINICARGA") = False Then
                                fila("CONCILIAR") = True
                                fila("ModificoUsuario") = "SI"
                            ElseIf fila("CONCILIAR") = True And col = 1 And fila("GIROS") = False And fila("MINICARGA") = False Then
                                ' Unmarking asks for confirmation; answering No leaves the flag
                                ' set and ModificoUsuario untouched.
                                If MsgBox("Desea desmarcar esta fila del detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Comisiones") = MsgBoxResult.Yes Then
                                    fila("CONCILIAR") = False
                                    fila("ModificoUsuario") = "SI"
                                End If
                            End If
                        Else
                            Mensajes("NO PUEDE AUTORIZAR... NO TIENE CUENTA BANCARIA!!!")
                        End If
                    End If

                    Try
                        ' Only the first matching condition runs, so order decides the message.
                        ' For a column-2 click on a row with CONCILIAR True, the bank-debit
                        ' conflict is reported even if CELMINI is also empty.
                        If fila("CONCILIAR") = False And col = 1 And (fila("GIROS") = True Or fila("MINICARGA") = True) Then
                            Mensajes("NO PUEDE AUTORIZAR....YA SE AUTORIZO POR OTRA FORMA DE PAGO!!!")
                        ElseIf fila("CONCILIAR") = True And col = 2 Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO POR MINICARGA....YA SE AUTORIZO PAGO POR DEBITO BANCARIO!!!")
                        ElseIf fila("CONCILIAR") = True And col = 3 Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO POR GIROS....YA SE AUTORIZO PAGO POR DEBITO BANCARIO!!!")
                        ElseIf fila("CONCILIAR") = False And fila("GIROS") = True And col = 2 Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO POR MINICARGA....YA SE AUTORIZO PAGO POR GIROS!!!")
                        ElseIf fila("MINICARGA") = True And fila("GIROS") = False And col = 3 Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO POR GIROS....YA SE AUTORIZO PAGO POR MINICARGA!!!")
                        ElseIf col = 2 And (fila("CELMINI") = "0" Or fila("CELMINI") = "") Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO....NO POSEE NUMERO PARA MINICARGA!!!")
                        ElseIf col = 3 And (fila("CELGIRO") = "0" Or fila("CELGIRO") = "") Then
                            Mensajes("NO PUEDE AUTORIZAR PAGO....NO POSEE NUMERO PARA GIROS!!!")
                        ElseIf col = 2 And fila("CELMINI") <> "0" And fila("CELMINI") <> "" And fila("CONCILIAR") = False And fila("GIROS") = False And fila("MINICARGA") = False Then
                            fila("MINICARGA") = True
                            fila("ModificoUsuario") = "SI"
                        ElseIf col = 2 And fila("CELMINI") <> "0" And fila("CELMINI") <> "" And fila("CONCILIAR") = False And fila("GIROS") = False And fila("MINICARGA") = True Then
                            fila("MINICARGA") = False
                            fila("ModificoUsuario") = "SI"
                        End If

                        ' Giros is handled in a separate If, but its conditions repeat the guards
                        ' of the messages above, so it never acts after one of them. For example,
                        ' CELGIRO "" shows the giros-number message and fails CELGIRO <> "" here.
                        If col = 3 And fila("CELGIRO") <> "0" And fila("CELGIRO") <> "" And fila("CONCILIAR") = False And fila("MINICARGA") = False And fila("GIROS") = False Then
                            fila("GIROS") = True
                            fila("ModificoUsuario") = "SI"
                        ElseIf col = 3 And fila("CELGIRO") <> "0" And fila("CELGIRO") <> "" And fila("CONCILIAR") = False And fila("MINICARGA") = False And fila("GIROS") = True Then
                            fila("GIROS") = False
                            fila("ModificoUsuario") = "SI"
                        End If

                    Catch ex As Exception
                        Throw
                    End Try

                    ' Exceptions in the block above go to the outer handler, so this refresh runs only when it succeeds.
                    ' Grid selection is rebuilt from the flags: every row with any payment method
                    ' is highlighted and every other row is cleared.
                    For i = 0 To dtDetalle.Rows.Count - 1
                        If dtDetalle.Rows(i)("CONCILIAR") = True Or dtDetalle.Rows(i)("GIROS") = True Or dtDetalle.Rows(i)("MINICARGA") = True Then
                            dgdetalle.Select(i)
                        Else
                            dgdetalle.UnSelect(i)
                        End If
                    Next
                    ' linea is the 1-based line of the clicked row in dtDetalle, as in dgDetalle2_MouseUp,
                    ' so MakeDataSet writes the edit boxes back to that row even when the grid is sorted.
                    linea = dtDetalle.Rows.IndexOf(fila) + 1
                    ' Set to 2 only on this success path; a rejected or failed click leaves it as
                    ' it was.
                    estadoDetalle = 2
                    ' Positions 13, 6 and 7 are the styled columns Adelanto, cedula and interb.
                    ' Adding, removing or reordering styled columns in MakeStyleDetalle shifts
                    ' which values land in these boxes.
                    TxtMoneda1.Text = dgdetalle.Item(myHitTest.Row, 13)
                    TextBox4.Text = dgdetalle.Item(myHitTest.Row, 6)
                    TextBox5.Text = dgdetalle.Item(myHitTest.Row, 7)
                    ' The refresh loop may have unselected the clicked row if it has no payment
                    ' flag, so it is selected again to show which row the boxes hold.
                    dgdetalle.Select(myHitTest.Row)
                    TxtMoneda1.Focus()
                Else
                    Mensajes("NO PUEDE MODIFICAR... YA FUE GENERADO SEGUN SECUENCIA !!!")
                End If
            Catch ex As Exception
                ' Shows the full exception text, including any rethrown from the inner block, and
                ' leaves the row as the inner code left it.
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clicking a row in DgDetalle2 selects the detail row whose agecod equals that row's
    ''' column 2 value, compared after trimming. The first match wins, and with no match linea keeps
    ''' its previous value.
    ''' </summary>
    Private Sub dgDetalle2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DgDetalle2.MouseUp
        If cmdGrabar.Text = "&Grabar Mod." Then
            Try
                Dim myDataGrid As DataGrid
                myDataGrid = CType(sender, DataGrid)
                Dim myHitTest As DataGrid.HitTestInfo
                myHitTest = myDataGrid.HitTest(e.X, e.Y)
                Dim Codigo As String
                ' The value in column 2 of DgDetalle2 is taken as an agent code and compared with
                ' agecod in dtDetalle.
                Codigo = DgDetalle2.Item(myHitTest.Row, 2)
                DgDetalle2.Select(myHitTest.Row)
                ' Counting from 1 makes i the 1-based line stored in linea, while i - 1 indexes
                ' both the table row and the grid row to select.
                For i = 1 To dtDetalle.Rows.Count
                    If LTrim(Codigo.Trim()) = LTrim(dtDetalle.Rows(i - 1)("agecod")).Trim() Then
                        dgdetalle.Select(i - 1)
                        linea = i
                        Exit Sub
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Creates dtDetalle with the TableName "dtDetalle", which must equal the MappingName in
    ''' MakeStyleDetalle for the grid style to apply. Columns are added in a different order than
    ''' they are declared. Codoperacion and ModificoUsuario get no grid style, so they exist in the
    ''' table but are not shown.
    ''' </summary>
    Private Sub MakeTableAdelantosDetalle()
        dtDetalle = New DataTable("dtDetalle")

        Dim LinColumn As New DataColumn("Lin", GetType(System.Int64)) 'NUMERO DE LINEA
        Dim activoColumn As New DataColumn("activo", GetType(System.String))
        ' The three flag columns hold the payment method. The click handler sets one to True only
        ' when the other two are False.
        Dim conciliarColumn As New DataColumn("CONCILIAR", GetType(System.Boolean))
        Dim minicargaColumn As New DataColumn("minicarga", GetType(System.Boolean))
        Dim girosColumn As New DataColumn("giros", GetType(System.Boolean))
        ' Set to "SI" by every toggle in the click handler, marking rows the user changed.
        Dim ModificoUsuarioColumn As New DataColumn("ModificoUsuario", GetType(System.String))
        Dim codsecuenciaColumn As New DataColumn("codsecuencia", GetType(System.String))
        Dim CodoperacionColumn As New DataColumn("Codoperacion", GetType(System.String))
        Dim agecodColumn As New DataColumn("agecod", GetType(System.String))
        Dim cedulaColumn As New DataColumn("cedula", GetType(System.String))
        Dim interbColumn As New DataColumn("interb", GetType(System.String))
        Dim zonaColumn As New DataColumn("zona", GetType(System.String))
        Dim deszonaColumn As New DataColumn("deszona", GetType(System.String))
        Dim celminiColumn As New DataColumn("celmini", GetType(System.String))
        Dim celgiroColumn As New DataColumn("celgiro", GetType(System.String))
        Dim agenteColumn As New DataColumn("agente", GetType(System.String))
        ' Stored as text, so the amount is shown and passed to the credit check as a string rather
        ' than a number.
        Dim adelantoColumn As New DataColumn("Adelanto", GetType(System.String))
        Dim fechaAdelantoColumn As New DataColumn("fechaAdelanto", GetType(System.String))
        Dim anhoColumn As New DataColumn("anho", GetType(System.String))
        Dim mesColumn As New DataColumn("mes", GetType(System.String))
        Dim preferencia As New DataColumn("preferencia", GetType(System.String))


        dtDetalle.Columns.Add(LinColumn)
        dtDetalle.Columns.Add(conciliarColumn)
        dtDetalle.Columns.Add(minicargaColumn)
        dtDetalle.Columns.Add(girosColumn)
        dtDetalle.Columns.Add(codsecuenciaColumn)
        dtDetalle.Columns.Add(CodoperacionColumn)
        dtDetalle.Columns.Add(agecodColumn)
        dtDetalle.Columns.Add(cedulaColumn)
        dtDetalle.Columns.Add(interbColumn)
        dtDetalle.Columns.Add(zonaColumn)
        dtDetalle.Columns.Add(deszonaColumn)
        dtDetalle.Columns.Add(celminiColumn)
        dtDetalle.Columns.Add(celgiroColumn)
        dtDetalle.Columns.Add(agenteColumn)
        dtDetalle.Columns.Add(adelantoColumn)
        dtDetalle.Columns.Add(fechaAdelantoColumn)
        dtDetalle.Columns.Add(anhoColumn)
        dtDetalle.Columns.Add(mesColumn)
        dtDetalle.Columns.Add(activoColumn)
        dtDetalle.Columns.Add(ModificoUsuarioColumn)
        dtDetalle.Columns.Add(preferencia)
    End Sub

    ''' <summary>
    ''' Defines the dgdetalle layout. The order in which styles are added fixes the column positions
    ''' that dgDetalle_MouseUp reads: 1 to 3 flags, 4 codsecuencia, 6 cedula, 7 interb and 13
    ''' Adelanto.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        Dim TableStyleDetalleGrid As New DataGridTableStyle

        TableStyleDetalleGrid.MappingName = "dtDetalle"
        TableStyleDetalleGrid.AlternatingBackColor = Color.Wheat
        TableStyleDetalleGrid.AllowSorting = True
        ' Everything is read-only, so the checkboxes never toggle from a plain click; their values
        ' change only through dgDetalle_MouseUp.
        TableStyleDetalleGrid.ReadOnly = True

        Dim LinColumnDetalle As New DataGridTextBoxColumn
        LinColumnDetalle.MappingName = "Lin"
        LinColumnDetalle.HeaderText = "Linea"
        LinColumnDetalle.Width = 40

        TableStyleDetalleGrid.GridColumnStyles.Add(LinColumnDetalle)

        Dim connciliarColumnDetalle As New DataGridBoolColumn
        connciliarColumnDetalle.MappingName = "CONCILIAR"
        connciliarColumnDetalle.HeaderText = "Estado"
        connciliarColumnDetalle.Width = 40
        connciliarColumnDetalle.Alignment = HorizontalAlignment.Center
        connciliarColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(connciliarColumnDetalle)

        Dim minicargaColumnDetalle As New DataGridBoolColumn
        minicargaColumnDetalle.MappingName = "minicarga"
        minicargaColumnDetalle.HeaderText = "Mini"
        minicargaColumnDetalle.Width = 40
        minicargaColumnDetalle.Alignment = HorizontalAlignment.Center
        minicargaColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(minicargaColumnDetalle)

        Dim girosColumnDetalle As New DataGridBoolColumn
        girosColumnDetalle.MappingName = "giros"
        girosColumnDetalle.HeaderText = "Giros"
        girosColumnDetalle.Width = 40
        girosColumnDetalle.Alignment = HorizontalAlignment.Center
        girosColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(girosColumnDetalle)

        Dim codsecuenciaColumnDetalle As New DataGridTextBoxColumn
        codsecuenciaColumnDetalle.MappingName = "codsecuencia"
        codsecuenciaColumnDetalle.HeaderText = "Sec.generada"
        codsecuenciaColumnDetalle.Width = 60
        codsecuenciaColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(codsecuenciaColumnDetalle)

        Dim agecodColumnDetalle As New DataGridTextBoxColumn
        agecodColumnDetalle.MappingName = "agecod"
        agecodColumnDetalle.HeaderText = "Agente PDA"
        agecodColumnDetalle.Width = 80
        agecodColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(agecodColumnDetalle)

        Dim cedulaColumnDetalle As New DataGridTextBoxColumn
        cedulaColumnDetalle.MappingName = "cedula"
        cedulaColumnDetalle.HeaderText = "Cedula"
        cedulaColumnDetalle.Width = 80
        cedulaColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(cedulaColumnDetalle)

        Dim interbColumnDetalle As New DataGridTextBoxColumn
        interbColumnDetalle.MappingName = "interb"
        interbColumnDetalle.HeaderText = "Cuenta"
        interbColumnDetalle.Width = 80
        interbColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(interbColumnDetalle)

        Dim zonaColumnDetalle As New DataGridTextBoxColumn
        zonaColumnDetalle.MappingName = "zona"
        zonaColumnDetalle.HeaderText = "Zona"
        zonaColumnDetalle.Width = 80
        zonaColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(zonaColumnDetalle)

        Dim deszonaColumnDetalle As New DataGridTextBoxColumn
        deszonaColumnDetalle.MappingName = "deszona"
        deszonaColumnDetalle.HeaderText = "Zona"
        deszonaColumnDetalle.Width = 180
        deszonaColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(deszonaColumnDetalle)

        Dim celminiColumnDetalle As New DataGridTextBoxColumn
        celminiColumnDetalle.MappingName = "celmini"
        celminiColumnDetalle.HeaderText = "Cel Minicarga"
        celminiColumnDetalle.Width = 80
        celminiColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(celminiColumnDetalle)

        Dim celgiroColumnDetalle As New DataGridTextBoxColumn
        celgiroColumnDetalle.MappingName = "celgiro"
        celgiroColumnDetalle.HeaderText = "Cel Giros"
        celgiroColumnDetalle.Width = 80
        celgiroColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(celgiroColumnDetalle)

        Dim agenteColumnDetalle As New DataGridTextBoxColumn
        agenteColumnDetalle.MappingName = "agente"
        agenteColumnDetalle.HeaderText = "Agente"
        agenteColumnDetalle.Width = 250
        agenteColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(agenteColumnDetalle)

        Dim adelantoColumnDetalle As New DataGridTextBoxColumn
        adelantoColumnDetalle.MappingName = "Adelanto"
        adelantoColumnDetalle.HeaderText = "Adelanto"
        adelantoColumnDetalle.Width = 100
        adelantoColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(adelantoColumnDetalle)

        Dim fechaAdelantoColumnDetalle As New DataGridTextBoxColumn
        fechaAdelantoColumnDetalle.MappingName = "fechaAdelanto"
        fechaAdelantoColumnDetalle.HeaderText = "Fecha "
        fechaAdelantoColumnDetalle.Width = 100
        fechaAdelantoColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(fechaAdelantoColumnDetalle)

        Dim anhoColumnDetalle As New DataGridTextBoxColumn
        anhoColumnDetalle.MappingName = "anho"
        anhoColumnDetalle.HeaderText = "Anho"
        anhoColumnDetalle.Width = 60
        anhoColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(anhoColumnDetalle)

        Dim mesColumnDetalle As New DataGridTextBoxColumn
        mesColumnDetalle.MappingName = "mes"
        mesColumnDetalle.HeaderText = "Mes"
        mesColumnDetalle.Width = 30
        mesColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(mesColumnDetalle)

        Dim activoColumnDetalle As New DataGridTextBoxColumn
        activoColumnDetalle.MappingName = "activo"
        activoColumnDetalle.HeaderText = "Activo"
        ' A width of 0 hides activo while keeping it as a styled column after mes.
        activoColumnDetalle.Width = 0
        activoColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(activoColumnDetalle)

        Dim preferenciaColumnDetalle As New DataGridTextBoxColumn
        preferenciaColumnDetalle.MappingName = "preferencia"
        preferenciaColumnDetalle.HeaderText = "Preferencia de Pago"
        preferenciaColumnDetalle.Width = 150
        preferenciaColumnDetalle.ReadOnly = True

        TableStyleDetalleGrid.GridColumnStyles.Add(preferenciaColumnDetalle)

        ' Rows with any payment method are kept selected by the click handler, so this colour
        ' marks the rows that have a method chosen.
        TableStyleDetalleGrid.SelectionBackColor = Color.LightCoral
        TableStyleDetalleGrid.PreferredRowHeight = 25

        dgdetalle.ReadOnly = True
        ' Clearing first keeps a repeated call from adding a second style for the same mapping
        ' name.
        dgdetalle.TableStyles.Clear()
        dgdetalle.TableStyles.Add(TableStyleDetalleGrid)
        ' Because sorting is allowed, grid row positions can differ from table positions, which is
        ' why the click handler resolves its row through the CurrencyManager.
        dgdetalle.AllowSorting = True

    End Sub
End Class
