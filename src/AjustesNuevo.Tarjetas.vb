' Manages the card-range detail grid of the adjustment form and a few related inputs.
' GenerarTarjetas adds or overwrites a row of detTarjetas from the range typed in TextBox5 and
' TextBox20, and EliminarTpy deletes one. Both rely on the shared fields Linea_8 (1-based selected
' row) and EstadoDetalle8 (2 means edit); the form sets these elsewhere and these two methods
' reset them. Keyboard handlers show and hide Panel3, Panel8 and Panel9 around DeshabilitarPaneles
' and HabilitarPaneles. Fecha3_Validated checks an expiry date against branch stock before
' CargarLote fills the lot. Button1 picks an Excel file and reconciles detAjustes quantities with
' the rows in detDsn.
Imports System.Data.SqlClient
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form
#Region "Metodos de la Clase"
#Region "Carga de Detalle -Tarjetas-"
    ''' <summary>
    ''' Returns True once the row is written and the grid's current cell moved to the last row, or
    ''' False after showing any exception. A row already appended before a failure stays in
    ''' detTarjetas.
    ''' </summary>
    Private Function GenerarTarjetas() As Boolean
        Try
            ' The table is only built while it has no rows, so calling this repeatedly keeps the
            ' existing rows.
            If detTarjetas.Rows.Count = 0 Then
                MakeTableTarjeta()
            End If
            Dim ultimaFila As Integer
            Dim Numero As String = ""
            Dim NuevaLinea As Integer
            Dim TarjetaD As Long
            Dim TarjetaH As Long
            ' Val drops leading zeros, so the numbers are padded back below to the width typed in
            ' TextBox5.
            TarjetaD = Val(TextBox5.Text.Trim)
            TarjetaH = Val(TextBox20.Text.Trim)
            ' In edit mode the row at index Linea_8 - 1 is overwritten in place, and Linea_8 and
            ' EstadoDetalle8 are then cleared so the next call adds a new row again.
            If EstadoDetalle8 = 2 Then 'Modificacion
                Numero = ""
                ' Pads with zeros up to TextBox5's length. For example, "0012345" gives TarjetaD
                ' 12345 (5 digits), Diferencia 2, and DesdeCodigo "0012345". If the number is
                ' already as long as the text, nothing is added.
                If CStr(TarjetaD).Trim.Length <> TextBox5.Text.Trim.Length Then
                    Dim Diferencia As Integer = TextBox5.Text.Trim.Length - CStr(TarjetaD).Trim.Length
                    For i As Long = 1 To Diferencia
                        Numero += "0"
                    Next
                End If
                Numero = Numero.Trim + CStr(TarjetaD).Trim
                detTarjetas.Rows(Linea_8 - 1).Item("CodProducto") = TextBox9.Tag
                detTarjetas.Rows(Linea_8 - 1).Item("NumTpy") = TextBox5.Text
                ' The range is inclusive, so 100 to 149 gives a Cantidad of 50.
                detTarjetas.Rows(Linea_8 - 1).Item("Cantidad") = CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1
                detTarjetas.Rows(Linea_8 - 1).Item("CantidadTotal") = CantidadAux
                detTarjetas.Rows(Linea_8 - 1).Item("DesdeCodigo") = Numero.Trim
                Numero = ""
                ' HastaCodigo is also padded to TextBox5's length, not TextBox20's. If TarjetaH
                ' has more digits, Diferencia is negative, the loop does not run, and the number
                ' is left unpadded.
                If CStr(TarjetaH).Trim.Length <> TextBox5.Text.Trim.Length Then
                    Dim Diferencia As Integer = TextBox5.Text.Trim.Length - CStr(TarjetaH).Trim.Length
                    For i As Long = 1 To Diferencia
                        Numero += "0"
                    Next
                End If
                Numero = Numero.Trim + CStr(TarjetaH).Trim
                detTarjetas.Rows(Linea_8 - 1).Item("HastaCodigo") = Numero.Trim
                detTarjetas.Rows(Linea_8 - 1).Item("CuatroPrimero") = TextBox5.Text.Trim
                detTarjetas.Rows(Linea_8 - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjetas.Rows(Linea_8 - 1).Item("Anteriores") = 1
                detTarjetas.Rows(Linea_8 - 1).Item("Despues") = 1
                Linea_8 = 0
                EstadoDetalle8 = 0
            Else 'Se ingresa uno nuevo
                ' Lin is 1-based and set to the row count plus one. The new row is then addressed
                ' as NuevaLinea - 1, which assumes Lin matches the row's position in Rows.
                NuevaLinea = detTarjetas.Rows.Count + 1
                Numero = ""
                Dim NuevaFila As DataRow
                NuevaFila = detTarjetas.NewRow()
                NuevaFila("Lin") = NuevaLinea
                detTarjetas.Rows.Add(NuevaFila)
                detTarjetas.Rows(NuevaLinea - 1).Item("CodProducto") = TextBox9.Tag
                If CStr(TarjetaD).Trim.Length <> TextBox5.Text.Trim.Length Then
                    Dim Diferencia As Integer = TextBox5.Text.Trim.Length - CStr(TarjetaD).Trim.Length
                    For i As Long = 1 To Diferencia
                        Numero += "0"
                    Next
                End If
                Numero = Numero.Trim + CStr(TarjetaD).Trim
                detTarjetas.Rows(NuevaLinea - 1).Item("NumTpy") = TextBox5.Text.Trim
                detTarjetas.Rows(NuevaLinea - 1).Item("Cantidad") = CDec(Val(TextBox20.Text.Trim) - Val(TextBox5.Text.Trim)) + 1
                detTarjetas.Rows(NuevaLinea - 1).Item("CantidadTotal") = CantidadAux
                detTarjetas.Rows(NuevaLinea - 1).Item("DesdeCodigo") = Numero.Trim
                Numero = ""
                If CStr(TarjetaH).Trim.Length <> TextBox5.Text.Trim.Length Then
                    Dim Diferencia As Integer = TextBox5.Text.Trim.Length - CStr(TarjetaH).Trim.Length
                    For i As Long = 1 To Diferencia
                        Numero += "0"
                    Next
                End If
                Numero = Numero.Trim + CStr(TarjetaH).Trim
                detTarjetas.Rows(NuevaLinea - 1).Item("HastaCodigo") = Numero.Trim
                detTarjetas.Rows(NuevaLinea - 1).Item("CuatroPrimero") = TextBox5.Text.Trim
                detTarjetas.Rows(NuevaLinea - 1).Item("CuatroUltimo") = TextBox20.Text.Trim
                detTarjetas.Rows(NuevaLinea - 1).Item("Anteriores") = 1
                detTarjetas.Rows(NuevaLinea - 1).Item("Despues") = 1
            End If
            ' Rebinding after every change refreshes the grid, and column 0 of the last row
            ' becomes the current cell.
            dgTarjeta.DataSource = detTarjetas
            MakeStyleTarjeta()
            ultimaFila = detTarjetas.Rows.Count - 1
            Dim CeldaD As DataGridCell
            Dim Column As Integer
            Column = 0
            CeldaD = New DataGridCell(ultimaFila, Column)
            Me.dgTarjeta.CurrentCell = CeldaD
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Private Sub pbAgregarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAgregarTpy.Click
        CargarTpy()
    End Sub

    Private Sub pbEliminarTpy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbEliminarTpy.Click
        EliminarTpy()
    End Sub
    ''' <summary>
    ''' Does nothing until a row is selected, because Linea_8 = 0 converts to False in the If test
    ''' below. An empty table only returns focus to TextBox5.
    ''' </summary>
    Private Sub EliminarTpy()
        If detTarjetas.Rows.Count = 0 Then
            TextBox5.Focus() : Exit Sub
        End If
        If Linea_8 Then
            Dim msg As New frmMensaje
            msg.lblMensaje.Text = "Desea eliminar el Detalle " & detTarjetas.Rows(Linea_8 - 1).Item("NUMTPY") & " "
            msg.ShowDialog()
            ' After a confirmed delete, the remaining rows are renumbered so each Lin equals its
            ' position plus one, which GenerarTarjetas relies on.
            If msg.DialogResult = DialogResult.Yes Then
                Dim i As Integer
                i = Linea_8 - 1
                detTarjetas.Rows(i).Delete()
                EstadoDetalle8 = 0
                Linea_8 = 0
                Dim k As Integer = 0
                'Re-Enumerar
                For i = k To detTarjetas.Rows.Count - 1
                    detTarjetas.Rows(i).Item("Lin") = i + 1
                Next
                ' With no rows left, the table styles and binding are removed so the grid shows
                ' nothing.
                If detTarjetas.Rows.Count = 0 Then
                    dgTarjeta.TableStyles.Clear()
                    dgTarjeta.DataSource = Nothing
                End If
                MakeStyleTarjeta()
                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Focus()
            Else
                EstadoDetalle8 = 2
            End If
            msg.Dispose()
        End If
    End Sub
#End Region
#Region "Mostrar Paneles Ajustes"
    ''' <summary>
    ''' Same effect as pressing F2 in Ajustes_KeyDown.
    ''' </summary>
    Private Sub cmdMostrarTPY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrarTPY.Click
        DeshabilitarPaneles()
        Panel3.Visible = True
        Panel3.BringToFront()
        cmdSalirRango.Focus()
    End Sub
    Private Sub cmdSalirRango_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalirRango.Click
        HabilitarPaneles()
        Panel3.Visible = False
        TextBox9.Focus()
    End Sub
