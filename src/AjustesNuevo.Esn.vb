Imports System.Data.SqlClient
Imports Funcion.BD
Imports Funcion.MDIWin
Partial Public Class AjustesNuevo
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Builds a search over AJUSTE joined to SUCURSAL through Buscar_Tabla. A user with UsuNivel 1
  ''' gets the condition ending in A.CODEMPRESA =, while every other user also has the branch
  ''' pinned. If a record is picked, it is loaded and CargarDatos is set. Controlar_vencimiento runs
  ''' either way.
  ''' </summary>
  Public Sub BuscarXNumero()
    If UsuNivel = 1 Then
      Buscar_Tabla("AJUSTE A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL ", _
                  "S.DESSUCURSAL", _
                           "CODAJUSTE", _
                           "NUMAJUSTE", _
                           "Buscar Comprobante", _
                           " A.CODEMPRESA = ", _
                           "", _
                            "", _
                            "S.NUMSUCURSAL", "SUCURSAL", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "FECHA", _
                            "", "", "", "", "")
    Else
      ' Other levels add A.CODSUCURSAL = SucCodigo, so they can only find adjustments of their own
      ' branch.
      Buscar_Tabla("AJUSTE A INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL ", _
                   "S.DESSUCURSAL", _
                           "CODAJUSTE", _
                           "NUMAJUSTE", _
                           "Buscar Comprobante", _
                           " A.CODSUCURSAL = " & SucCodigo & " AND A.CODEMPRESA = ", _
                           "", _
                            "", _
                            "S.NUMSUCURSAL", "SUCURSAL", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "FECHA", _
                            "", "", "", "", "")
    End If

    ' The code treats "0" in campo_clave_tablas as no selection and leaves the form as it was.
    If campo_clave_tablas <> "0" Then
      TextBox1.Text = campo_clave_tablas
      ' Val turns the key text back into a number for the binding load, and CargarDatos marks that
      ' a stored record is now on screen.
      AsignarDataBindsBuscar(Val(TextBox1.Text))
      CargarDatos = True
    End If
    Controlar_vencimiento()
  End Sub

#Region "Informe"
  ''' <summary>
  ''' Asks for confirmation, then prints to nomImpresora on Yes. An empty printer name only shows a
  ''' message, and the dialog is disposed on every path.
  ''' </summary>
  Private Sub ImprimirComprobante()
    Dim DialogConfirm As New frmMensaje

    DialogConfirm.lblMensaje.Text = "Desea imprimir este Comprobante"
    DialogConfirm.ShowDialog()
    If DialogConfirm.DialogResult = Windows.Forms.DialogResult.Yes Then
      ' The early exit disposes the dialog itself, because the Dispose at the end of the method is
      ' skipped by Exit Sub.
      If nomImpresora = "" Then
        Mensaje("No ha seleccionado una impresora", WinPopup1)
        DialogConfirm.Dispose()
        Exit Sub
      Else
        PrintReport(nomImpresora)
      End If
    End If
    DialogConfirm.Dispose()
  End Sub

  'Carga el reporte
  Private Sub PrintReport(ByVal printerName As String)
    'Para crear el Objeto, Se importa el reporte a la aplicacion y se da este nombre a la
    'Hoja del reporte
    reporte = New Reportes.impAjuste

    ' The report data comes from impcomprobante, so it always reflects the adjustment whose code
    ' is in TextBox1.
    reporte.SetDataSource(impcomprobante())
    reporte.PrintOptions.PrinterName = printerName
    ' Prints one copy, not collated, with page bounds 0 and 0, the usual way to ask for every
    ' page.
    reporte.PrintToPrinter(1, False, 0, 0)
  End Sub
#End Region

#Region "DataSet del Infoprme"

  ''' <summary>
  ''' Passes the numeric code in TextBox1, along with TARJETAS, ESN, SIMCARD and CARGAEXPRES, to
  ''' informe.ImpAjuste and returns its DataSet. A blank TextBox1 gives Val 0.
  ''' </summary>
  Public Function impcomprobante() As DataSet
    Return informe.ImpAjuste(Val(TextBox1.Text), TARJETAS, ESN, SIMCARD, CARGAEXPRES)
  End Function
