' Builds the in-memory tables behind the card-range screen and binds them to DataGrids, then
' handles deleting ranges and key input in the range fields. MakeTable* set the column layouts.
' MakeStyle* attach grid styles whose MappingName equals those table names, which is how a
' DataGrid picks a style. MakeDatasetTpy appends item rows to detTpy, so MakeTableTpy must run
' first. A click on dgTarjeta stores the chosen 1-based line in Linea_2 and loads it into
' TextBox9/TextBox20. EliminarTarjeta then uses Linea_2 to drop that range and the detTpy rows
' whose NumTpy falls inside it, and renumbers Lin in both tables so line numbers keep matching row
' positions.
Imports System.Drawing.Color
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Appends one row to detTpy from the class fields CodTpy, CodProducto, NumTpy and cantidad;
    ''' any exception is only shown in a message box and not raised to the caller.
    ''' </summary>
    Private Sub MakeDatasetTpy()

        Try

            Dim r As Integer
            Dim Dr As DataRow

            ' r is the count before the add plus one, so it is both the new row's index plus one
            ' and its 1-based Lin; e.g. with 3 rows r = 4, the row lands at index 3 and gets Lin
            ' 4.
            r = detTpy.Rows.Count + 1
            Dr = detTpy.NewRow()
            detTpy.Rows.Add(Dr)
            detTpy.Rows(r - 1).Item("Lin") = r
            detTpy.Rows(r - 1).Item("CodTpy") = CodTpy
            detTpy.Rows(r - 1).Item("CodProducto") = CodProducto
            detTpy.Rows(r - 1).Item("NumTpy") = NumTpy
            detTpy.Rows(r - 1).Item("Cantidad") = cantidad


        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Lin is the only typed column (Long); all quantities and codes are stored as strings. The
    ''' table name "Tarjeta" is what MakeStyleTarjeta maps to.
    ''' </summary>
    Private Function MakeTableTarjeta()
        detTarjeta = New DataTable("Tarjeta")
        Dim ColLin As New DataColumn("Lin", GetType(Long))
        Dim ColCodProducto As New DataColumn("CodProducto", GetType(String))
        Dim ColNumTpy As New DataColumn("NumTpy", GetType(String))
        Dim ColCantidad As New DataColumn("Cantidad", GetType(String))
        Dim ColCantidadTotal As New DataColumn("CantidadTotal", GetType(String))
        Dim ColDesdeCodigo As New DataColumn("DesdeCodigo", GetType(String))
        Dim ColHastaCodigo As New DataColumn("HastaCodigo", GetType(String))
        Dim ColCuatroPrimero As New DataColumn("CuatroPrimero", GetType(String))
        Dim ColCuatroUltimo As New DataColumn("CuatroUltimo", GetType(String))
        Dim ColAnteriores As New DataColumn("Anteriores", GetType(String))
        Dim ColDespues As New DataColumn("Despues", GetType(String))
        Dim colEstado As New DataColumn("Estado", GetType(String))


        detTarjeta.Columns.Add(ColLin)
        detTarjeta.Columns.Add(ColCodProducto)
        detTarjeta.Columns.Add(ColNumTpy)
        detTarjeta.Columns.Add(ColCantidad)
        detTarjeta.Columns.Add(ColCantidadTotal)
        detTarjeta.Columns.Add(ColDesdeCodigo)
        detTarjeta.Columns.Add(ColHastaCodigo)
        detTarjeta.Columns.Add(ColCuatroPrimero)
        detTarjeta.Columns.Add(ColCuatroUltimo)
        detTarjeta.Columns.Add(ColAnteriores)
        detTarjeta.Columns.Add(ColDespues)
        detTarjeta.Columns.Add(colEstado)


    End Function

    ''' <summary>
    ''' Same columns as detTarjeta, but named "detTarjetaModificacion" so that the style from
    ''' MakeStyleTarjetaModificacion binds to it in dgActual.
    ''' </summary>
    Private Function MakeTableTarjetaModificacion()
        detTarjetaModificacion = New DataTable("detTarjetaModificacion")
        Dim ColLin As New DataColumn("Lin", GetType(Long))
        Dim ColCodProducto As New DataColumn("CodProducto", GetType(String))
        Dim ColNumTpy As New DataColumn("NumTpy", GetType(String))
        Dim ColCantidad As New DataColumn("Cantidad", GetType(String))
        Dim ColCantidadTotal As New DataColumn("CantidadTotal", GetType(String))
        Dim ColDesdeCodigo As New DataColumn("DesdeCodigo", GetType(String))
        Dim ColHastaCodigo As New DataColumn("HastaCodigo", GetType(String))
        Dim ColCuatroPrimero As New DataColumn("CuatroPrimero", GetType(String))
        Dim ColCuatroUltimo As New DataColumn("CuatroUltimo", GetType(String))
        Dim ColAnteriores As New DataColumn("Anteriores", GetType(String))
        Dim ColDespues As New DataColumn("Despues", GetType(String))
        Dim colEstado As New DataColumn("Estado", GetType(String))


        detTarjetaModificacion.Columns.Add(ColLin)
        detTarjetaModificacion.Columns.Add(ColCodProducto)
        detTarjetaModificacion.Columns.Add(ColNumTpy)
        detTarjetaModificacion.Columns.Add(ColCantidad)
        detTarjetaModificacion.Columns.Add(ColCantidadTotal)
        detTarjetaModificacion.Columns.Add(ColDesdeCodigo)
        detTarjetaModificacion.Columns.Add(ColHastaCodigo)
        detTarjetaModificacion.Columns.Add(ColCuatroPrimero)
        detTarjetaModificacion.Columns.Add(ColCuatroUltimo)
        detTarjetaModificacion.Columns.Add(ColAnteriores)
        detTarjetaModificacion.Columns.Add(ColDespues)
        detTarjetaModificacion.Columns.Add(colEstado)
    End Function

    ''' <summary>
    ''' Third table with the same column layout; its name "detTarjetaUltimo" is what any grid style
    ''' would need as MappingName to apply to it.
    ''' </summary>
    Private Function MakeTableTarjetaUltimo()
        detTarjetaUltimo = New DataTable("detTarjetaUltimo")
        Dim ColLin As New DataColumn("Lin", GetType(Long))
        Dim ColCodProducto As New DataColumn("CodProducto", GetType(String))
        Dim ColNumTpy As New DataColumn("NumTpy", GetType(String))
        Dim ColCantidad As New DataColumn("Cantidad", GetType(String))
        Dim ColCantidadTotal As New DataColumn("CantidadTotal", GetType(String))
        Dim ColDesdeCodigo As New DataColumn("DesdeCodigo", GetType(String))
        Dim ColHastaCodigo As New DataColumn("HastaCodigo", GetType(String))
        Dim ColCuatroPrimero As New DataColumn("CuatroPrimero", GetType(String))
        Dim ColCuatroUltimo As New DataColumn("CuatroUltimo", GetType(String))
        Dim ColAnteriores As New DataColumn("Anteriores", GetType(String))
        Dim ColDespues As New DataColumn("Despues", GetType(String))
        Dim colEstado As New DataColumn("Estado", GetType(String))


        detTarjetaUltimo.Columns.Add(ColLin)
        detTarjetaUltimo.Columns.Add(ColCodProducto)
        detTarjetaUltimo.Columns.Add(ColNumTpy)
        detTarjetaUltimo.Columns.Add(ColCantidad)
        detTarjetaUltimo.Columns.Add(ColCantidadTotal)
        detTarjetaUltimo.Columns.Add(ColDesdeCodigo)
        detTarjetaUltimo.Columns.Add(ColHastaCodigo)
        detTarjetaUltimo.Columns.Add(ColCuatroPrimero)
        detTarjetaUltimo.Columns.Add(ColCuatroUltimo)
        detTarjetaUltimo.Columns.Add(ColAnteriores)
        detTarjetaUltimo.Columns.Add(ColDespues)
        detTarjetaUltimo.Columns.Add(colEstado)
    End Function

    ''' <summary>
    ''' EliminarTarjeta filters this table on NUMTPY and LIN; DataColumn lookups ignore case when no
    ''' other column differs only by case, so those filters reach NumTpy and Lin.
    ''' </summary>
    Private Function MakeTableTpy()
        detTpy = New DataTable("Tpy")
        Dim ColLin As New DataColumn("Lin", GetType(Long))
        Dim ColCodTpy As New DataColumn("CodTpy", GetType(String))
        Dim colCodProducto As New DataColumn("CodProducto", GetType(String))
        Dim colNumTpy As New DataColumn("NumTpy", GetType(String))
        Dim colCantidad As New DataColumn("Cantidad", GetType(String))

        detTpy.Columns.Add(ColLin)
        detTpy.Columns.Add(ColCodTpy)
        detTpy.Columns.Add(colCodProducto)
        detTpy.Columns.Add(colNumTpy)
        detTpy.Columns.Add(colCantidad)

    End Function

    ''' <summary>
    ''' Width 0 keeps CodProducto and Descripcion out of view while Lin, range limits and quantities
    ''' stay visible.
    ''' </summary>
    Private Function MakeStyleTarjeta()
        Dim TablaStyle As New DataGridTableStyle
        TablaStyle.MappingName = "Tarjeta"
        TablaStyle.AlternatingBackColor = LightGray
        TablaStyle.AllowSorting = False

        Dim ColStyleLin As New DataGridTextBoxColumn
        ColStyleLin.MappingName = "Lin"
        ColStyleLin.HeaderText = "Línea"
        ColStyleLin.Width = 50
        TablaStyle.GridColumnStyles.Add(ColStyleLin)

        Dim ColStylecodProducto As New DataGridTextBoxColumn
        ColStylecodProducto.MappingName = "CodProducto"
        ColStylecodProducto.HeaderText = "CodProducto"
        ColStylecodProducto.Width = 0
        TablaStyle.GridColumnStyles.Add(ColStylecodProducto)

        Dim ColStyleDescripcion As New DataGridTextBoxColumn
        ColStyleDescripcion.MappingName = "Descripcion"
        ColStyleDescripcion.HeaderText = "Descripcion"
        ColStyleDescripcion.Width = 0
        TablaStyle.GridColumnStyles.Add(ColStyleDescripcion)

        Dim ColStyleDesdeCod As New DataGridTextBoxColumn
        ColStyleDesdeCod.MappingName = "DesdeCodigo"
        ColStyleDesdeCod.HeaderText = "Desde"
        ColStyleDesdeCod.Width = 95
        TablaStyle.GridColumnStyles.Add(ColStyleDesdeCod)

        Dim ColStylehastaCod As New DataGridTextBoxColumn
        ColStylehastaCod.MappingName = "HastaCodigo"
        ColStylehastaCod.HeaderText = "Hasta"
        ColStylehastaCod.Width = 95
        TablaStyle.GridColumnStyles.Add(ColStylehastaCod)

        Dim ColcantidadTotal As New DataGridTextBoxColumn
        ColcantidadTotal.MappingName = "CantidadTotal"
        ColcantidadTotal.HeaderText = "Cantidad Total"
        ColcantidadTotal.Width = 80
        TablaStyle.GridColumnStyles.Add(ColcantidadTotal)

        Dim ColStylecantidad As New DataGridTextBoxColumn
        ColStylecantidad.MappingName = "Cantidad"
        ColStylecantidad.HeaderText = "Cantidad"
        ColStylecantidad.Width = 80
        TablaStyle.GridColumnStyles.Add(ColStylecantidad)

        ' Selected rows take the colour of the form's BottomRightColor member instead of a fixed
        ' colour.
        TablaStyle.SelectionBackColor = Me.BottomRightColor.Color


        dgTarjeta.ReadOnly = True
        ' Clearing first lets this run again after each deletion, since TableStyles refuses a
        ' second style with the same MappingName.
        dgTarjeta.TableStyles.Clear()
        dgTarjeta.TableStyles.Add(TablaStyle)

    End Function
    ''' <summary>
    ''' Same layout as MakeStyleTarjeta but applied to dgActual for the "detTarjetaModificacion"
    ''' table.
    ''' </summary>
    Private Function MakeStyleTarjetaModificacion()
        Dim TablaStyle As New DataGridTableStyle
        TablaStyle.MappingName = "detTarjetaModificacion"
        TablaStyle.AlternatingBackColor = LightGray
        TablaStyle.AllowSorting = False

        Dim ColStyleLin As New DataGridTextBoxColumn
        ColStyleLin.MappingName = "Lin"
        ColStyleLin.HeaderText = "Línea"
        ColStyleLin.Width = 50
        TablaStyle.GridColumnStyles.Add(ColStyleLin)

        Dim ColStylecodProducto As New DataGridTextBoxColumn
        ColStylecodProducto.MappingName = "CodProducto"
        ColStylecodProducto.HeaderText = "CodProducto"
        ColStylecodProducto.Width = 0
        TablaStyle.GridColumnStyles.Add(ColStylecodProducto)

        Dim ColStyleDescripcion As New DataGridTextBoxColumn
        ColStyleDescripcion.MappingName = "Descripcion"
        ColStyleDescripcion.HeaderText = "Descripcion"
        ColStyleDescripcion.Width = 0
        TablaStyle.GridColumnStyles.Add(ColStyleDescripcion)

        Dim ColStyleDesdeCod As New DataGridTextBoxColumn
        ColStyleDesdeCod.MappingName = "DesdeCodigo"
        ColStyleDesdeCod.HeaderText = "Desde"
        ColStyleDesdeCod.Width = 95
        TablaStyle.GridColumnStyles.Add(ColStyleDesdeCod)

        Dim ColStylehastaCod As New DataGridTextBoxColumn
        ColStylehastaCod.MappingName = "HastaCodigo"
        ColStylehastaCod.HeaderText = "Hasta"
        ColStylehastaCod.Width = 95
        TablaStyle.GridColumnStyles.Add(ColStylehastaCod)

        Dim ColcantidadTotal As New DataGridTextBoxColumn
        ColcantidadTotal.MappingName = "CantidadTotal"
        ColcantidadTotal.HeaderText = "Cantidad Total"
        ColcantidadTotal.Width = 80
        TablaStyle.GridColumnStyles.Add(ColcantidadTotal)

        Dim ColStylecantidad As New DataGridTextBoxColumn
        ColStylecantidad.MappingName = "Cantidad"
        ColStylecantidad.HeaderText = "Cantidad"
        ColStylecantidad.Width = 80
        TablaStyle.GridColumnStyles.Add(ColStylecantidad)

        TablaStyle.SelectionBackColor = Me.BottomRightColor.Color


        dgActual.ReadOnly = True
        dgActual.TableStyles.Clear()
        dgActual.TableStyles.Add(TablaStyle)

    End Function

    Private Function MakeStyleTpy()
        Dim TablaStyle As New DataGridTableStyle
        TablaStyle.MappingName = "Tpy"
        TablaStyle.AlternatingBackColor = LightGray

        TablaStyle.AllowSorting = False

        Dim ColStylelin As New DataGridTextBoxColumn
        ColStylelin.MappingName = "Lin"
        ColStylelin.HeaderText = "Línea"
        ColStylelin.Width = 50
        TablaStyle.GridColumnStyles.Add(ColStylelin)

        Dim ColStylecodTpy As New DataGridTextBoxColumn
        ColStylecodTpy.MappingName = "CodTpy"
        ColStylecodTpy.HeaderText = "CodTpy"
        ColStylecodTpy.Width = 90
        TablaStyle.GridColumnStyles.Add(ColStylecodTpy)

        Dim ColStylecodProducto As New DataGridTextBoxColumn
        ColStylecodProducto.MappingName = "CodProducto"
        ColStylecodProducto.HeaderText = "CodProducto"
        ColStylecodProducto.Width = 90
        TablaStyle.GridColumnStyles.Add(ColStylecodProducto)

        Dim ColStyleTpy As New DataGridTextBoxColumn
        ColStyleTpy.MappingName = "NumTpy"
        ColStyleTpy.HeaderText = "NumTpy"
        ' NumTpy takes the width left after subtracting 340 from the form width, read when the
        ' style is built; e.g. a 900-pixel form gives 560 next to the fixed 50+90+90+40 columns.
        ColStyleTpy.Width = Me.Width - 340
        TablaStyle.GridColumnStyles.Add(ColStyleTpy)

        Dim ColStylecantidad As New DataGridTextBoxColumn
        ColStylecantidad.MappingName = "Cantidad"
        ColStylecantidad.HeaderText = "Cantidad"
        ColStylecantidad.Width = 40
        TablaStyle.GridColumnStyles.Add(ColStylecantidad)

        TablaStyle.SelectionBackColor = PaleGreen

        dgTpy.ReadOnly = True
        dgTpy.TableStyles.Clear()
        dgTpy.TableStyles.Add(TablaStyle)

    End Function

    ''' <summary>
    ''' Leaves the range panel: panels are re-enabled, Panel1 hidden and focus returned to TextBox6
    ''' before CapturarRangos runs.
    ''' </summary>
    Private Sub cmdCancelarTarjeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelarTarjeta.Click
        HabilitarPaneles()
        Panel1.Visible = False
        TextBox6.Focus()
        CapturarRangos()
    End Sub

    Private Sub pbEliminarTarjetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarTarjetas.Click
        EliminarTarjeta()
    End Sub

    ''' <summary>
    ''' Removes the dgTarjeta row selected through Linea_2, plus every detTpy row whose NumTpy lies
    ''' between that row's DesdeCodigo and HastaCodigo, after a Yes/No confirmation. Does nothing
    ''' when Linea_2 is 0, and only moves focus when detTarjeta is empty.
    ''' </summary>
    Private Sub EliminarTarjeta()
        Dim L As Integer
        Dim tpy As DataTable
        Dim dts As DataSet

        If detTarjeta.Rows.Count = 0 Then
            TextBox9.Focus()
        Else
            If Linea_2 <> 0 Then
                ' Linea_2 is 1-based (the Lin value read in dgTarjeta_MouseUp), so the row index
                ' is Linea_2 - 1.
                If MsgBox("¿Desea eliminar el Detalle ?  " & detTarjeta.Rows(Linea_2 - 1).Item("NumTpy"), MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Transferencia") = MsgBoxResult.Yes Then
                    dts = New DataSet
                    L = Linea_2 - 1
                    ' Selection state is reset before the work so a later delete needs a new click
                    ' on the grid.
                    EstadoDetalle2 = 0
                    Linea_2 = 0

                    Dim NumeroElementosEnTPY As Long
                    Dim i As Integer
                    Dim cantidad As Decimal
                    Dim Linea As String
                    Dim mensaje As String
                    Dim lin As Integer

                    tpy = New DataTable
                    ' The loop below deletes from detTpy, so it walks this copy instead; the
                    ' copy's view is not changed by those deletions and keeps the original Lin
                    ' values.
                    tpy = detTpy.Copy

                    ' The filter text is built from the range row before it is deleted, because a
                    ' deleted row's current values can no longer be read.
                    tpy.DefaultView.RowFilter = "NUMTPY >= " & detTarjeta.Rows(L).Item("DESDECODIGO") & " AND NUMTPY <=  " & detTarjeta.Rows(L).Item("HASTACODIGO")
                    ' Rows added with NewRow/Add and not yet accepted are removed from Rows at
                    ' once by Delete, which the renumbering loop further down relies on.
                    detTarjeta.Rows(L).Delete()

                    'Obteniendo cuantas unidades se tiene en TPY para recibir
                    NumeroElementosEnTPY = tpy.DefaultView.Count - 1

                    ' lin and cantidad record the last deleted Lin and how many detTpy rows were
                    ' removed.
                    lin = 0
                    cantidad = New Decimal(0)


                    ' For each in-range row of the copy, the live detTpy is filtered to the same
                    ' LIN; only an exact single match is deleted and counted.
                    For L = 0 To tpy.DefaultView.Count - 1
                        Linea = tpy.DefaultView(L).Item("LIN")
                        detTpy.DefaultView.RowFilter = "LIN = " & tpy.DefaultView(L).Item("LIN")

                        'Si la cantidad de unidades en tpy es 1 entonces restamos
                        If detTpy.DefaultView.Count = 1 Then
                            lin = detTpy.DefaultView(0).Item("LIN")
                            cantidad += 1
                            detTpy.DefaultView(0).Delete()
                        Else
                            mensaje = tpy.DefaultView(L).Item("LIN") & " - - " & tpy.DefaultView(L).Item("NUMTPY")
                        End If

                        ' The filter is cleared each pass so detTpy's default view, which the grid
                        ' shows, is left unfiltered.
                        detTpy.DefaultView.RowFilter = ""

                    Next L

                    For i = 0 To detTpy.Rows.Count - 1
                        detTpy.Rows(i).Item("Lin") = i + 1
                    Next

                    ' With no ranges left the grid is unbound and unstyled; otherwise Lin is
                    ' renumbered so Linea_2 - 1 again points at the right row.
                    If detTarjeta.Rows.Count = 0 Then
                        dgTarjeta.TableStyles.Clear()
                        dgTarjeta.DataSource = Nothing
                    Else
                        For L = 0 To detTarjeta.Rows.Count - 1
                            detTarjeta.Rows(L).Item("Lin") = L + 1
                        Next
                    End If

                    ' dgTpy is rebound and restyled only when items remain; MakeStyleTarjeta is
                    ' reapplied in both cases.
                    If detTpy.Rows.Count > 0 Then
                        dgTpy.DataSource = detTpy
                        MakeStyleTpy()
                    Else
                        dgTpy.DataSource = Nothing
                    End If
                    MakeStyleTarjeta()
                    TextBox9.Text = ""
                    TextBox20.Text = ""
                    TextBox9.Focus()
                Else
                    ' On No, EstadoDetalle2 is set to 2, the same value CargarLineaTarjeta sets
                    ' when a row is loaded.
                    EstadoDetalle2 = 2
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter (13) moves to TextBox20; '*' (42) opens a search for stock items of the product in
    ''' TextBox6.Tag and puts the chosen number in TextBox9.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox20.Focus()
        End If


        Dim existentes As Decimal = New Decimal(0)
        Dim sucursal As Long = 0

        If tecla = 42 Then
            ' existentes is the quantity already recorded in TRANSFERENCIASDETALLE for this
            ' product and the transfer in TextBox8, or 0 when Validar_Tabla reports no match.
            If funcion.Validar_Tabla("CODPRODUCTO", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & Val(TextBox6.Tag) & " AND CODTRANSFERENCIA", Val(TextBox8.Text) & "'---", EmpCodigo) > 0 Then
                existentes = funcion.Descripcion_Tabla("'') AS NADA,ISNULL(CANTIDADTRANFERENCIA,0", "TRANSFERENCIASDETALLE", "CODPRODUCTO = " & Val(TextBox6.Tag) & " " & "AND CODTRANSFERENCIA = " & Val(TextBox8.Text) & " ---", "", EmpCodigo)
            Else
                existentes = New Decimal(0)
            End If

            ' Picks the branch to search: with nothing recorded, TextBox1.Tag when the destination
            ' equals TextBox2.Tag, else the destination; otherwise the destination when existentes
            ' reaches CantidadAux and TextBox1.Tag when below it; e.g. CantidadAux 10 with 4
            ' recorded searches TextBox1.Tag.
            If existentes = 0 Then
                If CodSucursalDestino = Val(TextBox2.Tag) Then
                    sucursal = Val(TextBox1.Tag)
                Else
                    sucursal = Val(CodSucursalDestino)
                End If
            ElseIf existentes >= CantidadAux Then
                sucursal = Val(CodSucursalDestino)
            ElseIf existentes < CantidadAux Then
                sucursal = Val(TextBox1.Tag)
            End If

            ' Only rows of that branch with ESTADO = 0 and the same product are offered by the
            ' search.
            MdBuscador.Buscar_Tabla("TPYSTOCK T INNER JOIN PRODUCTOS P ON T.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "T.CODTPY", "T.NUMPTY", "Buscar Tpy", "T.CODSUCURSAL = " & Val(sucursal) & " AND T.ESTADO = 0 " & "AND T.CODPRODUCTO = " & Val(TextBox6.Tag) & "---", "", "", "", "", "", "", "", "", "", "", "")
            ' A key value of "0" is treated as no selection and leaves TextBox9 unchanged.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox9.Text = MdBuscador.Campo_numero_tablas
            End If
            ' Marking the key handled keeps the '*' out of the text box.
            e.Handled = True
        End If

        ' Nothing for a Short is 0, so a NUL character is swallowed.
        If tecla = Nothing Then e.Handled = True


    End Sub

    ''' <summary>
    ''' Enter moves focus to cmdAceptarTarjeta; '*' copies TextBox5 into the upper limit instead of
    ''' typing the asterisk.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            cmdAceptarTarjeta.Focus()
        End If
        If tecla = 42 Then
            TextBox20.Text = TextBox5.Text
            e.Handled = True
        End If
        If tecla = Nothing Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down both jump to the other range field; TextBox20_KeyDown does the reverse, so the
    ''' arrows toggle between the two boxes.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode

            Case Keys.Down
                TextBox20.Focus()
            Case Keys.Up
                TextBox20.Focus()
        End Select
    End Sub

    Private Sub TextBox20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode

            Case Keys.Down
                TextBox9.Focus()
            Case Keys.Up
                TextBox9.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Reads cell 0 of the clicked row, the Lin column since it is the first style column, as the
    ''' 1-based Linea_2 and loads that row. A click outside any row gives a row of -1, the indexer
    ''' throws, and the empty Catch leaves Linea_2 as it was.
    ''' </summary>
    Private Sub dgTarjeta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgTarjeta.MouseUp
        Try
            Dim GridEx As DataGrid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = GridEx.HitTest(e.X, e.Y)
            Linea_2 = dgTarjeta(myHitTestInfo.Row, 0)
            dgTarjeta.Select(myHitTestInfo.Row)
            CargarLineaTarjeta()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Uses Linea_2 - 1 as a row index, which holds only while Lin equals position plus one, as
    ''' EliminarTarjeta's renumbering keeps it.
    ''' </summary>
    Private Sub CargarLineaTarjeta()
        TextBox9.Tag = detTarjeta.Rows(Linea_2 - 1).Item("CodProducto")
        TextBox9.Text = detTarjeta.Rows(Linea_2 - 1).Item("DesdeCodigo")
        TextBox20.Text = detTarjeta.Rows(Linea_2 - 1).Item("HastaCodigo")
        TextBox9.Focus()

        ' EstadoDetalle2 = 2 marks that a grid row is loaded in the range fields.
        EstadoDetalle2 = 2
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Panel3.Visible = False
    End Sub

    ''' <summary>
    ''' Disables the other panels and brings Panel4 forward; cmdMostrarDetalles is disabled while it
    ''' is open.
    ''' </summary>
    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        DeshabilitarPaneles()
        Panel4.Visible = True
        Panel4.BringToFront()
        cmdSalirRango.Focus()
        cmdMostrarDetalles.Enabled = False
    End Sub

    ''' <summary>
    ''' Re-enables the panels, hides Panel4 and Panel5, and returns focus to TextBox6.
    ''' </summary>
    Private Sub cmdSalirRango_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        HabilitarPaneles()
        Panel4.Visible = False
        Panel5.Visible = False
        TextBox6.Focus()
    End Sub

End Class