#End Region
#Region "Controlar Vencimiento de Fecha"
    ''' <summary>
    ''' "  /  /    " is the text of an empty date mask, so the check runs only when both dates are
    ''' filled. It shows how many days separate now from Fecha2 as one of four messages.
    ''' </summary>
    Sub Controlar_vencimiento()
        If Not (Fecha2.Text = "  /  /    ") And Not (Fecha1.Text = "  /  /    ") Then
            Dim cant As Integer
            Dim mFechaVenc As Date
            If Fecha2.Text = "" Then
                Exit Sub
            Else
                mFechaVenc = Fecha2.Text
            End If
            Dim mFechaVenta As Date = CType(Fecha1.Text, Date)
            ' Date.Now includes the time of day, and DateDiff counts days from this moment to the
            ' expiry date.
            Dim mFechaMov As Date = Date.Now
            cant = DateDiff(DateInterval.Day, mFechaMov, mFechaVenc)
            If cant > 1 Then Mensaje("faltan " & cant & " días para el vencimiento", WinPopup1)
            If cant = 1 Then Mensaje("Mañana es la fecha de vencimiento", WinPopup1)
            If cant = 0 Then Mensaje("La fecha de vencimiento es hoy", WinPopup1)
            If cant < 0 Then Mensaje("Pasarón " & -cant & " días del vencimiento", WinPopup1)
        End If
    End Sub
