' Loads imported account-extract rows for the operation key in TextBox3 into dtDetalle and shows
' them in dgdetalle, and separately loads duplicate bank movements for that key into dtDuplicado
' for DgDetalle2. Eight amount columns pass through the TxtMoneda1 to TxtMoneda8 boxes and their
' TextoSQL method before being stored, so those boxes are shared scratch space during a load. Up,
' Down and Enter chain focus through the eight amount boxes. Enter on the last box writes a marker
' into TxtFocus, whose GotFocus handler reads it to rebuild the detail grid. A PDA lookup scans
' dtDetalle by agecod and moves the grid cursor to the first match.
Imports System.Data.SqlClient
Imports Funcion
Imports BD

Partial Public Class controlcomisiones
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds dtDetalle from the rows returned for the operation key and date range, copying most
    ''' fields directly and passing eight amounts through the TxtMoneda boxes, then rebinds
    ''' dgdetalle and sets LinkLabel2 from the last row's activo value.
    ''' </summary>
    Private Sub CargarDetalle()
        Dim I As Integer
        Dim dt As DataTable
        dt = New DataTable
        Dim lin As DataGridCell
        Dim nuevo, j As Integer
        Dim fila As DataRow
        Dim estado As Integer
        Me.Refresh()
        dt.Rows.Clear()
        ' Val turns a non-numeric TextBox3 into 0, and the two dates are passed as their raw
        ' control text.
        dt = ImportarExtractoCuenta.DsRecorrerFilas(Val(TextBox3.Text), Fecha1.Text, Fecha2.Text)
        Me.Refresh()

        ' Earlier rows are removed first so that the Lin numbering below restarts at 1 on every
        ' load.
        dtDetalle.Rows.Clear()
        MakeTableServicioTelecel()
        '*********SE CARGA EL DETALLE*********

        For j = 0 To dt.Rows.Count - 1
            ' Lin is one more than the current row count, and the row just added sits at index
            ' nuevo - 1; with three rows already loaded, the fourth gets Lin 4 and is written at
            ' index 3.
            nuevo = dtDetalle.Rows.Count + 1
            fila = dtDetalle.NewRow
            fila.Item("Lin") = nuevo
            dtDetalle.Rows.Add(fila)
            dtDetalle.Rows(nuevo - 1).Item("Codoperacion") = dt.Rows(j).Item("Codoperacion")
            ' An ESTADO of 0 leaves the CONCILIAR box unticked; any other value ticks it.
            If dt.Rows(j).Item("ESTADO") = 0 Then
                dtDetalle.Rows(nuevo - 1).Item("CONCILIAR") = False
            Else
                dtDetalle.Rows(nuevo - 1).Item("CONCILIAR") = True
            End If

            dtDetalle.Rows(nuevo - 1).Item("codsecuencia") = dt.Rows(j).Item("codsecuencia")
            dtDetalle.Rows(nuevo - 1).Item("supcod") = dt.Rows(j).Item("supcod")
            dtDetalle.Rows(nuevo - 1).Item("supervisor") = dt.Rows(j).Item("supervisor")
            dtDetalle.Rows(nuevo - 1).Item("agecod") = dt.Rows(j).Item("agecod")
            dtDetalle.Rows(nuevo - 1).Item("cedula") = dt.Rows(j).Item("cedula")
            dtDetalle.Rows(nuevo - 1).Item("interb") = dt.Rows(j).Item("interb")
            dtDetalle.Rows(nuevo - 1).Item("telefono") = dt.Rows(j).Item("telefono")
            dtDetalle.Rows(nuevo - 1).Item("agente") = dt.Rows(j).Item("agente")
            dtDetalle.Rows(nuevo - 1).Item("nombre") = dt.Rows(j).Item("nombre")
            dtDetalle.Rows(nuevo - 1).Item("nombres") = dt.Rows(j).Item("nombres")
            dtDetalle.Rows(nuevo - 1).Item("nombreb") = dt.Rows(j).Item("nombreb")
            ' Each amount is written into a TxtMoneda box, reformatted in place by TextoSQL, and
            ' then read back into the row, so the stored value is whatever text the box holds
            ' after TextoSQL. The boxes are left showing the last row's amounts.
            TxtMoneda1.Text = dt.Rows(j).Item("facant")
            TxtMoneda2.Text = dt.Rows(j).Item("descant")
            TxtMoneda3.Text = dt.Rows(j).Item("saldoant")
            TxtMoneda4.Text = dt.Rows(j).Item("comision")
            TxtMoneda5.Text = dt.Rows(j).Item("factura")
            TxtMoneda6.Text = dt.Rows(j).Item("descuento")
            TxtMoneda7.Text = dt.Rows(j).Item("pago")
            TxtMoneda8.Text = dt.Rows(j).Item("retencion")
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda6.TextoSQL(TxtMoneda6.Text)
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
            TxtMoneda8.TextoSQL(TxtMoneda8.Text)


            dtDetalle.Rows(nuevo - 1).Item("facant") = TxtMoneda1.Text
            dtDetalle.Rows(nuevo - 1).Item("descant") = TxtMoneda2.Text
            dtDetalle.Rows(nuevo - 1).Item("saldoant") = TxtMoneda3.Text

            dtDetalle.Rows(nuevo - 1).Item("comision") = TxtMoneda4.Text
            dtDetalle.Rows(nuevo - 1).Item("factura") = TxtMoneda5.Text
            ' The system totals (totalcompra, totaldescuento, totalretencion) are copied as
            ' returned and do not pass through the TxtMoneda formatting, unlike factura, descuento
            ' and retencion beside them.
            dtDetalle.Rows(nuevo - 1).Item("facsistema") = dt.Rows(j).Item("totalcompra")
            dtDetalle.Rows(nuevo - 1).Item("descuento") = TxtMoneda6.Text
            dtDetalle.Rows(nuevo - 1).Item("dessistema") = dt.Rows(j).Item("totaldescuento")

            dtDetalle.Rows(nuevo - 1).Item("pago") = TxtMoneda7.Text
            dtDetalle.Rows(nuevo - 1).Item("pagoban") = dt.Rows(j).Item("pagoban")
            dtDetalle.Rows(nuevo - 1).Item("pagoche") = dt.Rows(j).Item("pagoche")
            dtDetalle.Rows(nuevo - 1).Item("pagoefe") = dt.Rows(j).Item("pagoefe")
            dtDetalle.Rows(nuevo - 1).Item("tcash") = dt.Rows(j).Item("tcash")
            dtDetalle.Rows(nuevo - 1).Item("deposito") = dt.Rows(j).Item("deposito")
            dtDetalle.Rows(nuevo - 1).Item("retencion") = TxtMoneda8.Text
            dtDetalle.Rows(nuevo - 1).Item("retsistema") = dt.Rows(j).Item("totalretencion")


            dtDetalle.Rows(nuevo - 1).Item("apagar") = dt.Rows(j).Item("apagar")
            dtDetalle.Rows(nuevo - 1).Item("arecuperar") = dt.Rows(j).Item("arecuperar")
            dtDetalle.Rows(nuevo - 1).Item("nopag") = dt.Rows(j).Item("nopag")
            dtDetalle.Rows(nuevo - 1).Item("anho") = dt.Rows(j).Item("anho")
            dtDetalle.Rows(nuevo - 1).Item("mes") = dt.Rows(j).Item("mes")
            dtDetalle.Rows(nuevo - 1).Item("activo") = dt.Rows(j).Item("activo")
            dtDetalle.Rows(nuevo - 1).Item("nroremision") = dt.Rows(j).Item("nroremision")
            ' estado is overwritten on every pass, so only the last row's activo decides whether
            ' LinkLabel2 is enabled. When no rows come back, estado stays 0 and the link is
            ' disabled.
            estado = dt.Rows(j).Item("activo")

        Next


        '*************MODIFICA EL ESTADO DE LA CABECERA******************************
        If estado = 1 Then
            LinkLabel2.Enabled = True
        Else
            LinkLabel2.Enabled = False
        End If


        ' The table style is applied before binding, so the grid is laid out by MakeStyleDetalle
        ' rather than by the table's own column list.
        MakeStyleDetalle()
        ' With rows present, the cursor goes to the last row, first column; five rows give cell
        ' (4, 0). With none, styles and data source are both dropped so the grid shows nothing.
        If dtDetalle.Rows.Count > 0 Then
            dgdetalle.DataSource = dtDetalle
            j = dtDetalle.Rows.Count - 1
            lin = New DataGridCell(j, 0)
            dgdetalle.CurrentCell = lin

        Else
            dgdetalle.TableStyles.Clear()
            dgdetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Creates a new dtDuplicado whose table name must match the MappingName "dtDuplicado" used in
    ''' MakeStyleDuplicado, or the grid ignores that style. All amount and date columns are strings,
    ''' so values are shown as they come from the query.
    ''' </summary>
    Private Sub MakeTableDuplicados()
        dtDuplicado = New DataTable("dtDuplicado")
        Dim colCodoperacion, colTipoMov, colComprobante, colFechaMov, colImporteC, colImporteD As DataColumn
        Dim colLin As DataColumn = New DataColumn("Lin", GetType(Long))
        colCodoperacion = New DataColumn("Codoperacion", GetType(String))
        Dim colNumOperacion As DataColumn = New DataColumn("NumOperacion", GetType(String))
        colFechaMov = New DataColumn("Fecha_mov", GetType(String))
        colComprobante = New DataColumn("comprobante", GetType(String))
        colTipoMov = New DataColumn("tipo_mov", GetType(String))
        colImporteC = New DataColumn("importeC", GetType(String))
        colImporteD = New DataColumn("importeD", GetType(String))
        dtDuplicado.Columns.Add(colLin)
        dtDuplicado.Columns.Add(colCodoperacion)
        dtDuplicado.Columns.Add(colNumOperacion)
        dtDuplicado.Columns.Add(colFechaMov)
        dtDuplicado.Columns.Add(colComprobante)
        dtDuplicado.Columns.Add(colTipoMov)
        dtDuplicado.Columns.Add(colImporteC)
        dtDuplicado.Columns.Add(colImporteD)
    End Sub

    ''' <summary>
    ''' Rebinds DgDetalle2 to the current duplicate rows, placing the cursor on the last one, or
    ''' clears the grid when there are none, and then continues with AgregarNuevoDetalle.
    ''' </summary>
    Public Sub AgregarDetalleDuplicado()
        Dim planilla As New PlanillaServicioTelecel
        planilla.MakeDataSetServicioTelecel()
        Dim lin As DataGridCell
        Dim j As Integer
        If dtDuplicado.Rows.Count <> 0 Then
            DgDetalle2.DataSource = dtDuplicado
            j = dtDuplicado.Rows.Count - 1
            lin = New DataGridCell(j, 0)
            DgDetalle2.CurrentCell = lin
        Else
            DgDetalle2.TableStyles.Clear()
            DgDetalle2.DataSource = Nothing
        End If
        AgregarNuevoDetalle()
    End Sub

    ''' <summary>
    ''' Builds the read-only grid style for the duplicate table: a hidden line column followed by
    ''' date, voucher number, movement type, credit and debit.
    ''' </summary>
    Private Sub MakeStyleDuplicado()
        Dim columna As DataGridTextBoxColumn
        Dim estilo As New DataGridTableStyle
        estilo.MappingName = "dtDuplicado"
        estilo.AlternatingBackColor = Color.Wheat
        estilo.AllowSorting = False
        estilo.ReadOnly = True

        columna = New DataGridTextBoxColumn
        columna.MappingName = "LIN"
        columna.HeaderText = "Linea"
        ' A width of 0 keeps the line number in the style but hides it from view.
        columna.Width = 0
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Fecha_mov"
        columna.HeaderText = "Fecha"
        columna.Width = 80
        columna.ReadOnly = True
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "comprobante"
        columna.HeaderText = "Nro Comprobante"
        columna.Width = 100
        columna.ReadOnly = True
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Tipo_mov"
        columna.HeaderText = "Tipo Movimiento"
        columna.Width = 125
        columna.ReadOnly = True
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "importeC"
        columna.HeaderText = "Importe Credito"
        columna.Width = 100
        columna.ReadOnly = True
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "importeD"
        columna.HeaderText = "Importe Debitos"
        columna.Width = 100
        columna.ReadOnly = True
        estilo.GridColumnStyles.Add(columna)

        estilo.SelectionBackColor = Color.LightCoral
        estilo.PreferredRowHeight = 25
        estilo.ReadOnly = True
        DgDetalle2.ReadOnly = True
        ' Clearing first keeps repeated calls from stacking a second style for the same table
        ' name.
        DgDetalle2.TableStyles.Clear()
        DgDetalle2.TableStyles.Add(estilo)
    End Sub

    ''' <summary>
    ''' Opens the generic lookup over COMIBAN, showing year, operation code and month. A chosen
    ''' non-zero key is put into TextBox3, the bindings are refreshed and CargarDatos is set.
    ''' </summary>
    Private Sub BuscarXNumero()
        MdBuscador.Buscar_Tabla("COMIBAN C ", "C.ANHO ", "C.CODOPERACION", "C.CODOPERACION", "Buscar Datos Importados", "", "", "", "C.MES", "MES", "", "", "", "", "", "", "")
        ' A key that converts to 0 leaves TextBox3, the bindings and CargarDatos unchanged.
        If Not CDbl(MdBuscador.Campo_clave_tablas) = 0 Then
            TextBox3.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar()
            CargarDatos = True
        End If
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EliminarLinea()
    End Sub

    ''' <summary>
    ''' The text "0" means there is nothing to show. Any other text appears in an auto-showing popup
    ''' that fades and hides on its own.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Fetches the duplicate movements for the operation in TextBox3, copies them into dtDuplicado
    ''' with fresh Lin numbers, restyles and rebinds DgDetalle2, and makes the grid visible.
    ''' </summary>
    Private Sub cmdverificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdverificar.Click
        Dim dt As DataTable
        dt = New DataTable
        Dim lin As DataGridCell
        Dim nuevo, i, j As Integer
        Dim fila As DataRow
        Dim veces As Integer
        dtDuplicado.Rows.Clear()
        ' The key goes through Val before CLng, so non-numeric text becomes 0 instead of raising a
        ' conversion error.
        dt = ImportarExtractoCuenta.DsRecorrerDetalleDuplicados(CLng(Val(TextBox3.Text)))

        '*********SE CARGA EL DETALLE*********

        For j = 0 To dt.Rows.Count - 1
            nuevo = dtDuplicado.Rows.Count + 1
            fila = dtDuplicado.NewRow
            fila.Item("Lin") = nuevo
            dtDuplicado.Rows.Add(fila)
            dtDuplicado.Rows(nuevo - 1).Item("Codoperacion") = dt.Rows(j).Item("Codoperacion")
            ' The source column comprobantenro is stored under the grid's column name comprobante.
            dtDuplicado.Rows(nuevo - 1).Item("comprobante") = dt.Rows(j).Item("comprobantenro")
            dtDuplicado.Rows(nuevo - 1).Item("Fecha_mov") = dt.Rows(j).Item("Fecha_mov")
            dtDuplicado.Rows(nuevo - 1).Item("tipo_mov") = dt.Rows(j).Item("tipo_mov")
            dtDuplicado.Rows(nuevo - 1).Item("importeC") = dt.Rows(j).Item("importeC")
            dtDuplicado.Rows(nuevo - 1).Item("importeD") = dt.Rows(j).Item("importeD")
        Next
        MakeStyleDuplicado()
        If dtDuplicado.Rows.Count <> 0 Then
            DgDetalle2.DataSource = dtDuplicado
            j = dtDuplicado.Rows.Count - 1
            lin = New DataGridCell(j, 0)
            DgDetalle2.CurrentCell = lin
        Else
            DgDetalle2.TableStyles.Clear()
            DgDetalle2.DataSource = Nothing
        End If
        ' The grid is made visible even when no duplicates were found, in which case it is shown
        ' unbound.
        DgDetalle2.Visible = True
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The accepted range is 0 to 12, so 13 or -1 is rejected while 0 passes, and non-numeric
        ' text also passes because Val returns 0. On rejection the popup is shown and focus is
        ' sent back to the box.
        If Val(TextBox1.Text) > 12 Or Val(TextBox1.Text) < 0 Then
            Mensajes("Debe ser un mes válido !!!")
            TextBox1.Focus()
        End If
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
    End Sub
    Private Sub dgdetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgdetalle.Navigate

    End Sub
#Region "PDA"
    Private Sub TextBox16_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged

    End Sub

    ''' <summary>
    ''' The search runs only when the box holds non-blank text, so leaving it empty does nothing.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length > 0 Then
            buscar_PDA()
        End If
    End Sub
    ''' <summary>
    ''' Enter moves focus to the detail grid, which lets this box's Validated handler run the PDA
    ''' search. Enter itself is not marked handled.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim caracter As Short = Asc(e.KeyChar)
        If caracter = 13 Then
            dgdetalle.Focus()
        End If
        If caracter = 0 Then 'esto es para evitar el ding
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Scans dtDetalle from the first row for an agecod equal to the typed code. On a match the
    ''' grid cursor moves to that row, and in every case the search box is emptied.
    ''' </summary>
    Private Sub buscar_PDA()
        Dim CodigoEnContador As String
        Dim encontrado As Integer = 0
        Dim contador As Integer

        With dtDetalle
            If .Rows.Count > 0 Then
                ' contador counts from 1, so each row is read at contador - 1. Exit For leaves
                ' contador on the matching row; without it the loop would run on and the cursor
                ' would land on the wrong row.
                For contador = 1 To .Rows.Count
                    ' Both the stored code and the typed text are trimmed. The comparison is
                    ' otherwise exact, including case.
                    CodigoEnContador = AllTrim(dtDetalle.Rows(contador - 1).Item("agecod"))
                    If CodigoEnContador = TextBox16.Text.Trim Then
                        encontrado = 1
                        Exit For
                    End If
                Next
            End If
        End With

        If encontrado = 0 Then
            MsgBox("Numero de PDA Inexistente")
        Else
            ' The cursor lands on column 4 of the match; a match on the third row gives contador 3
            ' and cell (2, 4).
            dgdetalle.CurrentCell = New DataGridCell(contador - 1, 4)
        End If
        ' Emptying the box means a later Validated event finds no text and does not search again.
        TextBox16.Text = ""

    End Sub