#End Region

  ''' <summary>
  ''' Acts only while cmdGrabar is enabled or marca is set, and only once TxtMoneda3 and TxtMoneda4
  ''' both have text. With RadioButton2 checked, the quantity is first checked against stock of
  ''' product TextBox9.Tag at branch TextBox2.Tag. After that, TxtMoneda6 is recomputed as the
  ''' product of the two fields.
  ''' </summary>
  Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
    If cmdGrabar.Enabled Or marca Then
      If TxtMoneda3.Text = "" Or TxtMoneda4.Text = "" Then Exit Sub

      If RadioButton2.Checked Then
        Try
          ' The Finally block closes dr on every path, including each early Exit Sub below.
          dr = sentAjustes.Producto_Sucursal(Val(TextBox9.Tag), TextBox2.Tag)
          Dim cantidad As Decimal

          cantidad = CDec(TxtMoneda3.Text)

          ' With no row, users with UsuNivel 1 (or UsuCodigo 30 or 185) only see the warning and
          ' keep their quantity. Everyone else has the field cleared and refocused.
          If Not dr.HasRows Then
            Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
            If UsuNivel <> 1 Then
              If UsuCodigo <> 30 And UsuCodigo <> 185 Then
                TxtMoneda3.Text = ""
                TxtMoneda3.Focus()
                Exit Sub
              End If
            End If
          Else
            ' Each returned row is checked in turn. For example, cantidad 5 against Existencia 3
            ' gives the not-enough warning, against 0 the no-stock warning, and against 8 neither.
            Do While dr.Read
              Dim Existencia As Decimal
              Existencia = dr("cantidad")
              If Existencia = 0 Then
                Mensaje("Este producto no tiene existencia en esta Sucursal...Verifique!!!", WinPopup1)
                If UsuNivel <> 1 Then
                  If UsuCodigo <> 30 And UsuCodigo <> 185 Then
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                  End If
                End If
              ElseIf cantidad > Existencia Then
                Mensaje("Este producto no tiene suficiente existencia en esta Sucursal", WinPopup1)
                If UsuNivel <> 1 Then
                  If UsuCodigo <> 30 And UsuCodigo <> 185 Then
                    TxtMoneda3.Text = ""
                    TxtMoneda3.Focus()
                    Exit Sub
                  End If
                End If
              End If
            Loop
          End If


        Catch ex As Exception
          ' Any failure, such as text that CDec cannot convert, shows the full exception and
          ' clears the quantity, so TxtMoneda6 is not recomputed.
          MsgBox(ex.ToString)
          TxtMoneda3.Text = ""
          TxtMoneda3.Focus()
          Exit Sub

        Finally
          dr.Close()
        End Try
      End If
      ' Also reached after a warning for exempt users, so the total is filled even when the
      ' quantity exceeds stock. For example, 4 and 12.50 give 50.00.
      TxtMoneda6.TextoSQL(CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text))
    End If

  End Sub

  ''' <summary>
  ''' All four grid styles are rebuilt because some column widths come from the form Width, as in
  ''' MakeStyleDSN.
  ''' </summary>
  Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    Try
      MakeDataStyle()
      MakeStyleDSN()
      MakeStyleSimcard()
      MakeStyleTarjeta()
    Catch ex As Exception

    End Try
    Me.Refresh()
  End Sub

  ''' <summary>
  ''' On Enter, empty text sends focus to Button4, exactly 15 trimmed characters go on to
  ''' pbAgregarDsn, and 1 to 14 characters warn and clear the box. The second If runs after the
  ''' first, so for short text the focus is pulled back to TextBox21.
  ''' </summary>
  Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
    Select Case Asc(e.KeyChar)
      Case 13 'enter
        If TextBox21.Text.Trim.Length = 0 Then
          Button4.Focus()
        Else
          pbAgregarDsn.Focus()
        End If
        If TextBox21.Text.Trim.Length = 15 Then
          pbAgregarDsn.Focus()
        ElseIf TextBox21.Text.Trim.Length > 0 And TextBox21.Text.Trim.Length < 15 Then
          Mensaje("Verifique el número de serie", WinPopup1)
          TextBox21.Text = ""
          TextBox21.Focus()
        End If

      ' The asterisk (code 42) opens a lookup in RadioButton2 mode only. It lists EQUIPOSSTOCK
      ' rows for the current branch and product with ESTADO 0. The choice puts the equipment code
      ' in Tag and the ESN in Text, and e.Handled keeps the asterisk out of the box.
      Case 42 'asterisco
        If RadioButton2.Checked Then
          Buscar_Tabla("EQUIPOSSTOCK E LEFT OUTER JOIN COMPRAS C ON E.CODCOMPRA = C.CODCOMPRA", _
            "ISNULL(CONVERT(VARCHAR(10),C.FECHACOMPRA,103),'')", _
                        "E.CODEQUIPO", _
                        "ESN", _
                        "Buscar ESN", _
                        "E.CODSUCURSAL = " & TextBox2.Tag & " AND E.ESTADO = 0 AND E.CODPRODUCTO = " & TextBox9.Tag & " ---- ", _
                        "", "", "", "", "", "", "", "", "", "", "")
          If campo_clave_tablas <> "0" Then
            TextBox21.Tag = Val(campo_clave_tablas)
            TextBox21.Text = campo_numero_tablas
          End If
          e.Handled = True
        End If

      ' Character code 0 is swallowed.
      Case 0
        e.Handled = True


    End Select

  End Sub

  ''' <summary>
  ''' Without RadioButton1, the ESN must already be in EQUIPOSSTOCK with ESTADO 0 for the product. A
  ''' second lookup, also filtered by branch and EmpCodigo, stores the equipment code in Tag. With
  ''' RadioButton1, the ESN must be 15 characters and must not already be in stock for the product.
  ''' Both paths end in CargarDsn.
  ''' </summary>
  Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
    If Not RadioButton1.Checked Then
      If TextBox21.Text.Trim.Length > 0 Then
        ' Single quotes in the typed ESN are doubled before it is placed in the SQL text.
        If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 0 AND  CODPRODUCTO = " & TextBox9.Tag & " ----- ", "", "") > 0 Then
          TextBox21.Tag = funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN = '" & TextBox21.Text.Trim.Replace("'", "''") & "' AND ESTADO = 0 AND CODSUCURSAL = " & TextBox2.Tag & " AND  CODPRODUCTO = " & TextBox9.Tag & " ----", "", EmpCodigo)
          ' A Tag of 0 means the branch-filtered lookup found nothing, even though the
          ' product-wide lookup did.
          If TextBox21.Tag = 0 Then
            Mensaje("El  ESN " & TextBox21.Text.Trim & "  no pertenece a la Sucursal " & Label1.Text, WinPopup1)
            TextBox21.Focus()
            Exit Sub
          End If
          CargarDsn()
        Else
          Mensaje("El  ESN " & TextBox21.Text.Trim & " no existe o no se encuentra en la Sucursal " & Label1.Text, WinPopup1)
          TextBox21.Focus()
        End If
      End If
    Else
      ' The required length of 15 matches the check in TextBox21_KeyPress. This branch never sets
      ' Tag.
      If TextBox21.Text.Trim.Length = 15 Then
        If funcion.Validar_Tabla("CODEQUIPO", "EQUIPOSSTOCK", "ESN", TextBox21.Text.Trim.Replace("'", "''") & "'AND  CODPRODUCTO = " & TextBox9.Tag & "  AND ESTADO = 0 ----", EmpCodigo) > 0 Then
          Mensaje("Número de ESN ya se encuentra cargado en el Stock de Equipos...", WinPopup1)
          TextBox21.Focus()
          Exit Sub
        End If
        CargarDsn()
      Else
        Mensaje("La serie debe tener más de 10 digitos", Nothing)
        TextBox21.Focus()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Adds the ESN in TextBox21 to detDsn after two guards. First, when adding a new line without
  ''' marca, the rows for the current product may not already number CantidadAux. Second, the same
  ''' ESN may not be present. It then writes the row through MakeDataseDsn, rebinds dgDsn and moves
  ''' to the last line.
  ''' </summary>
  Private Sub CargarDsn()
    If TextBox21.Text.Trim.Length = 0 Then
      TextBox21.Focus()
      Exit Sub
    End If

    ' The filter narrows the DefaultView to the current product, so Count covers only its ESNs.
    ' For example, with CantidadAux 3 and three rows already present, a fourth is refused. The
    ' filter is reset on both paths so later code sees every row.
    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & ""

    If detDsn.DefaultView.Count = CantidadAux And EstadoDetalle6 = 0 And Not marca Then
      Mensaje("La cantidad de ESN cargada no puede superar a la Cantidad de Ajuste...", WinPopup1)
      detDsn.DefaultView.RowFilter = ""
      TextBox21.Text = ""
      TextBox21.Focus()
      Exit Sub
    Else
      detDsn.DefaultView.RowFilter = ""
    End If

    Dim Fila, Lin As Integer

    ' In RadioButton2 mode, duplicates are found by the stock code in Tag. In the other mode Tag
    ' is not set by validation, so the typed text is compared with the ESN column.
    If RadioButton2.Checked Then
      For Fila = 0 To detDsn.Rows.Count - 1
        If TextBox21.Tag = detDsn.Rows(Fila)("CodDsn") Then
          Mensaje("ESN ya fue cargado en el detalle...", WinPopup1)
          TextBox21.Focus()
          Exit Sub
        End If
      Next
    Else
      For Fila = 0 To detDsn.Rows.Count - 1
        If TextBox21.Text = detDsn.Rows(Fila)("ESN") Then
          Mensaje("ESN ya fue cargado en el detalle...", WinPopup1)
          TextBox21.Focus()
          Exit Sub
        End If
      Next
    End If
    '-----------------  carga al dataset --------------------------------
    MakeDataseDsn()
    '-------------------------------------------------------------------
    MakeStyleDSN()
    dgDsn.DataSource = detDsn

    ' The grid cursor goes to the last row, which is the new line after an append but not
    ' necessarily the edited one.
    Lin = detDsn.Rows.Count - 1

    Dim c As DataGridCell = New DataGridCell(Lin, 0)

    dgDsn.CurrentCell = c
    TextBox21.Text = ""
    TextBox21.Focus()
  End Sub

  ''' <summary>
  ''' An EstadoDetalle6 of 2 means a grid line is being edited, so row Linea_6 - 1 is overwritten
  ''' (Linea_6 is 1-based) and both markers are reset. Otherwise a row is appended with Lin = Count
  ''' + 1; for example, the third row gets Lin 3 at index 2.
  ''' </summary>
  Private Sub MakeDataseDsn()
    Dim lin As Integer
    Dim fila As DataRow

    ' An empty table is replaced by a fresh one from MakeTableDsn before any row is written.
    If detDsn.Rows.Count = 0 Then
      MakeTableDsn()
    End If
    If EstadoDetalle6 = 2 Then
      ' The edit takes its product from Panel8.Tag, which CargarLineaDsn filled from the selected
      ' row, not from TextBox9.Tag.
      detDsn.Rows(Linea_6 - 1)("CodProducto") = Panel8.Tag
      detDsn.Rows(Linea_6 - 1)("CodDsn") = TextBox21.Tag
      detDsn.Rows(Linea_6 - 1)("Descripcion") = TextBox10.Text
      detDsn.Rows(Linea_6 - 1)("ESN") = TextBox21.Text
      detDsn.Rows(Linea_6 - 1)("Cantidad") = 1
      Linea_6 = 0
      EstadoDetalle6 = 0
    Else
      lin = detDsn.Rows.Count + 1
      fila = detDsn.NewRow()
      fila("Lin") = lin
      detDsn.Rows.Add(fila)
      detDsn.Rows(lin - 1)("CodProducto") = TextBox9.Tag
      detDsn.Rows(lin - 1)("CodDsn") = TextBox21.Tag
      detDsn.Rows(lin - 1)("Descripcion") = TextBox10.Text
      detDsn.Rows(lin - 1)("ESN") = CStr(TextBox21.Text)
      detDsn.Rows(lin - 1)("Cantidad") = 1
    End If
  End Sub

  ''' <summary>
  ''' The table name "detEsn" must equal the MappingName in MakeStyleDSN for the grid style to
  ''' apply. Lin is numeric, and every other column, Cantidad included, is a string. Callers use it
  ''' only for its effect on detDsn.
  ''' </summary>
  Private Function MakeTableDsn()
    detDsn = New DataTable("detEsn")
    Dim Lin As New DataColumn("Lin", GetType(Int64))
    Dim CodDsn As New DataColumn("CodDsn", GetType(String))
    Dim CodProducto As New DataColumn("CodProducto", GetType(String))
    Dim Descripcion As New DataColumn("Descripcion", GetType(String))
    Dim Dsn As New DataColumn("ESN", GetType(String))
    Dim Cantidad As New DataColumn("Cantidad", GetType(String))

    detDsn.Columns.Add(Lin)
    detDsn.Columns.Add(CodProducto)
    detDsn.Columns.Add(CodDsn)
    detDsn.Columns.Add(Descripcion)
    detDsn.Columns.Add(Dsn)
    detDsn.Columns.Add(Cantidad)


  End Function

  ''' <summary>
  ''' CodProducto and Descripcion get width 0, so they stay in the table but are hidden. The ESN
  ''' column takes the form Width minus 520; for example, a 900-pixel form gives 380. Clearing
  ''' TableStyles first leaves a single style for "detEsn".
  ''' </summary>
  Private Function MakeStyleDSN()
    Dim CodMoldeStyle As New DataGridTableStyle

    CodMoldeStyle.MappingName = "detEsn"
    CodMoldeStyle.AlternatingBackColor = Color.LightGray
    CodMoldeStyle.AllowSorting = False

    Dim ColumStyleLin As New DataGridTextBoxColumn
    ColumStyleLin.MappingName = "Lin"
    ColumStyleLin.HeaderText = "Línea"
    ColumStyleLin.Width = 50
    CodMoldeStyle.GridColumnStyles.Add(ColumStyleLin)

    Dim ColumStyle As New DataGridTextBoxColumn
    ColumStyle.MappingName = "CodProducto"
    ColumStyle.HeaderText = "CodProducto"
    ColumStyle.Width = 0
    CodMoldeStyle.GridColumnStyles.Add(ColumStyle)

    Dim ColumStyledESCRIPCION As New DataGridTextBoxColumn
    ColumStyledESCRIPCION.MappingName = "Descripcion"
    ColumStyledESCRIPCION.HeaderText = "Descripcion"
    ColumStyledESCRIPCION.Width = 0
    CodMoldeStyle.GridColumnStyles.Add(ColumStyledESCRIPCION)

    Dim ColumStyleESN As New DataGridTextBoxColumn
    ColumStyleESN.MappingName = "ESN"
    ColumStyleESN.HeaderText = "ESN"
    ColumStyleESN.Width = Width - 520
    CodMoldeStyle.GridColumnStyles.Add(ColumStyleESN)

    Dim ColumStyleCantidad As New DataGridTextBoxColumn
    ColumStyleCantidad.MappingName = "Cantidad"
    ColumStyleCantidad.HeaderText = "Cantidad"
    ColumStyleCantidad.Width = 55
    CodMoldeStyle.GridColumnStyles.Add(ColumStyleCantidad)

    CodMoldeStyle.SelectionBackColor = Color.PaleGreen

    dgDsn.ReadOnly = True
    dgDsn.TableStyles.Clear()
    dgDsn.TableStyles.Add(CodMoldeStyle)
  End Function

  Private Sub pbAgregarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarDsn.Click
    CargarDsn()
  End Sub

  Private Sub pbEliminarDsn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarDsn.Click
    EliminarESN()
  End Sub

  ''' <summary>
  ''' Acts only when a line is selected, which means Linea_6 is non-zero after a grid click. On Yes
  ''' it deletes that row, clears the edit markers and renumbers Lin from 1. On No it sets
  ''' EstadoDetalle6 to 2, so the line stays in edit mode.
  ''' </summary>
  Private Sub EliminarESN()
    If detDsn.Rows.Count = 0 Then
      TextBox21.Focus()
    ElseIf Linea_6 <> 0 Then
      Dim DialogConfirm As New frmMensaje
      DialogConfirm.lblMensaje.Text = "Desea eliminar el Detalle " & detDsn.Rows(Linea_6 - 1)("ESN") & " "
      DialogConfirm.ShowDialog()
      If DialogConfirm.DialogResult = Windows.Forms.DialogResult.Yes Then
        Dim reg As New DataSet()
        Dim Lin As Integer

        Lin = Linea_6 - 1

        ' A row in Added state is removed outright by Delete, so Rows.Count already shrinks before
        ' the renumbering loop.
        detDsn.Rows(Lin).Delete()

        EstadoDetalle6 = 0
        Linea_6 = 0

        Dim Fila, Tope As Integer
        Tope = detDsn.Rows.Count - 1
        For Fila = 0 To Tope
          detDsn.Rows(Fila)("Lin") = Fila + 1
        Next Fila

        ' When the last ESN goes, the grid is unbound and its styles cleared, and MakeStyleDSN
        ' then adds the style back.
        If detDsn.Rows.Count = 0 Then
          dgDsn.TableStyles.Clear()
          dgDsn.DataSource = Nothing
        End If
        MakeStyleDSN()
        TextBox21.Text = ""
        TextBox21.Focus()
      Else
        EstadoDetalle6 = 2
      End If
      DialogConfirm.Dispose()
    End If
  End Sub

  ''' <summary>
  ''' Disables header and line entry. HabilitarPaneles below also enables TextBox6 and the three
  ''' Mostrar buttons, which this method leaves untouched.
  ''' </summary>
  Private Sub DeshabilitarPaneles()
    TextBox2.Enabled = False
    TextBox3.Enabled = False
    Textbox4.Enabled = False
    Fecha1.Enabled = False
    TextBox7.Enabled = False
    TextBox9.Enabled = False
    TextBox10.Enabled = False
    TxtMoneda3.Enabled = False
    TxtMoneda4.Enabled = False
    TxtMoneda6.Enabled = False
    dgDetalle.Enabled = False
    Panel2.Enabled = False
  End Sub

  Private Sub HabilitarPaneles()
    TextBox3.Enabled = True
    Textbox4.Enabled = True
    TextBox6.Enabled = True
    Fecha1.Enabled = True
    TextBox2.Enabled = True
    TextBox7.Enabled = True
    TextBox9.Enabled = True
    TextBox10.Enabled = True
    TxtMoneda3.Enabled = True
    TxtMoneda4.Enabled = True
    TxtMoneda6.Enabled = True
    dgDetalle.Enabled = True
    Panel2.Enabled = True
    cmdMostrarTPY.Enabled = True
    CmdMostrarESN.Enabled = True
    cmdMostrarSimcard.Enabled = True
  End Sub



  ''' <summary>
  ''' Button5 and Button4 both hide the ESN panel Panel8, re-enable entry and return focus to
  ''' product entry at TextBox9.
  ''' </summary>
  Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
    HabilitarPaneles()
    Panel8.Visible = False
    TextBox9.Focus()
  End Sub

  Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
    HabilitarPaneles()
    Panel8.Visible = False
    TextBox9.Focus()
  End Sub

  ''' <summary>
  ''' The first column of the clicked row is Lin, so Linea_6 becomes the 1-based line used by the
  ''' edit and delete code. A click off the rows fails in the hit test or the cell read and is
  ''' caught.
  ''' </summary>
  Private Sub dgDsn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDsn.MouseUp
    Try
      Dim dg As DataGrid = CType(sender, DataGrid)
      Dim hti As DataGrid.HitTestInfo
      hti = dg.HitTest(e.X, e.Y)
      Linea_6 = dgDsn(hti.Row, 0)
      dgDsn.Select(hti.Row)

      CargarLineaDsn()
    Catch

    Finally

    End Try
  End Sub

  ''' <summary>
  ''' Copies the selected line back into TextBox21 and Panel8.Tag, then sets EstadoDetalle6 to 2, so
  ''' the next MakeDataseDsn overwrites that row instead of appending.
  ''' </summary>
  Private Sub CargarLineaDsn()
    Panel8.Tag = detDsn.Rows(Linea_6 - 1)("CodProducto")
    TextBox21.Tag = detDsn.Rows(Linea_6 - 1)("CodDsn")
    TextBox21.Text = detDsn.Rows(Linea_6 - 1)("ESN")
    TextBox21.Focus()

    EstadoDetalle6 = 2
  End Sub

  ''' <summary>
  ''' Button6 and Button3 close the SIM card panel Panel9 in the same way the ESN buttons close
  ''' Panel8.
  ''' </summary>
  Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
    HabilitarPaneles()
    Panel9.Visible = False
    TextBox9.Focus()
  End Sub

  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    HabilitarPaneles()
    Panel9.Visible = False
    Panel9.BringToFront()
    TextBox9.Focus()
  End Sub

  Private Sub pbEliminarSimcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarSimcard.Click
    EliminarSimCard()
  End Sub

  ''' <summary>
  ''' Mirrors EliminarESN for detSimcard, using Linea_7 and EstadoDetalle7, renumbering Lin and
  ''' restyling through MakeStyleSimcard.
  ''' </summary>
  Private Sub EliminarSimCard()
    If detSimcard.Rows.Count = 0 Then
      TextBox19.Focus()
    ElseIf Linea_7 <> 0 Then
      Dim DialogConfirm As New frmMensaje
      DialogConfirm.lblMensaje.Text = "Desea eliminar el Detalle " & detSimcard.Rows(Linea_7 - 1)("NUMSIMCARD") & " "
      DialogConfirm.ShowDialog()
      If DialogConfirm.DialogResult = Windows.Forms.DialogResult.Yes Then
        Dim reg As New DataSet()
        Dim Lin As Integer

        Lin = Linea_7 - 1

        detSimcard.Rows(Lin).Delete()

        EstadoDetalle7 = 0
        Linea_7 = 0

        Dim Fila, Tope As Integer
        Tope = detSimcard.Rows.Count - 1
        For Fila = 0 To Tope
          detSimcard.Rows(Fila)("Lin") = Fila + 1
        Next Fila

        If detSimcard.Rows.Count = 0 Then
          dgSimcard.TableStyles.Clear()
          dgSimcard.DataSource = Nothing
        End If
        MakeStyleSimcard()
        TextBox19.Text = ""
        TextBox19.Focus()
      Else
        EstadoDetalle7 = 2
      End If
      DialogConfirm.Dispose()
    End If
  End Sub

  ''' <summary>
  ''' Has the same layout as the ESN table plus NumTelefono. Its table name "SimCard" is what a grid
  ''' style's MappingName must match.
  ''' </summary>
  Private Function MakeTableSimcard()
    detSimcard = New DataTable("SimCard")

    Dim Lin As New DataColumn("Lin", GetType(Int64))
    Dim CodSimcard As New DataColumn("CodSimcard", GetType(String))
    Dim CodProducto As New DataColumn("CodProducto", GetType(String))
    Dim Descripcion As New DataColumn("Descripcion", GetType(String))
    Dim NUMSIMCARD As New DataColumn("NUMSIMCARD", GetType(String))
    Dim Cantidad As New DataColumn("Cantidad", GetType(String))
    Dim NumTelefono As New DataColumn("NumTelefono", GetType(String))

    detSimcard.Columns.Add(Lin)
    detSimcard.Columns.Add(CodSimcard)
    detSimcard.Columns.Add(CodProducto)
    detSimcard.Columns.Add(Descripcion)
    detSimcard.Columns.Add(NUMSIMCARD)
    detSimcard.Columns.Add(Cantidad)
    detSimcard.Columns.Add(NumTelefono)


  End Function
End Class