#End Region
#Region "Control de Ventas Tpy"
    ''' <summary>
    ''' Returns "0" on success and a message string otherwise. If TextBox9.Tag is 0, Exit Function
    ''' leaves the String result as Nothing.
    ''' </summary>
    Private Function CargarTarjetasValidadas(ByVal codigo As Long, ByVal desde As String, ByVal hasta As String, ByVal cantotal As Long, ByVal sucursal As Long) As String
        If TextBox9.Tag = 0 Then Exit Function
        If detTarjetas.Rows.Count = 0 Then
            MakeTableTarjeta()
        End If
        dr = sentAjustes.CargarTarjetasValidadas(codigo, desde.Trim, hasta.Trim, sucursal)
        If Not dr.HasRows Then
            dr.Close()
            Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
        Else
            Try
                ' Only the last row's CANTIDAD remains in contador. A 0 there is reported the same
                ' way as no rows at all.
                While dr.Read
                    contador = dr("CANTIDAD")
                End While
                If contador = 0 Then Return "No existen Números de TPY´S en el rango ingresado....Verifique!!!"
            Catch ex As Exception
                Return "Ha ocurrido un error durante la Venta de Tpy´s"
            Finally
                dr.Close()
            End Try
            MakeStyleTarjeta()
            If detTarjetas.Rows.Count > 0 Then
                dgTarjeta.DataSource = detTarjetas
                Dim ultimaFila As Integer
                Dim CeldaD As DataGridCell
                Dim Column As Integer
                Column = 0
                ultimaFila = detTarjetas.Rows.Count - 1
                CeldaD = New DataGridCell(ultimaFila, Column)
            Else
                dgTarjeta.DataSource = Nothing
            End If
            Return "0"
        End If
    End Function
#End Region
#End Region

