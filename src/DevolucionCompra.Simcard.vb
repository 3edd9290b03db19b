' Issues the credit note for a purchase return and manages the list of SIM cards returned with it.
' Aplicacion asks whether to issue a note and, depending on the linked purchase (TextBox7.Tag) and
' its outstanding balance, calls one or two of three generators. Each generator fills a Stock form
' from this form's fields, saves it, and reports success by whether that form got a number. The
' SIM part shares the detSimcard table: a number from TextBox19 is validated, checked against the
' per-product limit and duplicates, then appended or overwritten. EstadoDetalle7 and Linea_7 carry
' the edit mode and the selected row between these calls.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class DevolucionCompra 
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Returns True when the user answers No to any question, so not issuing a note counts as
  ''' success; False only comes back from a generator that failed.
  ''' </summary>
  Public Function Aplicacion() As Boolean
    ' The return total is read from TxtMoneda12's text, which must parse as a Decimal.
    Dim ImporteTotal As Decimal = (CType(Me.TxtMoneda12.Text, Decimal))
    If TextBox7.Text <> "" Then
      Dim val As Integer
      ' A zero result from this lookup takes the plain credit-note path; any other value offers to
      ' apply the note against the purchase invoice's balance.
      val = Principal.funcion.Validar_Tabla("MODALIDADPAGO", "COMPRAS", "CODCOMPRA", TextBox7.Tag, Principal.EmpCodigo)
      If val = 0 Then
        Dim Rta As Boolean = MsgBox("¿Desea generar una Nota de Crédito por esta Devolución?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Devolución") = MsgBoxResult.Yes
        If Rta = True Then
          Return GenerarNotaCredito(ImporteTotal)
        End If
      Else
        Dim Rta As Boolean = MsgBox("¿Desea generar una Nota de Crédito por esta Devolución" + vbCrLf + " y aplicar el saldo a la Factura correspondiente?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Devolución") = MsgBoxResult.Yes
        If Rta = True Then
          totalSaldoFactura = sentDevolucion.SaldoFactura(TextBox7.Tag)
          ' Worked case with balance 100, TxtMoneda1 at 1 and CanDecimales 2: a total of 80 gives
          ' one applied note of 80; a total of 150 first issues a plain note for Round(50/1, 2) =
          ' 50, then an applied note for Round(100/1, 2) = 100.
          If totalSaldoFactura = 0 Then
            'Si la factura no tiene saldos
            Return GenerarNotaCredito(ImporteTotal)
          ElseIf ImporteTotal < totalSaldoFactura Then
            'Si el importe de la Devolucion es menor a saldo
            Return GeneraNotaCreditoAplicandoFactura(ImporteTotal)
          ElseIf ImporteTotal > totalSaldoFactura Then
            ' Only the excess over the balance goes into the unapplied note; the balance part is
            ' applied below.
            Dim Monto As Decimal = Round((ImporteTotal - totalSaldoFactura) / CType(TxtMoneda1.Text, Decimal), CanDecimales)
            If GenerarNotaCredito(Monto) = False Then Return False
          End If
          ' Reached after the excess note succeeds, and also when the total equals the balance,
          ' since neither branch above matches that case.
          Dim Mont As Decimal = Round((totalSaldoFactura / CType(TxtMoneda1.Text, Decimal)), CanDecimales)
          Return GeneraNotaCreditoAplicandoFactura(Mont)
        End If
      End If

    Else
      Dim Rta As Boolean = MsgBox("¿Desea generar una Nota de Crédito por esta Devolución?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Devolución") = MsgBoxResult.Yes
      If Rta = True Then
        ' With totalSaldo at 0, the full total goes into one unapplied note.
        totalSaldo = 0
        If totalSaldo = 0 Then
          'Si el proveedor no tiene saldos
          Return GenerarNotaCredito(ImporteTotal)
        ElseIf ImporteTotal > totalSaldo Then
          Dim Monto As Decimal = Round((ImporteTotal - totalSaldo) / CType(TxtMoneda1.Text, Decimal), CanDecimales)
          If GenerarNotaCredito(Monto) = False Then Return False
          Return GeneraNotaCreditoAplicandoFacturaAutomatica(totalSaldo)
        Else
          Return GeneraNotaCreditoAplicandoFacturaAutomatica(ImporteTotal)
        End If
      End If
    End If
    Return True
  End Function
  ''' <summary>
  ''' Builds a Stock.Paganzas form in code without showing it. It copies this form's header tags and
  ''' texts into the matching fields, the amount into three amount fields and the
  ''' TxtMoneda1/TxtMoneda2 values into two pairs of fields, then saves. Success means the saved
  ''' form's TextBox1 holds a number above zero.
  ''' </summary>
  Public Function GenerarNotaCredito(ByVal importe As Decimal) As Boolean
    Dim NotCred As New Stock.Paganzas
    With NotCred
      .Texto()
      .Nuevo()
      .TextBox2.Tag = Me.TextBox11.Tag
      .TextBox2.Text = Me.TextBox11.Text
      .TextBox3.Tag = Me.TextBox2.Tag
      .TextBox3.Text = Me.TextBox2.Text
      .TextBox4.Tag = Me.TextBox3.Tag
      .TextBox4.Text = Me.TextBox3.Text
      .TextBox5.Text = Me.TextBox4.Text
      .TextBox9.Text = Me.Fecha1.FechaCadena
      .TextBox6.Tag = Me.TextBox6.Tag
      .TextBox6.Text = Me.TextBox6.Text
      .TxtMoneda25.TextoSQL(CType(TxtMoneda1.Text, Decimal))
      .TxtMoneda26.TextoSQL(CType(TxtMoneda2.Text, Decimal))
      .TxtMoneda1.TextoSQL(importe)
      .TxtMoneda3.TextoSQL(importe)
      ' Looks up the code of payment type "NC"; a zero result stops before anything is saved.
      .TextBox51.Tag = Principal.funcion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", "NC", Principal.EmpCodigo)
      If .TextBox51.Tag = 0 Then
        Mensaje("Debe definir la Forma de Cobro NC para la Nota de Crédito")
        Return False
      End If
      .TextBox51.Text = "NC"
      .TextBox50.Tag = Me.TextBox6.Tag
      .TextBox50.Text = Me.TextBox6.Text
      .TxtMoneda5.TextoSQL(CType(TxtMoneda1.Text, Decimal))
      .TxtMoneda6.TextoSQL(CType(TxtMoneda2.Text, Decimal))
      .TxtMoneda4.TextoSQL(importe)
      ' Leaves item 1 as the only checked and selected entry of the list.
      .CheckedListBox1.SetItemChecked(0, False)
      .CheckedListBox1.SetItemChecked(1, False)
      .CheckedListBox1.SetItemChecked(1, True)
      .CheckedListBox1.SelectedIndex = 1
      ' TextBox12 is "0" here and "1" in the two applying variants below, which is the visible
      ' difference between an unapplied note and one applied to invoices.
      .TextBox12.Text = "0"
      .AceptaFP()
      .Grabar()
      ' Val yields 0 for empty or non-numeric text, so a save that assigned no number is reported
      ' as failure; the form is disposed on both outcomes.
      If Val(.TextBox1.Text) > 0 Then
        .Dispose()
        Return True
      Else
        .Dispose()
        Return False
      End If
    End With
  End Function
  ''' <summary>
  ''' Same field mapping as GenerarNotaCredito, but on PagoAutomaticoProveedor with TextBox12 set to
  ''' "1". Before the invoices are loaded, the purchase code from TextBox7.Tag is passed through
  ''' TextBox1.Tag, so the note is applied to that purchase.
  ''' </summary>
  Public Function GeneraNotaCreditoAplicandoFactura(ByVal importe As Decimal) As Boolean
    Dim PagoAutProv As New Stock.PagoAutomaticoProveedor
    With PagoAutProv
      .Texto()
      .Nuevo()
      .TextBox2.Tag = Me.TextBox11.Tag
      .TextBox2.Text = Me.TextBox11.Text
      .TextBox3.Tag = Me.TextBox2.Tag
      .TextBox3.Text = Me.TextBox2.Text
      .TextBox4.Tag = Me.TextBox3.Tag
      .TextBox4.Text = Me.TextBox3.Text
      .TextBox5.Text = Me.TextBox4.Text
      .TextBox9.Text = Me.Fecha1.FechaCadena
      .TextBox6.Tag = Me.TextBox6.Tag
      .TextBox6.Text = Me.TextBox6.Text
      .TxtMoneda25.TextoSQL(CType(TxtMoneda1.Text, Decimal))
      .TxtMoneda26.TextoSQL(CType(TxtMoneda2.Text, Decimal))
      .TxtMoneda1.TextoSQL(importe)
      .TxtMoneda3.TextoSQL(importe)
      .TextBox51.Tag = Principal.funcion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", "NC", Principal.EmpCodigo)
      If .TextBox51.Tag = 0 Then
        Mensaje("Debe definir la Forma de Cobro NC para la Nota de Crédito")
        Return False
      End If
      .TextBox51.Text = "NC"
      .TextBox50.Tag = Me.TextBox6.Tag
      .TextBox50.Text = Me.TextBox6.Text
      .TxtMoneda5.TextoSQL(CType(TxtMoneda1.Text, Decimal))
      .TxtMoneda6.TextoSQL(CType(TxtMoneda2.Text, Decimal))
      .TxtMoneda4.TextoSQL(importe)
      .TextBox12.Text = "1"
      .AceptaFP()
      ' Set after AceptaFP and before cargaFacturasAplicadas, which runs next on the same form.
      .TextBox1.Tag = TextBox7.Tag
      .cargaFacturasAplicadas()
      .Grabar()
      If Val(.TextBox1.Text) > 0 Then
        .Dispose()
        Return True
      Else
        .Dispose()
        Return False
      End If
    End With
  End Function

  ''' <summary>
  ''' Identical to GeneraNotaCreditoAplicandoFactura except that TextBox1.Tag is not set, so
  ''' cargaFacturasAplicadas runs with whatever the new form already holds.
  ''' </summary>
  Public Function GeneraNotaCreditoAplicandoFacturaAutomatica(ByVal importe As Decimal) As Boolean
    Dim PagoAutProv As New Stock.PagoAutomaticoProveedor
    With PagoAutProv
      .Texto()
      .Nuevo()
      .TextBox2.Tag = Me.TextBox11.Tag
      .TextBox2.Text = Me.TextBox11.Text
      .TextBox3.Tag = Me.TextBox2.Tag
      .TextBox3.Text = Me.TextBox2.Text
      .TextBox4.Tag = Me.TextBox3.Tag
      .TextBox4.Text = Me.TextBox3.Text
      .TextBox5.Text = Me.TextBox4.Text
      .TextBox9.Text = Me.Fecha1.FechaCadena
      .TextBox6.Tag = Me.TextBox6.Tag
      .TextBox6.Text = Me.TextBox6.Text
      .TxtMoneda25.TextoSQL(CType(TxtMoneda1.Text, Decimal))
      .TxtMoneda26.TextoSQL(CType(TxtMoneda2.Text, Decimal))
      .TxtMoneda1.TextoSQL(importe)
      .TxtMoneda3.TextoSQL(importe)
      .TextBox51.Tag = Principal.funcion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", "NC", Principal.EmpCodigo)
      If .TextBox51.Tag = 0 Then
        Mensaje("Debe definir la Forma de Cobro NC para la Nota de Crédito")
        Return False
      End If
      .TextBox51.Text = "NC"
      .TextBox50.Tag = Me.TextBox6.Tag
      .TextBox50.Text = Me.TextBox6.Text
      .TxtMoneda5.TextoSQL(CType(TxtMoneda1.Text, Decimal))
      .TxtMoneda6.TextoSQL(CType(TxtMoneda2.Text, Decimal))
      .TxtMoneda4.TextoSQL(importe)
      .TextBox12.Text = "1"
      .AceptaFP()
      .cargaFacturasAplicadas()
      .Grabar()
      If Val(.TextBox1.Text) > 0 Then
        .Dispose()
        Return True
      Else
        .Dispose()
        Return False
      End If
    End With
  End Function

  ''' <summary>
  ''' Reloads the stored SIM rows for the return number in TextBox1 and renumbers the line column
  ''' 1..n in load order. With no rows the grid is unbound; with an empty TextBox1 nothing changes.
  ''' </summary>
  Private Sub CargarSimCardBinds()

    If Me.TextBox1.Text.Trim.Length > 0 Then

      detSimcard = sentDevolucion.CargarSimCard(CType(Me.TextBox1.Text, Long))

      If detSimcard.Rows.Count > 0 Then
        Dim i As Int32
        For i = 0 To detSimcard.Rows.Count - 1
          detSimcard.Rows(i).Item("LIN") = i + 1
        Next i
        Me.dgSimcard.DataSource = detSimcard
        MakeStyleSimcard()
      Else
        dgSimcard.DataSource = Nothing
      End If
    End If
  End Sub

  ''' <summary>
  ''' Creates an empty detSimcard with the schema the rest of this code writes to. The table name
  ''' "SimCard" and the column names must match the MappingName values in MakeStyleSimcard.
  ''' CodSimcard and CodSucursal are stored but get no column style, so the grid does not show them.
  ''' </summary>
  Private Function MakeTableSimcard()
    detSimcard = New DataTable("SimCard")
    Dim lin As New DataColumn("Lin", GetType(System.Int64))
    Dim CodSimcard As New DataColumn("CodSimcard", GetType(System.String))
    Dim CodProducto As New DataColumn("CodProducto", GetType(System.String))
    Dim Des As New DataColumn("Descripcion", GetType(System.String))
    Dim NUMSIMCARD As New DataColumn("NUMSIMCARD", GetType(System.String))
    Dim Cant As New DataColumn("Cantidad", GetType(System.String))
    Dim CodSuc As New DataColumn("CodSucursal", GetType(System.String))
    detSimcard.Columns.Add(lin)
    detSimcard.Columns.Add(CodSimcard)
    detSimcard.Columns.Add(CodProducto)

    detSimcard.Columns.Add(Des)
    detSimcard.Columns.Add(NUMSIMCARD)
    detSimcard.Columns.Add(Cant)
    detSimcard.Columns.Add(CodSuc)
  End Function


  ''' <summary>
  ''' Builds the grid style for the SIM table, with alternating gray rows, no sorting and a
  ''' read-only grid. Width 0 keeps CodProducto and Descripcion in the style but invisible.
  ''' </summary>
  Private Function MakeStyleSimcard()

    Dim TableSimcard As New DataGridTableStyle
    ' Must equal the DataTable name from MakeTableSimcard, or the grid ignores this style.
    TableSimcard.MappingName = "SimCard"
    TableSimcard.AlternatingBackColor = Color.LightGray
    TableSimcard.AllowSorting = False

    Dim Lin As New DataGridTextBoxColumn
    Lin.MappingName = "Lin"
    Lin.HeaderText = "Línea"
    Lin.Width = 57
    TableSimcard.GridColumnStyles.Add(Lin)

    Dim Prod As New DataGridTextBoxColumn
    Prod.MappingName = "CodProducto"
    Prod.HeaderText = "CodProducto"
    Prod.Width = 0
    TableSimcard.GridColumnStyles.Add(Prod)

    Dim Des As New DataGridTextBoxColumn
    Des.MappingName = "Descripcion"
    Des.HeaderText = "Descripcion"
    Des.Width = 0
    TableSimcard.GridColumnStyles.Add(Des)

    Dim NUMSIMCARD As New DataGridTextBoxColumn
    NUMSIMCARD.MappingName = "NUMSIMCARD"
    NUMSIMCARD.HeaderText = "Número"
    NUMSIMCARD.Width = 330
    TableSimcard.GridColumnStyles.Add(NUMSIMCARD)

    Dim Cant As New DataGridTextBoxColumn
    Cant.MappingName = "Cantidad"
    Cant.HeaderText = "Cantidad"
    Cant.Width = 64
    TableSimcard.GridColumnStyles.Add(Cant)

    TableSimcard.SelectionBackColor = Color.PaleGreen
    dgSimcard.ReadOnly = True

    ' Clearing first matters because this runs on every add and every panel visibility change;
    ' otherwise a second style with the same mapping name would be added.
    dgSimcard.TableStyles.Clear()
    dgSimcard.TableStyles.Add(TableSimcard)

  End Function

  ''' <summary>
  ''' On leaving TextBox19, looks up the SIM id by its number, limited to the branch in
  ''' TextBox11.Tag, state 0 and the product in TextBox9.Tag; single quotes are doubled. A zero id
  ''' shows the not-found message and keeps focus; any other id is added at once through
  ''' CargarSimCard.
  ''' </summary>
  Private Sub TextBox19_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
    If Me.TextBox19.Text.Trim.Length > 0 Then
      Me.TextBox19.Tag = Principal.funcion.Validar_Tabla("CODSIMCARD", "SIMCCARDSTOCK", "NUMSINCARD = '" + Me.TextBox19.Text.Trim.Replace("'", "''") + "' AND CODSUCURSAL = " & Me.TextBox11.Tag & " AND ESTADO = 0 AND CODPRODUCTO = " & Me.TextBox9.Tag & " -----", "", Principal.EmpCodigo)

      If Me.TextBox19.Tag = 0 Then
        Mensaje("El EQUIPO " + Me.TextBox19.Text.Trim + " no existe...")
        Me.TextBox19.Focus()
      Else
        CargarSimCard()
      End If
    End If

  End Sub

  Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
    ' Key codes: 13 is Enter, 42 is '*'.
    Dim KeyAscii As Short = Asc(e.KeyChar)

    If KeyAscii = 13 Then

      ' Enter with an empty box moves focus to Button6 to leave the panel; with text it moves to
      ' the add button.
      If Me.TextBox19.Text.Trim.Length = 0 Then
        Me.Button6.Focus()
      Else
        Me.pbAgregarSimcard.Focus()
      End If

    End If

    If KeyAscii = 42 And Me.TextBox19.ReadOnly = False Then

      ' '*' on an editable box opens a search over SIMs in state 0 for the current branch and
      ' product; the date column comes from the joined purchase and is empty when there is none.
      Buscar_Tabla("SIMCCARDSTOCK S LEFT OUTER JOIN COMPRAS C ON S.CODCOMPRA = C.CODCOMPRA", "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", "S.CODSIMCARD", "S.NUMSINCARD", "Buscar SIMCARD", "S.CODSUCURSAL = " & Me.TextBox11.Tag & " AND S.ESTADO = 0 AND CODPRODUCTO = " & Me.TextBox9.Tag & " ----AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

      ' A key of "0" means the search closed without a choice, so the box is left as it was.
      If Not (Campo_clave_tablas = "0") Then

        Me.TextBox19.Tag = Val(Campo_clave_tablas)
        Me.TextBox19.Text = Campo_numero_tablas


      End If

      ' Marking the key handled keeps the '*' out of the text.
      e.Handled = True

    End If

    If KeyAscii = 0 Then

      e.Handled = True

    End If

  End Sub

  ''' <summary>
  ''' Adds the number in TextBox19 to detSimcard after two checks: the per-product limit and no
  ''' repeat of the same SIM id. It then restyles and rebinds the grid, selects the last row and
  ''' clears the box for the next entry.
  ''' </summary>
  Private Sub CargarSimCard()

    Dim CurrCell As DataGridCell

    If Me.TextBox19.Text.Trim.Length = 0 Then

      Me.TextBox19.Focus()

    Else

      ' Counts only the SIMs of the current product against CantidadAux. The limit is checked only
      ' in state 0, so edits skip it.
      detSimcard.DefaultView.RowFilter = "CodProducto = " & Me.TextBox9.Tag & ""
      If (detSimcard.DefaultView.Count = CantidadAux) And EstadoDetalle7 = 0 Then
        Mensaje("La cantidad de SimCard cargada no puede superar a la Cantidad devuelta")
        Me.TextBox19.Text = ""
        Me.TextBox19.Focus()
        detSimcard.DefaultView.RowFilter = ""
        Exit Sub
      Else
        ' The filter is reset on both branches so the duplicate loop and the grid see every row.
        detSimcard.DefaultView.RowFilter = ""
      End If

      Dim i As Int32
      For i = 0 To detSimcard.Rows.Count - 1
        ' Compares against all rows, not just the current product, so a SIM can appear only once
        ' in the whole detail.
        If TextBox19.Tag = detSimcard.Rows(i).Item("CodSimcard") Then
          Mensaje("SIMCARD ya fue cargado en el detalle...")
          TextBox19.Focus()
          Exit Sub
        End If
      Next i


      Call MakeDataseSimCard()
      Call MakeStyleSimcard()
      dgSimcard.DataSource = detSimcard

      Dim ultima As Int32
      ' In edit mode this selects the last row of the table, not necessarily the row just
      ' overwritten.
      ultima = detSimcard.Rows.Count - 1

      CurrCell = New DataGridCell(ultima, 0)
      Me.dgSimcard.CurrentCell = CurrCell

      Me.TextBox19.Text = ""
      Me.Button6.Focus()

    End If


  End Sub


  ''' <summary>
  ''' When the table has no rows it is rebuilt empty first. In state 2 the row at Linea_7 (1-based)
  ''' is overwritten and both state values go back to 0. Otherwise a row is appended with Lin =
  ''' Count + 1; with two rows the new one gets Lin 3 at index 2. Each row stands for one SIM, so
  ''' Cantidad is always 1.
  ''' </summary>
  Private Sub MakeDataseSimCard()

    If detSimcard.Rows.Count = 0 Then
      Me.MakeTableSimcard()
    End If

    Dim Data As DataRow
    Dim linea As Int32

    If EstadoDetalle7 = 2 Then
      ' The edit path takes the product code from Panel9.Tag, while the append path uses
      ' TextBox9.Tag.
      detSimcard.Rows(Linea_7 - 1).Item("CodProducto") = Panel9.Tag
      detSimcard.Rows(Linea_7 - 1).Item("CodSimcard") = TextBox19.Tag
      detSimcard.Rows(Linea_7 - 1).Item("Descripcion") = Me.TextBox10.Text
      detSimcard.Rows(Linea_7 - 1).Item("NUMSIMCARD") = Me.TextBox19.Text
      detSimcard.Rows(Linea_7 - 1).Item("Cantidad") = 1
      detSimcard.Rows(Linea_7 - 1).Item("CodSucursal") = TextBox11.Tag
      Linea_7 = 0
      EstadoDetalle7 = 0

    Else

      linea = detSimcard.Rows.Count + 1
      Data = detSimcard.NewRow
      Data.Item("Lin") = linea
      detSimcard.Rows.Add(Data)
      detSimcard.Rows(linea - 1).Item("CodProducto") = TextBox9.Tag
      detSimcard.Rows(linea - 1).Item("CodSimcard") = TextBox19.Tag
      detSimcard.Rows(linea - 1).Item("Descripcion") = Me.TextBox10.Text
      detSimcard.Rows(linea - 1).Item("NUMSIMCARD") = Me.TextBox19.Text
      detSimcard.Rows(linea - 1).Item("Cantidad") = 1
      detSimcard.Rows(linea - 1).Item("CodSucursal") = TextBox11.Tag
    End If

  End Sub


  ''' <summary>
  ''' Closes the SIM panel. While saving is enabled the header controls are unlocked again;
  ''' otherwise only Panel2 is re-enabled and focus goes to cmdNuevo.
  ''' </summary>
  Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
    Me.Panel9.Visible = False
    If Me.cmdGrabar.Enabled = True Then
      Me.HabilitarPaneles()
      Me.TextBox9.Focus()
    Else
      Me.Panel2.Enabled = True
      Me.cmdNuevo.Focus()
    End If

  End Sub

  ''' <summary>
  ''' Closes the SIM panel and always unlocks the header, whatever the state of cmdGrabar.
  ''' </summary>
  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    Me.Panel9.Visible = False
    Me.Panel9.BringToFront()
    Me.HabilitarPaneles()
    Me.TextBox9.Focus()
  End Sub


  ''' <summary>
  ''' Restyles on both show and hide, so the grid style is in place whenever the panel reappears.
  ''' </summary>
  Private Sub Panel9_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel9.VisibleChanged
    Call MakeStyleSimcard()
    Refresh()
  End Sub

  ''' <summary>
  ''' Deletes the row chosen through Linea_7 (1-based); with no row chosen (0) nothing happens.
  ''' After the deletion the remaining rows are renumbered 1..n, so Lin stays equal to position + 1,
  ''' which MakeDataseSimCard relies on when appending.
  ''' </summary>
  Private Sub EliminarSimCard()

    If detSimcard.Rows.Count = 0 Then
      TextBox19.Focus()
    Else

      If Linea_7 = 0 Then
        Exit Sub
      Else

        Dim Rta As Boolean
        Rta = MsgBox("Desea eliminar el Detalle?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Devolución de equipos") = MsgBoxResult.Yes


        If Rta = True Then
          Dim dsBorrado As New DataSet()
          Dim i As Int32
          i = Linea_7 - 1
          detSimcard.Rows(i).Delete()
          EstadoDetalle7 = 0
          Linea_7 = 0

          Dim p As Int32
          For p = 0 To detSimcard.Rows.Count - 1
            detSimcard.Rows(p).Item("Lin") = p + 1
          Next p

          ' An empty table is unbound and its styles cleared, so the grid shows nothing.
          If detSimcard.Rows.Count = 0 Then
            dgSimcard.TableStyles.Clear()
            dgSimcard.DataSource = Nothing

          End If

          Call MakeStyleSimcard()
          TextBox19.Text = ""
          TextBox19.Focus()
        Else
          ' Answering No switches to edit mode, so the next add overwrites the chosen row instead
          ' of appending one.
          EstadoDetalle7 = 2
        End If

      End If

    End If
  End Sub

  Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
    Call EliminarSimCard()
  End Sub

  Private Sub pbAgregarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarSimcard.Click
    ' Text whose Tag is still zero has not passed validation, so focus goes back instead of
    ' adding; an empty box passes through to CargarSimCard, which only refocuses.
    If Me.TextBox19.Text.Trim.Length > 0 AndAlso Val(Me.TextBox19.Tag & "") = 0 Then
      Me.TextBox19.Focus()
      Exit Sub
    End If
    Call CargarSimCard()
  End Sub

  ''' <summary>
  ''' Opens the SIM panel for viewing: the header is locked and TextBox19 is disabled, so no numbers
  ''' can be entered from this path.
  ''' </summary>
  Private Sub cmdMostrarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarSimcard.Click
    Me.DeshabilitarPaneles()
    Me.Panel9.Visible = True
    Me.Panel9.BringToFront()
    Me.TextBox19.Enabled = False
    Me.Button6.Focus()
  End Sub

  ''' <summary>
  ''' Locks the header fields, Panel2 and the detail grid while the SIM panel is open;
  ''' HabilitarPaneles undoes exactly these changes.
  ''' </summary>
  Private Sub DeshabilitarPaneles()
    TextBox1.Enabled = False
    TextBox2.Enabled = False
    TextBox3.Enabled = False
    TextBox4.Enabled = False
    TextBox6.Enabled = False
    Fecha1.Enabled = False
    TextBox7.Enabled = False
    TextBox8.Enabled = False
    TextBox9.Enabled = False
    TextBox10.Enabled = False
    TextBox11.Enabled = False
    TextBox14.Enabled = False
    TxtMoneda1.Enabled = False
    Panel2.Enabled = False
    dgDetalle.ReadOnly = True
  End Sub

  ''' <summary>
  ''' Disables the same header fields as DeshabilitarPaneles but leaves Panel2 and the detail grid
  ''' untouched.
  ''' </summary>
  Private Sub SoloLectura()
    TextBox1.Enabled = False
    TextBox2.Enabled = False
    TextBox3.Enabled = False
    TextBox4.Enabled = False
    TextBox6.Enabled = False
    Fecha1.Enabled = False
    TextBox7.Enabled = False
    TextBox8.Enabled = False
    TextBox9.Enabled = False
    TextBox10.Enabled = False
    TextBox11.Enabled = False
    TextBox14.Enabled = False
    TxtMoneda1.Enabled = False
  End Sub

  Private Sub HabilitarPaneles()
    TextBox1.Enabled = True
    TextBox2.Enabled = True
    TextBox3.Enabled = True
    TextBox4.Enabled = True
    TextBox6.Enabled = True
    Fecha1.Enabled = True
    TextBox7.Enabled = True
    TextBox8.Enabled = True
    TextBox9.Enabled = True
    TextBox10.Enabled = True
    TextBox11.Enabled = True
    TextBox14.Enabled = True
    TxtMoneda1.Enabled = True
    Panel2.Enabled = True
    dgDetalle.ReadOnly = False
  End Sub


End Class
