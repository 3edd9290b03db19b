' Builds a stock valuation report from the filter ranges and options on this form. It either shows
' the report in a VerInformes viewer or writes its detail rows to an Excel workbook.
' infStockValorizado turns the option controls into flags, chooses a report class and query from
' the checked FlatRadioButton, and hands the label texts to informe as filters. The Excel path
' goes cmdExcel_Click, then InformeExcel, then CreaObjetoExcel, and keeps the fetched DataSet in
' ds. Each range text box has key handlers that filter typed characters, move focus up or down,
' and open a lookup on '*'; Validated handlers fill the matching label that the report calls later
' read.
Option Strict Off
Option Explicit On
Partial Public Class StockValorizado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed unchanged, in the same position, to every informe query in this file; nothing here
    ''' assigns it.
    ''' </summary>
    Private canDecimales As Integer
    ''' <summary>
    ''' Holds the DataSet from the last Excel export; it stays on the form after InformeExcel
    ''' returns, with the sort that CreaObjetoExcel sets on its Detail view.
    ''' </summary>
    Private ds As DataSet

    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatCheckBox1 As vbWindowsUI.FlatCheckBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents FlatCheckBox2 As vbWindowsUI.FlatCheckBox
    Friend WithEvents FlatCheckBox3 As vbWindowsUI.FlatCheckBox
    Friend WithEvents CheckBox4 As vbWindowsUI.FlatCheckBox
    Friend WithEvents FlatRadioButton3 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton1 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton2 As vbWindowsUI.FlatRadioButton
    Friend WithEvents FlatRadioButton4 As vbWindowsUI.FlatRadioButton
    ''' <summary>
    ''' The only source of the export path; if the dialog is cancelled, InformeExcel stops before
    ''' querying.
    ''' </summary>
    Friend WithEvents dlExportar As System.Windows.Forms.SaveFileDialog