#Region "Keys Ajuste"
    ''' <summary>
    ''' Form-level shortcuts. Ctrl+Alt+C launches calc.exe. F2, F3 and F4 open Panel3, Panel8 and
    ''' Panel9 after disabling the other panels.
    ''' </summary>
    Private Sub Ajustes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = True And e.Alt = True And e.KeyCode = Keys.C Then
            Dim calc As New Process
            calc.StartInfo.FileName = "calc.exe"
            calc.StartInfo.Arguments = "  "
            calc.Start()
            calc.Dispose()
        End If
        If e.KeyCode = Keys.F2 Then
            DeshabilitarPaneles()
            Panel3.Visible = True
            Panel3.BringToFront()
            cmdSalirRango.Focus()
        End If
        If e.KeyCode = Keys.F3 Then
            DeshabilitarPaneles()
            Panel8.Visible = True
            Panel8.BringToFront()
            TextBox21.Enabled = False
            Button4.Focus()
        End If
        If e.KeyCode = Keys.F4 Then
            DeshabilitarPaneles()
            Panel9.Visible = True
            Panel9.BringToFront()
            TextBox19.Enabled = False
            Button6.Focus()
        End If

        ' Escape closes only the first visible panel, checked in the order Panel1, Panel8, Panel9,
        ' Panel3, and re-enables the rest.
        If e.KeyCode = Keys.Escape Then

            If Panel1.Visible = True Then 'Búsqueda rapida producto
                Panel1.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If
            If Panel8.Visible = True Then
                Panel8.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If
            If Panel9.Visible = True Then
                Panel9.Visible = False
                HabilitarPaneles()
                Exit Sub
            End If
            If Panel3.Visible = True Then
                Panel3.Visible = False
                HabilitarPaneles()
            End If
        End If
    End Sub