#End Region

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub
    ''' <summary>
    ''' Up and Down walk the amount boxes in order, with Up from the first box going to TextBox2.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()


            Case Keys.Down
                TxtMoneda2.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Only characters found in StringCadena are accepted; any other key is reduced to 0 and
    ''' swallowed. Enter moves on to the next box only if StringCadena itself contains the carriage
    ''' return; otherwise Enter is swallowed too.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim caracter As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(caracter)) = 0 Then
            caracter = 0
        Else
            If caracter = 13 Then
                TxtMoneda2.Focus()
            End If
        End If
        If caracter = 0 Then 'esto es para evitar el ding
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()


            Case Keys.Down
                TxtMoneda3.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim caracter As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(caracter)) = 0 Then
            caracter = 0
        Else
            If caracter = 13 Then
                TxtMoneda3.Focus()
            End If
        End If
        If caracter = 0 Then 'esto es para evitar el ding
            e.Handled = True
        End If
    End Sub


    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim caracter As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(caracter)) = 0 Then
            caracter = 0
        Else
            If caracter = 13 Then
                TxtMoneda4.Focus()
            End If
        End If
        If caracter = 0 Then 'esto es para evitar el ding
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()


            Case Keys.Down
                TxtMoneda4.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub

    Private Sub TxtMoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()


            Case Keys.Down
                TxtMoneda5.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim caracter As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(caracter)) = 0 Then
            caracter = 0
        Else
            If caracter = 13 Then
                TxtMoneda5.Focus()
            End If
        End If
        If caracter = 0 Then 'esto es para evitar el ding
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim caracter As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(caracter)) = 0 Then
            caracter = 0
        Else
            If caracter = 13 Then
                TxtMoneda6.Focus()
            End If
        End If
        If caracter = 0 Then 'esto es para evitar el ding
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()


            Case Keys.Down
                TxtMoneda6.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()


            Case Keys.Down
                TxtMoneda7.Focus()

        End Select
    End Sub

    Private Sub TxtMoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim caracter As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(caracter)) = 0 Then
            caracter = 0
        Else
            If caracter = 13 Then
                TxtMoneda7.Focus()
            End If
        End If
        If caracter = 0 Then 'esto es para evitar el ding
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda7.KeyPress
        Dim caracter As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(caracter)) = 0 Then
            caracter = 0
        Else
            If caracter = 13 Then
                TxtMoneda8.Focus()
            End If
        End If
        If caracter = 0 Then 'esto es para evitar el ding
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda6.Focus()


            Case Keys.Down
                TxtMoneda8.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Down from the last amount box wraps around to TxtMoneda1.
    ''' </summary>
    Private Sub TxtMoneda8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda7.Focus()


            Case Keys.Down
                TxtMoneda1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Same character filter as the other amount boxes, but an accepted Enter writes the marker
    ''' "linea" into TxtFocus before focusing it, which is what makes TxtFocus_GotFocus rebuild the
    ''' detail.
    ''' </summary>
    Private Sub TxtMoneda8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda8.KeyPress
        Dim caracter As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(caracter)) = 0 Then
            caracter = 0
        Else
            If caracter = 13 Then
                TxtFocus.Text = "linea"
                TxtFocus.Focus()
            End If
        End If
        If caracter = 0 Then 'esto es para evitar el ding
            e.Handled = True
        End If
    End Sub

    Private Sub TxtFocus_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFocus.TextChanged

    End Sub

    ''' <summary>
    ''' Acts only when the marker "linea" is present. The text is then replaced with a different
    ''' value, so later focus on TxtFocus does not rebuild the detail again.
    ''' </summary>
    Private Sub TxtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFocus.GotFocus

        If TxtFocus.Text = "linea" Then
            ModificarDetalle()
            TxtFocus.Text = "agregarNuevoDetalle()"
            TxtFocus.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the data set, reapplies the detail style, rebinds dgdetalle to dtDetalle and then
    ''' calls LimpiarDetalle. The style is set before binding here as well, matching CargarDetalle.
    ''' </summary>
    Public Sub ModificarDetalle()
        MakeDataSet()
        MakeStyleDetalle()
        dgdetalle.DataSource = dtDetalle
        LimpiarDetalle()

    End Sub

End Class
