' Loads a commission-advance detail into the in-memory table dtDetalle and shows it in the grid
' dgdetalle, where the user can edit or delete a line; a second path fills dtDuplicado for the
' grid DgDetalle2. Both loads take the operation code typed in TextBox3 and call
' ImportarExtractoCuenta. Each source row becomes one grid line numbered through Lin.
' CargarDetalle also looks up provider and payment-type text from PROVEEDOR and TIPOPAGO for every
' row. The form-level linea holds the 1-based line being edited or deleted and is shared by
' EliminarLinea and MakeDataSet. After each change the grid is restyled first, then rebound with
' the cursor placed on the last row.
Partial Public Class PlanillaAdelantosExcel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the dtDetalle row at the 1-based position linea, after a Yes/No confirmation. It
    ''' then rewrites Lin in the current row order so the numbering starts again at 1.
    ''' </summary>
    Private Sub EliminarLinea()

        If Not linea < 0 Then
            If (MsgBox("Desea eliminar esta fila del detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Adelantos por Comisiones") = MsgBoxResult.Yes) Then
                Dim auxDs As New DataSet
                Dim i As Integer
                Dim ln As Integer = linea - 1

                ' linea is cleared before the delete, so the rest of the method works only with
                ' the local copy ln.
                linea = 0
                Try
                    ' A failed delete, such as no row at position ln, is turned into a popup
                    ' instead of leaving the method.
                    dtDetalle.Rows(ln).Delete()
                Catch ex As Exception
                    Mensajes("Seleccione una Linea!")
                End Try
                estadoDetalle = 0
                For i = 0 To dtDetalle.Rows.Count - 1
                    dtDetalle.Rows(i).Item("Lin") = i + 1
                Next
            Else
                ' When the user answers No, the row is kept and only its highlight in the grid is
                ' removed.
                dgdetalle.UnSelect(dgdetalle.CurrentRowIndex)
            End If
        End If
        ' Bind pattern used throughout the form: apply the table style, then bind and move the
        ' cursor to the last row. With zero rows, the styles are removed and the grid is unbound,
        ' so no empty styled grid is left showing.
        MakeStyleDetalle()
        If dtDetalle.Rows.Count <> 0 Then
            dgdetalle.DataSource = dtDetalle
            Dim value As Integer = dtDetalle.Rows.Count - 1
            Dim col As New DataGridCell(value, 0)
            dgdetalle.CurrentCell = col
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Brings Volcar1 and Borrar1 in front of their counterparts Volcar2 and Borrar2. Focus goes to
    ''' TextBox2 when cmdGrabar is enabled and to cmdNuevo otherwise.
    ''' </summary>
    Public Sub AgregarNuevoDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        If Me.cmdGrabar.Enabled Then
            TextBox2.Focus()
            Exit Sub
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Calls MakeDataSetServicioTelecel on a new PlanillaServicioTelecel instance. It then rebinds
    ''' dgdetalle with the same pattern as EliminarLinea and resets the buttons and focus.
    ''' </summary>
    Public Sub AgregarDetalle()
        Dim PlanillaFleteros As New PlanillaServicioTelecel()
        PlanillaFleteros.MakeDataSetServicioTelecel()
        If dtDetalle.Rows.Count <> 0 Then
            dgdetalle.DataSource = dtDetalle
            Dim value As Integer = dtDetalle.Rows.Count - 1
            Dim col As New DataGridCell(value, 0)
            dgdetalle.CurrentCell = col
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
        AgregarNuevoDetalle()
    End Sub


    ''' <summary>
    ''' Rebuilds dtDetalle from ImportarExtractoCuenta.DsRecorrerFilas, passing the operation code
    ''' in TextBox3 and the date in Fecha4. Val turns non-numeric text into 0. Each source row is
    ''' added first with only Lin set, and the other columns are then written through the index
    ''' itemF - 1. Several Descripcion_Tabla lookups run for every row.
    ''' </summary>
    Private Sub CargarDetalle()
        Dim Adelantos As New Data.DataTable
        Dim referencias As New Data.DataTable
        Dim i As Integer
        Dim ce As Decimal
        Dim limite As Decimal
        Dim itemF As Integer
        Dim anho As Integer
        Dim Status As String
        Dim Status2 As String
        Dim codpago As String
        ' This local linea hides the form-level field of the same name. It only carries the activo
        ' value of the row being copied, for the LinkLabel2 check after the loop.
        Dim linea As Integer
        Dim anho_actual As Integer
        Dim anho_tope As Integer
        Dim contador_BD As Integer
        Dim diferencia_anho As Integer

        ' The form is repainted before and after the load, so the screen is updated around the
        ' possibly slow fetch.
        Me.Refresh()

        Adelantos.Rows.Clear()
        Adelantos = ImportarExtractoCuenta.DsRecorrerFilas(Val(TextBox3.Text), Fecha4.Text)

        Me.Refresh()

        ' Old rows are cleared and MakeTableAdelantosDetalle is called before any new row is
        ' added.
        dtDetalle.Rows.Clear()
        MakeTableAdelantosDetalle()
        For i = 0 To Adelantos.Rows.Count - 1
            ' itemF is the row count plus one, so Lin is 1-based and itemF - 1 is the index of the
            ' row just added.
            itemF = dtDetalle.Rows.Count + 1
            Dim filanueva As DataRow = dtDetalle.NewRow
            filanueva.Item("Lin") = itemF
            dtDetalle.Rows.Add(filanueva)

            dtDetalle.Rows(itemF - 1).Item("Codoperacion") = Adelantos.Rows(i).Item("Codoperacion")

            ' CONCILIAR is True for any non-zero ESTADO. When ESTADO is non-zero, minicarga and
            ' giros are forced to False whatever ESTADOMINI and ESTADOGIRO hold. Example: ESTADO 1
            ' and ESTADOMINI 3 give CONCILIAR True and minicarga False.
            If Adelantos.Rows(i).Item("ESTADO") = 0 Then
                dtDetalle.Rows(itemF - 1).Item("CONCILIAR") = False
            Else
                dtDetalle.Rows(itemF - 1).Item("CONCILIAR") = True
            End If

            If Adelantos.Rows(i).Item("ESTADO") <> 0 Then
                dtDetalle.Rows(itemF - 1).Item("minicarga") = False
                dtDetalle.Rows(itemF - 1).Item("giros") = False
            End If

            ' When ESTADO is 0, minicarga simply follows ESTADOMINI being non-zero. Example:
            ' ESTADO 0 and ESTADOMINI 3 give minicarga True.
            If Adelantos.Rows(i).Item("ESTADOMINI") = 0 And Adelantos.Rows(i).Item("ESTADO") = 0 Then
                dtDetalle.Rows(itemF - 1).Item("minicarga") = False
            Else
                If Adelantos.Rows(i).Item("ESTADOMINI") <> 0 And Adelantos.Rows(i).Item("ESTADO") = 0 Then
                    dtDetalle.Rows(itemF - 1).Item("minicarga") = True
                End If
            End If
            ' giros follows the same rule as minicarga, using ESTADOGIRO.
            If Adelantos.Rows(i).Item("ESTADOGIRO") = 0 And Adelantos.Rows(i).Item("ESTADO") = 0 Then
                dtDetalle.Rows(itemF - 1).Item("giros") = False
            Else
                If Adelantos.Rows(i).Item("ESTADOGIRO") <> 0 And Adelantos.Rows(i).Item("ESTADO") = 0 Then
                    dtDetalle.Rows(itemF - 1).Item("giros") = True
                End If
            End If

            dtDetalle.Rows(itemF - 1).Item("codsecuencia") = Adelantos.Rows(i).Item("codsecuencia")
            dtDetalle.Rows(itemF - 1).Item("agecod") = Adelantos.Rows(i).Item("agecod")
            dtDetalle.Rows(itemF - 1).Item("cedula") = Adelantos.Rows(i).Item("cedula")
            dtDetalle.Rows(itemF - 1).Item("interb") = Adelantos.Rows(i).Item("interb")
            dtDetalle.Rows(itemF - 1).Item("zona") = Adelantos.Rows(i).Item("NROZONA")
            dtDetalle.Rows(itemF - 1).Item("deszona") = Adelantos.Rows(i).Item("DESZONA")
            Dim celgiro As String = ""
            Dim celmini As String = ""
            ' Both phone columns are read from PROVEEDOR by matching NUMEROTOL to the row's agecod
            ' within the company. ISNULL makes SQL return 0 when the column is null.
            celgiro = Principal.funcion.Descripcion_Tabla("ISNULL(CELGIRO,0)", "PROVEEDOR", "NUMEROTOL", Adelantos.Rows(i).Item("agecod"), Principal.EmpCodigo)
            celmini = Principal.funcion.Descripcion_Tabla("ISNULL(CELMINI,0)", "PROVEEDOR", "NUMEROTOL", Adelantos.Rows(i).Item("agecod"), Principal.EmpCodigo)
            dtDetalle.Rows(itemF - 1).Item("celgiro") = celgiro
            dtDetalle.Rows(itemF - 1).Item("celmini") = celmini
            dtDetalle.Rows(itemF - 1).Item("agente") = Adelantos.Rows(i).Item("agente")
            dtDetalle.Rows(itemF - 1).Item("fechaAdelanto") = Adelantos.Rows(i).Item("fechaAdelanto")
            dtDetalle.Rows(itemF - 1).Item("adelanto") = Adelantos.Rows(i).Item("adelanto")

            ce = dtDetalle.Rows(itemF - 1).Item("adelanto")

            ' The amount goes through TxtMoneda1 and its TextoSQL call, and the control's
            ' resulting text is stored back into the row. TxtMoneda1 is left holding the last
            ' row's amount.
            TxtMoneda1.Text = Adelantos.Rows(i).Item("Adelanto")
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            dtDetalle.Rows(itemF - 1).Item("Adelanto") = TxtMoneda1.Text

            dtDetalle.Rows(itemF - 1).Item("anho") = Adelantos.Rows(i).Item("anho")
            dtDetalle.Rows(itemF - 1).Item("mes") = Adelantos.Rows(i).Item("mes")
            dtDetalle.Rows(itemF - 1).Item("activo") = Adelantos.Rows(i).Item("activo")
            ' After the loop, only the activo value of the last row processed remains in linea.
            linea = Adelantos.Rows(i).Item("activo")

            ' Builds preferencia in steps: agecod leads to CODPROVEEDOR, which leads to
            ' CODTIPOPAGO, which leads to NUMTIPOPAGO and DESTIPOPAGO joined as "num - des".
            ' Example: 3 and Transferencia give "3 - Transferencia". A lookup returning "0" at
            ' either check leaves the column empty.
            Status2 = Principal.funcion.Descripcion_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMEROTOL", Adelantos.Rows(i).Item("agecod"), Principal.EmpCodigo)
            If Status2 <> "0" Then
                codpago = Principal.funcion.Descripcion_Tabla("CODTIPOPAGO", "PROVEEDOR", "CODPROVEEDOR", Status2, Principal.EmpCodigo)

                Status = Principal.funcion.Descripcion_Tabla("NUMTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", codpago, Principal.EmpCodigo)
                If Status <> "0" Then
                    Status = Status & " - " & Principal.funcion.Descripcion_Tabla("DESTIPOPAGO", "TIPOPAGO", "CODTIPOPAGO", codpago, Principal.EmpCodigo)

                    dtDetalle.Rows(itemF - 1).Item("preferencia") = Status
                Else
                    dtDetalle.Rows(itemF - 1).Item("preferencia") = ""
                End If
            Else
                dtDetalle.Rows(itemF - 1).Item("preferencia") = ""
            End If

            ' Marks the row as loaded and not yet edited; MakeDataSet changes the mark to SI when
            ' the user edits the row.
            dtDetalle.Rows(itemF - 1).Item("ModificoUsuario") = "NO"
        Next


        ' LinkLabel2 is enabled only when the last row's activo is 1. An empty result leaves linea
        ' at 0, which disables it.
        If linea = 1 Then
            LinkLabel2.Enabled = True

        Else
            LinkLabel2.Enabled = False
        End If

        MakeStyleDetalle()
        If dtDetalle.Rows.Count > 0 Then
            dgdetalle.DataSource = dtDetalle
            Dim value As Integer = dtDetalle.Rows.Count - 1
            Dim col As New DataGridCell(value, 0)
            dgdetalle.CurrentCell = col
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Creates a new dtDuplicado table with Lin as Int64 and every other column as String. It must
    ''' run before cmdverificar_Click, which only clears and fills the existing table.
    ''' </summary>
    Private Sub MakeTableDuplicados()
        Dim LIN As DataColumn
        Dim CODOPERACION As DataColumn
        Dim NUMOPERACION As DataColumn
        Dim FECHA_MOV As DataColumn
        Dim COMPROBANTE As DataColumn
        Dim TIPO_MOV As DataColumn
        Dim IMPORTEC As DataColumn
        Dim IMPORTED As DataColumn

        ' The table name must equal the MappingName set in MakeStyleDuplicado, or the grid style
        ' is not applied.
        dtDuplicado = New DataTable("dtDuplicado")

        LIN = New DataColumn("Lin", GetType(System.Int64))
        CODOPERACION = New DataColumn("Codoperacion", GetType(System.String))
        NUMOPERACION = New DataColumn("NumOperacion", GetType(System.String))
        FECHA_MOV = New DataColumn("Fecha_mov", GetType(System.String))
        COMPROBANTE = New DataColumn("comprobante", GetType(System.String))
        TIPO_MOV = New DataColumn("tipo_mov", GetType(System.String))
        IMPORTEC = New DataColumn("importeC", GetType(System.String))
        IMPORTED = New DataColumn("importeD", GetType(System.String))

        dtDuplicado.Columns.Add(LIN)
        dtDuplicado.Columns.Add(CODOPERACION)
        dtDuplicado.Columns.Add(NUMOPERACION)
        dtDuplicado.Columns.Add(FECHA_MOV)
        dtDuplicado.Columns.Add(COMPROBANTE)
        dtDuplicado.Columns.Add(TIPO_MOV)
        dtDuplicado.Columns.Add(IMPORTEC)
        dtDuplicado.Columns.Add(IMPORTED)

    End Sub

    ''' <summary>
    ''' Does the same as AgregarDetalle, but binds dtDuplicado to DgDetalle2.
    ''' </summary>
    Public Sub AgregarDetalleDuplicado()
        Dim PlanillaFleteros As New PlanillaServicioTelecel()
        PlanillaFleteros.MakeDataSetServicioTelecel()
        If dtDuplicado.Rows.Count <> 0 Then
            DgDetalle2.DataSource = dtDuplicado
            Dim value As Integer = dtDuplicado.Rows.Count - 1
            Dim col As New DataGridCell(value, 0)
            DgDetalle2.CurrentCell = col
        Else
            DgDetalle2.TableStyles.Clear()
            DgDetalle2.DataSource = Nothing
        End If
        AgregarNuevoDetalle()
    End Sub
    ''' <summary>
    ''' Builds the read-only style for DgDetalle2. Codoperacion and NumOperacion get no column
    ''' style, so they are not shown.
    ''' </summary>
    Private Sub MakeStyleDuplicado()
        Dim LIN As DataGridTextBoxColumn

        Dim tsDetalle As New DataGridTableStyle
        tsDetalle.MappingName = "dtDuplicado"
        tsDetalle.AlternatingBackColor = Color.Wheat
        tsDetalle.AllowSorting = False
        tsDetalle.ReadOnly = True
        LIN = New DataGridTextBoxColumn
        LIN.MappingName = "LIN"
        LIN.HeaderText = "Linea"
        ' A width of 0 keeps the line number out of view while it stays in the style.
        LIN.Width = 0
        tsDetalle.GridColumnStyles.Add(LIN)
        LIN = New DataGridTextBoxColumn
        LIN.MappingName = "Fecha_mov"
        LIN.HeaderText = "Fecha"
        LIN.Width = 80
        LIN.ReadOnly = True
        tsDetalle.GridColumnStyles.Add(LIN)
        LIN = New DataGridTextBoxColumn
        LIN.MappingName = "comprobante"
        LIN.HeaderText = "Nro Comprobante"
        LIN.Width = 100
        LIN.ReadOnly = True
        tsDetalle.GridColumnStyles.Add(LIN)
        LIN = New DataGridTextBoxColumn
        LIN.MappingName = "Tipo_mov"
        LIN.HeaderText = "Tipo Movimiento"
        LIN.Width = 125
        LIN.ReadOnly = True
        tsDetalle.GridColumnStyles.Add(LIN)
        LIN = New DataGridTextBoxColumn
        LIN.MappingName = "importeC"
        LIN.HeaderText = "Importe Credito"
        LIN.Width = 100
        LIN.ReadOnly = True
        tsDetalle.GridColumnStyles.Add(LIN)
        LIN = New DataGridTextBoxColumn
        LIN.MappingName = "importeD"
        LIN.HeaderText = "Importe Debitos"
        LIN.Width = 100
        LIN.ReadOnly = True
        tsDetalle.GridColumnStyles.Add(LIN)

        tsDetalle.SelectionBackColor = Color.LightCoral
        tsDetalle.PreferredRowHeight = 25
        tsDetalle.ReadOnly = True
        DgDetalle2.ReadOnly = True
        ' Clearing first leaves exactly one table style on DgDetalle2.
        DgDetalle2.TableStyles.Clear()
        DgDetalle2.TableStyles.Add(tsDetalle)

    End Sub

    ''' <summary>
    ''' Opens the MdBuscador search over ADELANTOS, keyed on CODOPERACION and showing ANHO and MES.
    ''' A key of 0 is treated as no choice.
    ''' </summary>
    Private Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla( _
                            "ADELANTOS C ", _
                            "C.ANHO ", _
                            "C.CODOPERACION", _
                            "C.CODOPERACION", _
                            "Buscar Datos Importados", _
                            "", _
                            "", _
                            "", _
                            "C.MES", _
                            "MES", _
                            "", _
                            "", _
                            "", _
                            "", _
                            "", _
                            "", _
                            "")


        ' A chosen key is copied into TextBox3, the search bindings are applied and CargarDatos is
        ' set to True.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox3.Text = CStr(MdBuscador.Campo_clave_tablas)
            AsignarDataBindsBuscar()
            CargarDatos = True
        End If

    End Sub
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click


    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarLinea()
    End Sub
    ''' <summary>
    ''' Shows an auto-hiding, fading WinPopup1 message. The text "0" suppresses the popup
    ''' altogether.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            With WinPopup1
                .WinPopupTitulo = "ElriVo"
                .WinPopupMensaje = mensaje_desplegar
                .WinPopupAutoHide = True
                .WinPopupGosthSpeed = 25
                .WinPopupAutoShow = True
                .WinPopupGosth = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Fills dtDuplicado from DsRecorrerDetalleDuplicados, using the operation code in TextBox3.
    ''' Source column comprobantenro is renamed to comprobante, and Lin is 1-based as in
    ''' CargarDetalle. The grid is styled, bound and then made visible.
    ''' </summary>
    Private Sub cmdverificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdverificar.Click

        Dim Adelantos As New Data.DataTable
        Dim i As Integer
        Dim itemF As Integer


        dtDuplicado.Rows.Clear()
        Adelantos = ImportarExtractoCuenta.DsRecorrerDetalleDuplicados(Val(TextBox3.Text))


        For i = 0 To Adelantos.Rows.Count - 1

            itemF = dtDuplicado.Rows.Count + 1
            Dim filanueva As DataRow = dtDuplicado.NewRow
            filanueva.Item("Lin") = itemF
            dtDuplicado.Rows.Add(filanueva)

            dtDuplicado.Rows(itemF - 1).Item("Codoperacion") = Adelantos.Rows(i).Item("Codoperacion")
            dtDuplicado.Rows(itemF - 1).Item("comprobante") = Adelantos.Rows(i).Item("comprobantenro")
            dtDuplicado.Rows(itemF - 1).Item("Fecha_mov") = Adelantos.Rows(i).Item("Fecha_mov")
            dtDuplicado.Rows(itemF - 1).Item("tipo_mov") = Adelantos.Rows(i).Item("tipo_mov")
            dtDuplicado.Rows(itemF - 1).Item("importeC") = Adelantos.Rows(i).Item("importeC")
            dtDuplicado.Rows(itemF - 1).Item("importeD") = Adelantos.Rows(i).Item("importeD")


        Next

        MakeStyleDuplicado()

        If dtDuplicado.Rows.Count <> 0 Then
            DgDetalle2.DataSource = dtDuplicado
            Dim value As Integer = dtDuplicado.Rows.Count - 1
            Dim col As New DataGridCell(value, 0)
            DgDetalle2.CurrentCell = col
        Else
            DgDetalle2.TableStyles.Clear()
            DgDetalle2.DataSource = Nothing
        End If

        DgDetalle2.Visible = True

    End Sub

    ''' <summary>
    ''' Accepts months 0 to 12. Example: 13 shows the warning and returns focus to TextBox1, while
    ''' text that is not a number becomes 0 through Val and passes.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If Val((TextBox1.Text)) > 12 Or Val((TextBox1.Text)) < 0 Then
            Mensajes("Debe ser un mes válido !!!")
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The PDA search runs only for non-blank text.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length > 0 Then
            buscar_PDA()
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, _
                  ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        ' Enter moves focus to the grid. Key code 0 is marked as handled.
        If key = Keys.Enter Then
            dgdetalle.Focus()
        End If
        If key = Keys.None Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Scans dtDetalle for the first row whose trimmed agecod equals the trimmed TextBox16 text.
    ''' Exit For leaves the 1-based i on the match, so a match in the third row gives i = 3 and
    ''' selects cell (2, 4).
    ''' </summary>
    Private Sub buscar_PDA()
        Dim i As Integer
        Dim encontrado As Integer = 0
        Dim bco As String
        If dtDetalle.Rows.Count > 0 Then

            For i = 1 To dtDetalle.Rows.Count
                bco = Funcion.Cadenas.AllTrim(dtDetalle.Rows(i - 1).Item("agecod"))
                If bco = TextBox16.Text.Trim Then
                    encontrado = 1
                    Exit For
                End If
            Next i
        End If
        If encontrado = 0 Then
            MsgBox("Numero de PDA Inexistente")
        Else
            Dim Col As New DataGridCell(i - 1, 4)
            dgdetalle.CurrentCell = Col
        End If
    End Sub

    ''' <summary>
    ''' The up and down arrows move focus to TextBox2 and TextBox4, in that order.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()

            Case Keys.Down
                TextBox4.Focus()


        End Select
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        ' Characters not found in StringCadena become key 0 and are swallowed below. Enter is
        ' acted on only when it passes that check.
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = Keys.Enter Then
                TextBox4.Focus()
            End If
        End If
        If key = Keys.None Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' TxtFocus works as a signal: the text "linea" runs ModificarDetalle once. The text is changed
    ''' before focus is set again, so the refocus does not run it a second time.
    ''' </summary>
    Private Sub TxtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFocus.GotFocus
        If TxtFocus.Text = "linea" Then
            ModificarDetalle()
            TxtFocus.Text = "agregarNuevoDetalle()"
            TxtFocus.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Writes the edit fields into the row at linea, then rebinds dgdetalle and clears the edit
    ''' fields through LimpiarDetalle.
    ''' </summary>
    Public Sub ModificarDetalle()

        MakeDataSet()
        MakeStyleDetalle()
        dgdetalle.DataSource = dtDetalle
        LimpiarDetalle()


    End Sub

    ''' <summary>
    ''' Uses the form-level linea as a 1-based index, so linea must be between 1 and the row count.
    ''' The edited row is marked SI in ModificoUsuario.
    ''' </summary>
    Private Sub MakeDataSet()
        dtDetalle.Rows(linea - 1).Item("Adelanto") = TxtMoneda1.Text
        dtDetalle.Rows(linea - 1).Item("cedula") = TextBox4.Text
        dtDetalle.Rows(linea - 1).Item("interb") = TextBox5.Text
        dtDetalle.Rows(linea - 1).Item("ModificoUsuario") = "SI"

        ' A row whose interb is empty or "0" gets CONCILIAR set to False and a warning popup.
        ' Example: TextBox5 set to "0" unticks CONCILIAR.
        If dtDetalle.Rows(linea - 1).Item("INTERB") <> "" And dtDetalle.Rows(linea - 1).Item("INTERB") <> "0" Then

        Else
            Mensajes("NO PUEDE AUTORIZAR... NO TIENE CUENTA BANCARIA!!!")
            dtDetalle.Rows(linea - 1).Item("CONCILIAR") = False
        End If
        MakeStyleDetalle()
        If dtDetalle.Rows.Count > 0 Then
            dgdetalle.DataSource = dtDetalle
            Dim value As Integer = dtDetalle.Rows.Count - 1
            Dim col As New DataGridCell(value, 0)
            dgdetalle.CurrentCell = col
        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys move along the chain TxtMoneda1, Fecha1, Fecha2, TextBox2. Handled stops the date
    ''' control from acting on the key itself.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True

            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True

        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True

            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to Fecha2. Key code 42 shows the control's Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            Fecha2.Focus()
        End If
        If key = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If

    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        ' Enter in Fecha2 sends focus back to Fecha1.
        If key = Keys.Enter Then
            Fecha1.Focus()
        End If
        If key = 42 Then
            Mensaje(Fecha2.Mensaje)

        End If
    End Sub

    ''' <summary>
    ''' Runs only in new-record mode, when cmdGrabar is enabled and its caption is &amp;Grabar. Both
    ''' month and year are required. The month and year must not already exist in ADELANTOS, and
    ''' ADELANTOSDETALLE must hold no row with ACTIVO = 1. Each failure shows a message and returns
    ''' focus to TextBox1.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim validar As Long
        If Me.cmdGrabar.Enabled Then
            If Me.cmdGrabar.Text = "&Grabar" Then
                If TextBox2.Text.Length > 0 And TextBox1.Text.Length > 0 Then
                    ' The company and year conditions are appended to the value string, so the
                    ' lookup matches MES, company and ANHO together.
                    validar = Principal.funcion.Validar_Tabla("CODOPERACION", "ADELANTOS", "MES", CStr(Val(TextBox1.Text.Trim)), _
                    CStr(EmpCodigo) & " AND ANHO = " & CStr(Val(TextBox2.Text.Trim)) & " ")
                    If validar > 0 Then
                        Mensaje("Mes y Año de planilla ya Existe")
                        TextBox1.Focus()
                        Exit Sub
                    Else
                        ' This second check does not filter by company.
                        validar = Principal.funcion.Validar_Tabla_Sin_Empresa("CODOPERACION", "ADELANTOSDETALLE", "ACTIVO", 1)
                        If validar > 0 Then
                            Mensaje("Aun no se han cerrado planilla anterior... Verifique por favor!!!")
                            TextBox1.Focus()
                            Exit Sub
                        End If
                    End If
                Else
                    Mensaje("Debe ingresar Mes y Año de planilla")
                    TextBox1.Focus()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calls Desactivar with the operation code, month, year, user, company and dtDetalle, and its
    ''' Boolean result picks the popup text. An empty TextBox3 stops the call and returns focus to
    ''' TextBox3.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim Result_desa As Boolean
        If TextBox3.Text.Length > 0 Then
            Result_desa = ImportarExtractoCuenta.Desactivar(TextBox3.Text, TextBox1.Text, TextBox2.Text, UsuCodigo, EmpCodigo, dtDetalle)
            If Result_desa Then
                Mensajes("Registro Desactivado")

            Else
                Mensajes("Registro No se Desactivó")
            End If


        Else
            Mensaje("Debe indicar el codigo de operación a desactivar")
            TextBox3.Focus()
        End If
    End Sub

    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated

        If Me.cmdGrabar.Enabled Then

        End If
    End Sub

End Class