#Region "Informe"
    ''' <summary>
    ''' Chooses the report class and query from the FlatRadioButtons. 4 uses
    ''' InfStockValorizadoConOpcionesAnterior with report infStockValorizado and last argument 2. 1
    ''' uses InfStockValorizadoConOpciones with infStockValorizadoCuentaContable and 1, 2 uses
    ''' infStockValorizadoSucursal with 2, and 3 uses infStockValorizadoGrupo with 3. Every query
    ''' also takes condicion and condicionSucursal as they stand when this runs.
    ''' </summary>
    Private Sub infStockValorizado()
        Dim conStock As Byte
        Dim tipoFecha As Byte
        Dim stockConCero As Boolean

        If FlatCheckBox1.Checked = True Then
            conStock = 1
        Else
            conStock = 0
        End If

        If RadioButton1.Checked = True Then
            tipoFecha = 0
        Else
            tipoFecha = 1
        End If

        ' stockConCero follows RadioButton3 in the same way as esc in InformeExcel, so the viewer
        ' and the Excel export apply the same setting.
        If RadioButton3.Checked = True Then
            stockConCero = True
        Else
            stockConCero = False
        End If

        ' A fresh viewer form is created on every call, so each report opens in its own window.
        Ver = New VerInformes

        ' FlatRadioButton4 is tested first, so when it is checked the other three radio buttons
        ' are ignored.
        If FlatRadioButton4.Checked = True Then

            reporte = New Reportes.infStockValorizado
            ' Arguments are positional, so their order must match the query's parameters. This
            ' call omits Label131.Text and Label121.Text, the labels filled by the TextBox13 and
            ' TextBox12 lookups, so it has two fewer leading filters than the calls in the Else
            ' branch.
            reporte.SetDataSource(informe.InfStockValorizadoConOpcionesAnterior(Fecha1.FechaCadena, Label18.Text,
                                                                    Label20.Text, Label30.Text,
                                                                    Label31.Text, Label6.Text, Label8.Text, Label10.Text,
                                                                    Label12.Text, Label14.Text, Label16.Text,
                                                                    Label2.Text, Label4.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, _
                                                                    canDecimales, _
                                                                    stockConCero, FlatCheckBox2.Checked, TxtMoneda1.Text, _
                                                                    Principal.PRODUCTO1, Principal.PRODUCTO2, Principal.PRODUCTO3, _
                                                                    condicion, condicionSucursal, "", FlatCheckBox3.Checked, CheckBox4.Checked, 2))

            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        Else
            ' If none of FlatRadioButton1, 2 or 3 is checked, no report is built in this branch,
            ' and the viewer below gets whatever reporte already holds.
            If FlatRadioButton1.Checked = True Then
                reporte = New Reportes.infStockValorizadoCuentaContable
                ' This call and the two after it differ only in the report class and the final
                ' argument (1, 2 or 3); the filter list is identical.
                reporte.SetDataSource(informe.InfStockValorizadoConOpciones(Fecha1.FechaCadena, Label18.Text,
                                                                        Label20.Text, Label131.Text, Label121.Text, Label30.Text,
                                                                        Label31.Text, Label6.Text, Label8.Text, Label10.Text,
                                                                        Label12.Text, Label14.Text, Label16.Text, Label2.Text,
                                                                        Label4.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, _
                                                                        canDecimales, _
                                                                        stockConCero, FlatCheckBox2.Checked, TxtMoneda1.Text, _
                                                                        Principal.PRODUCTO1, Principal.PRODUCTO2, Principal.PRODUCTO3, _
                                                                        condicion, condicionSucursal, "", FlatCheckBox3.Checked, CheckBox4.Checked, 1))
            ElseIf FlatRadioButton2.Checked = True Then
                reporte = New Reportes.infStockValorizadoSucursal
                reporte.SetDataSource(informe.InfStockValorizadoConOpciones(Fecha1.FechaCadena, Label18.Text,
                                                                        Label20.Text, Label131.Text, Label121.Text, Label30.Text,
                                                                        Label31.Text, Label6.Text, Label8.Text, Label10.Text,
                                                                        Label12.Text, Label14.Text, Label16.Text, Label2.Text,
                                                                        Label4.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, _
                                                                        canDecimales, _
                                                                        stockConCero, FlatCheckBox2.Checked, TxtMoneda1.Text, _
                                                                        Principal.PRODUCTO1, Principal.PRODUCTO2, Principal.PRODUCTO3, _
                                                                        condicion, condicionSucursal, "", FlatCheckBox3.Checked, CheckBox4.Checked, 2))
            ElseIf FlatRadioButton3.Checked = True Then
                reporte = New Reportes.infStockValorizadoGrupo
                reporte.SetDataSource(informe.InfStockValorizadoConOpciones(Fecha1.FechaCadena, Label18.Text,
                                                                        Label20.Text, Label131.Text, Label121.Text, Label30.Text,
                                                                        Label31.Text, Label6.Text, Label8.Text, Label10.Text,
                                                                        Label12.Text, Label14.Text, Label16.Text, Label2.Text,
                                                                        Label4.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, _
                                                                        canDecimales, _
                                                                        stockConCero, FlatCheckBox2.Checked, TxtMoneda1.Text, _
                                                                        Principal.PRODUCTO1, Principal.PRODUCTO2, Principal.PRODUCTO3, _
                                                                        condicion, condicionSucursal, "", FlatCheckBox3.Checked, CheckBox4.Checked, 3))
            End If

            ' Viewer setup shared by the three Else cases. The group tree is hidden, and the form
            ' is shown maximized and without blocking.
            Ver.MyCrystalReportViewer1.DisplayGroupTree = False
            Ver.MyCrystalReportViewer1.ReportSource = reporte
            Ver.WindowState = FormWindowState.Maximized
            Ver.Show()
        End If

    End Sub
#End Region

    ''' <summary>
    ''' ArmarCondicion runs before InformeExcel, so condicion and condicionSucursal are prepared by
    ''' the time the query reads them.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        ArmarCondicion()
        InformeExcel()
    End Sub