#End Region
    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox45.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves on to the lot box. When Fecha3 is read-only, every key is swallowed so the date
    ''' cannot be typed.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        If key = 13 Then
            TextBox45.Focus()
        End If
        If Fecha3.ReadOnly = True Then e.Handled = True
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Fecha3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.TextChanged

    End Sub

    Private Sub Fecha3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        ' And binds tighter than Or, so the date is demanded only when Fecha3 is editable and is
        ' either empty or not exactly 10 characters. A read-only Fecha3 is cleared and skipped.
        If Fecha3.ReadOnly = False And Fecha3.Text = "  /  /    " Or Fecha3.ReadOnly = False And Not Fecha3.TextLength = 10 Then
            Mensaje("Debe cargar una Fecha de Vencimiento!!", WinPopup1)

            Fecha3.Focus()
            Exit Sub
        Else
            If Fecha3.ReadOnly = True Then Fecha3.Text = "" : Exit Sub
        End If
        If Not Fecha3.Text = "  /  /    " Then
            ' VB converts the built "01/month/year" string to a Date, so the expiry date must fall
            ' after the first day of the current month to pass.
            Dim FecVenc As Date = Fecha3.Text
            If FecVenc > ("01/" & Today.Month & "/" & Today.Year) Then
            Else
                MsgBox("La fecha de Vencimiento es menor o igual a la fecha de hoy!!")
                Fecha3.Focus()
                Exit Sub
            End If

            ' Substring(3, 7) on "dd/MM/yyyy" takes "MM/yyyy", and SQL SUBSTRING(...,4,7) on style
            ' 103 yields the same part. LIKE '%MM/yyyy' therefore matches any day of that month,
            ' limited to rows with stock above zero for this product and branch.
            Dim fechas As String = funcion.ExecuteScalar("SELECT TOP 1 SUBSTRING(CONVERT(VARCHAR(10),FECHAVCTO,103),4,7) AS FECHAVCTO, * FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox2.Tag & " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Fecha3.Text.Substring(3, 7).Replace("'", "''") & "' AND CANTIDAD > 0")
            ' Only month and year are compared. When no stocked row exists, the lookup does not
            ' return the typed month, so the stock message appears and CargarLote is not called.
            If Not Fecha3.Text.Substring(3, 7) = fechas Then
                Mensaje("El Producto con la Fecha de vencimiento cargado no tiene Stock en esta Sucursal!", WinPopup1)
                Exit Sub
            Else
                CargarLote()
            End If
        End If
    End Sub

    Private Sub TextBox45_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox45.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha3.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves focus on to TxtMoneda3, like the Down arrow in TextBox45_KeyDown.
    ''' </summary>
    Private Sub TextBox45_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox45.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        If key = 13 Then
            TxtMoneda3.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox45_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox45.TextChanged

    End Sub

    Private Sub TextBox45_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox45.Validated

    End Sub
    ''' <summary>
    ''' Needs Fecha3 to hold at least 10 characters, which Fecha3_Validated ensures before calling
    ''' it. ISNULL turns a missing LOTE into an empty string, and the first matching row's lot goes
    ''' into TextBox45.
    ''' </summary>
    Sub CargarLote()
        Dim str As String = funcion.ExecuteScalar("SELECT ISNULL(LOTE,'') AS LOTE FROM PRODUCTOSUCURSALVENCIMIENTO WHERE CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox2.Tag & " AND CONVERT(VARCHAR(10),FECHAVCTO,103) LIKE '%" & Fecha3.Text.Substring(3, 7).Replace("'", "''") & "' AND CANTIDAD > 0 ")
        TextBox45.Text = str
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    ''' <summary>
    ''' After the user picks a file, its "Hoja1" sheet is read. Then every detAjustes row whose
    ''' CodLinea equals ESN has its Cantidad set to the number of detDsn rows with the same
    ''' CodProducto.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Not SeleccionarDirectorio() Then Exit Sub
        LeerArchivoT()
        Dim j As Long = 0
        If detAjustes.Rows.Count = 0 Then j = 1
        ' j stays 0 while a rescan is needed. A row deleted for having no matching detDsn entries
        ' changes the indexes, so Exit For starts the scan again from row 0. Reaching the last
        ' index or emptying the table sets j to 1.
        Do While j = 0
            Dim i As Long
            For i = 0 To detAjustes.Rows.Count - 1
                If detAjustes.Rows(i).Item("CodLinea") = ESN Then
                    detDsn.DefaultView.RowFilter = " CodProducto = " & detAjustes.Rows(i).Item("CodProducto")
                    ' For example, a Cantidad of 5 with 3 matching detDsn rows becomes 3. Linea is
                    ' set to that row's Lin whenever the counts differ, and it is used by
                    ' EliminarDetalleSinSerie when the count is 0.
                    If detDsn.DefaultView.Count <> detAjustes.Rows(i).Item("Cantidad") Then
                        Mensaje("Se ajusta la cantidad del producto segun los ESN ingresados como validos...", WinPopup1)
                        detAjustes.Rows(i).Item("Cantidad") = detDsn.DefaultView.Count
                        Linea = detAjustes.Rows(i).Item("Lin")
                        If detDsn.DefaultView.Count = 0 Then
                            EliminarDetalleSinSerie()
                            detDsn.DefaultView.RowFilter = ""
                            j = 0
                            If detAjustes.Rows.Count = 0 Then j = 1
                            Exit For
                        End If
                    End If
                    ' The filter is cleared before the next row so each product's count starts
                    ' from the full detDsn view.
                    detDsn.DefaultView.RowFilter = ""
                    dgDetalle.Select(i)
                End If
                If i = detAjustes.Rows.Count - 1 Then j = 1
            Next
        Loop
    End Sub
    Private Sub LeerOtroT()
        Leerotro(directorio)
    End Sub
    ''' <summary>
    ''' Stores the chosen path in directorio and returns True only on OK. The dialog is disposed on
    ''' both branches.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean
        Archivos = New OpenFileDialog()
        Archivos.Title = "Seleccione el Archivo de origen...."
        Archivos.Filter = "Todos los Archivos de Microsoft Excel(*.xls)|*.xls|(*.xlsx)|*.xlsx"
        Dim result As DialogResult = Archivos.ShowDialog()
        If result = DialogResult.OK Then
            directorio = Archivos.FileName
            Archivos.Dispose()
            MDI.Refresh()
            Return True
        Else
            Archivos.Dispose()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Opens the workbook through late-bound Excel automation with alerts off, selects each
    ''' worksheet in turn and quits. No cell values are taken here.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)
        Me.Refresh()
        Dim objExcel As Object 'crea el objeto
        Dim objL As Object 'firma la variable del objeto
        Dim j As Integer
        On Error GoTo ManejoError
        objExcel = CreateObject("Excel.Application") ' instancia el objeto
        With objExcel
            .DisplayAlerts = False ' Desactiva los mensajes y preguntas de exccel.
            .Workbooks.Open(PathLibro)
            For j = 1 To .Worksheets.Count
                objL = .Sheets(j)
                objL.Select()
            Next
        End With
        objExcel.Quit()
        objL = Nothing
        objExcel = Nothing
        Exit Sub
ManejoError:
        MsgBox(Err.Description)
        ' Resume Next lets the cleanup continue even if Quit fails, for example when CreateObject
        ' never assigned objExcel.
        On Error Resume Next
        objExcel.Quit()
        objL = Nothing
        objExcel = Nothing
    End Sub
    ''' <summary>
    ''' Reads the file stored in directorio by SeleccionarDirectorio, using the sheet name "Hoja1".
    ''' </summary>
    Private Sub LeerArchivoT()
        LeerArchivo(directorio, "Hoja1", "")
    End Sub
End Class