#Region "Informe Excel"
    ''' <summary>
    ''' Asks for a target file, runs the same query as the cuenta contable report, stores the result
    ''' in ds, and passes it to CreaObjetoExcel.
    ''' </summary>
    Private Sub InformeExcel()
        Dim fileName As String = ""

        Dim esc As Boolean
        If (dlExportar.ShowDialog() = DialogResult.OK) Then
            fileName = dlExportar.FileName
        End If

        ' Covers both a cancelled dialog and an OK with no name, since fileName starts as "" and
        ' only changes on OK.
        If (fileName = "") Then
            Mensaje("No ha Seleccionado directorio para exportar", Nothing)
            Exit Sub
        End If

        If RadioButton3.Checked = True Then
            esc = True
        Else
            esc = False
        End If

        ' The final argument is always 1 here, so the export uses the cuenta contable query
        ' whichever FlatRadioButton is checked. esc carries the RadioButton3 setting in the
        ' stockConCero position.
        Me.ds = informe.InfStockValorizadoConOpciones(Fecha1.FechaCadena, Label18.Text,
                                                                    Label20.Text, Label131.Text, Label121.Text, Label30.Text,
                                                                    Label31.Text, Label6.Text, Label8.Text, Label10.Text,
                                                                    Label12.Text, Label14.Text, Label16.Text, Label2.Text,
                                                                    Label4.Text, Label21.Text, TxtMoneda1.Text, TextBox19.Tag, _
                                                                    canDecimales, _
                                                                    esc, FlatCheckBox2.Checked, TxtMoneda1.Text, _
                                                                    Principal.PRODUCTO1, Principal.PRODUCTO2, Principal.PRODUCTO3, _
                                                                    condicion, condicionSucursal, "", FlatCheckBox3.Checked, CheckBox4.Checked, 1)

        ' Passes the field ds, so the sort applied inside CreaObjetoExcel stays on this form's
        ' DataSet.
        CreaObjetoExcel(ds, fileName)

    End Sub


    ''' <summary>
    ''' Starts Excel through late-bound COM, fills the first sheet, shows Excel and saves to
    ''' fileName. Row 1 holds ten fixed headers and data starts at row 2, so a Detail view of 3 rows
    ''' fills rows 2 to 4. Cantidad, Costo and Total come from Numero1, Numero4 and Numero2 in that
    ''' order, not in numeric suffix order.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim objWorkBookExcel As Excel.Application = CreateObject("Excel.Application")
        Dim wb As Excel.Workbook = objWorkBookExcel.Workbooks.Add
        Dim sheet As Excel.Worksheet = wb.Worksheets(1)
        Dim i As Long
        Dim iRow As Long
        iRow = 1
        sheet.Cells(iRow, 1) = "Deposito Nº"
        sheet.Cells(iRow, 2) = "Nombre Deposito"
        sheet.Cells(iRow, 3) = "Sucursal"
        sheet.Cells(iRow, 4) = "Articulo"
        sheet.Cells(iRow, 5) = "Familia"
        sheet.Cells(iRow, 6) = "Linea"
        sheet.Cells(iRow, 7) = "Rubro"
        sheet.Cells(iRow, 8) = "Cantidad"
        sheet.Cells(iRow, 9) = "Costo"
        sheet.Cells(iRow, 10) = "Total"

        ' Sorting the DefaultView orders rows by campo15, then campo12, then campo7, which are the
        ' Sucursal, Deposito Nº and Articulo columns. The loop reads through this view, so the
        ' sheet follows that order.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo15,campo12,campo7"
        ' The loop looks up "detalle" while the sort uses "Detalle"; DataSet table lookup ignores
        ' case when only one table matches, so both reach the same table.
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            iRow = iRow + 1
            sheet.Cells(iRow, 1) = dsEx.Tables("detalle").DefaultView(i).Item("Campo12")
            sheet.Cells(iRow, 2) = dsEx.Tables("detalle").DefaultView(i).Item("Campo13")
            sheet.Cells(iRow, 3) = dsEx.Tables("detalle").DefaultView(i).Item("Campo15")
            sheet.Cells(iRow, 4) = dsEx.Tables("detalle").DefaultView(i).Item("Campo7")
            sheet.Cells(iRow, 5) = dsEx.Tables("detalle").DefaultView(i).Item("Campo4")
            sheet.Cells(iRow, 6) = dsEx.Tables("detalle").DefaultView(i).Item("campo5")
            sheet.Cells(iRow, 7) = dsEx.Tables("detalle").DefaultView(i).Item("campo6")
            sheet.Cells(iRow, 8) = dsEx.Tables("detalle").DefaultView(i).Item("Numero1")
            sheet.Cells(iRow, 9) = dsEx.Tables("detalle").DefaultView(i).Item("Numero4")
            sheet.Cells(iRow, 10) = dsEx.Tables("detalle").DefaultView(i).Item("Numero2")
        Next
        ' Excel is made visible before saving, and the workbook stays open for the user
        ' afterwards.
        sheet.Application.Visible = True
        ' Saves to the exact path from dlExportar; Excel itself decides the file format from that
        ' name.
        sheet.SaveAs(fileName)
    End Sub


#End Region


    ''' <summary>
    ''' Runs when TextBox13 loses focus after validation. descripcion_rango looks the entered number
    ''' up in PROVEEDOR and fills Label131, which infStockValorizado and InformeExcel pass as a
    ''' filter. The returned text is then shown through Mensaje.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Dim Mens As String
        Mens = funcion.descripcion_rango(TextBox13, Label131, _
        "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo)
        Mensaje(Mens, Nothing)
    End Sub

    ''' <summary>
    ''' Same lookup as TextBox13, filling Label121, the other supplier label passed to the report
    ''' queries.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Dim Mens As String
        Mens = funcion.descripcion_rango(TextBox12, Label121, _
            "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo)
        Mensaje(Mens, Nothing)
    End Sub

    ''' <summary>
    ''' Arrow keys walk the fields in the order TextBox4, TextBox13, TextBox12, TextBox5. e.Handled
    ''' stops the key from also acting inside the box.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' A character not found in StringCadena sets KeyAscii to 0 and is dropped. Enter (13) moves
    ''' focus to TextBox12, and '*' (42) opens the PROVEEDOR lookup instead of being typed.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox12.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("PROVEEDOR", _
                        "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", _
                        "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
                ' Buscar_Tabla's result is read right after the call from Campo_clave_tablas,
                ' Campo_numero_tablas and Campo_descripcion_tablas. The box and Label131 change
                ' only when the key is not "0".
                If Not Campo_clave_tablas = "0" Then
                    TextBox13.Tag = Campo_clave_tablas
                    TextBox13.Text = Campo_numero_tablas
                    Label131.Text = Campo_descripcion_tablas
                End If
                ' Clearing KeyAscii after the lookup keeps the '*' out of the text box.
                KeyAscii = 0
            End If
        End If
        ' Any key reduced to 0 above is swallowed here; this covers both a filtered character and
        ' the '*' lookup.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filtering and '*' lookup as TextBox13, but Enter moves to TextBox5 and the result fills
    ''' TextBox12 and Label121.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox5.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("PROVEEDOR", _
                             "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", _
                             "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = "0" Then
                    TextBox12.Tag = Campo_clave_tablas
                    TextBox12.Text = Campo_numero_tablas
                    Label121.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys walk the fields TextBox16, TextBox11, TextBox14, TextBox1.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' On Enter, TextBox11 copies its text into TextBox14 before moving there, so the second IVA
    ''' field starts equal to the first. The '*' test sits outside the filter's Else, but a '*'
    ''' missing from StringCadena has already been reduced to 0, so it still opens nothing.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Text = TextBox11.Text
                TextBox14.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' The lookup title is built from PRODUCTO3, not from a fixed string.
            Buscar_Tabla("IVA", "DESIVA", "CODIVA", "NUMIVA", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The key is compared with the number 0 rather than the string "0" used in the
            ' supplier handlers; Option Strict Off lets this compile whatever its type.
            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills Label24 from the IVA table using the number in TextBox11, then shows the returned
    ''' message.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Dim Mens As String
        Mens = funcion.descripcion_rango(TextBox11, Label24, _
        "NUMIVA", "IVA", "DESIVA", EmpCodigo)
        Mensaje(Mens, Nothing)
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    ''' <summary>
    ''' Arrow keys move between TextBox11 above and TextBox1 below.
    ''' </summary>
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Works like TextBox11, except that Enter only moves focus to TextBox1 and a lookup result
    ''' fills TextBox14 and Label25.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("IVA", "DESIVA", "CODIVA", "NUMIVA", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Fills Label25 from the IVA table using the number in TextBox14.
    ''' </summary>
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Dim Mens As String
        Mens = funcion.descripcion_rango(TextBox14, Label25, _
        "NUMIVA", "IVA", "DESIVA", EmpCodigo)
        Mensaje(Mens, Nothing)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Fills Label30 from LINEANEGOCIO. Label30's text is one of the filters passed to both report
    ''' queries and to the Excel export.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Dim Mens As String
        Mens = funcion.descripcion_rango(TextBox15, Label30, _
        "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo)
        Mensaje(Mens, Nothing)
    End Sub

    ''' <summary>
    ''' Fills Label31 from LINEANEGOCIO; it is passed right after Label30 in every report call.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Dim Mens As String
        Mens = funcion.descripcion_rango(TextBox16, Label31, _
        "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo)
        Mensaje(Mens, Nothing)
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

End Class
