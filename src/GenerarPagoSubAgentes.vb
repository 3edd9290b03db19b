Imports Microsoft.Office.Interop
''' <summary>
''' Form that checks supplier and client records for duplicates on load, then turns the Fecha1 and
''' Fecha2 dates into filters for reports and exports. The duplicate count held in cont blocks every
''' export button, while the two report buttons run regardless of it.
''' </summary>
Public Class GenerarPagoSubAgentes
    ''' <summary>
    ''' ArmarCondicion always resets this to an empty string, and it is passed as the first filter
    ''' argument to every data call.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' This field and condicioncobro hold SQL fragments on CO.FECHACOMPRA and CO.FECHACOBRO. Each
    ''' fragment begins with AND so it can be appended after an existing WHERE clause, and it stays
    ''' empty when no date is entered.
    ''' </summary>
    Dim condicioncompra As String
    Dim condicioncobro As String

    ''' <summary>
    ''' Names of the two gradient colours. They are set only in ColorChanged and written back to the
    ''' settings file when the form closes.
    ''' </summary>
    Private Color1, Color2 As String
    Dim tipo As Long
    ''' <summary>
    ''' Number of decimal places for the default currency, set by DecimalMoneda.
    ''' </summary>
    Dim candecimales As Integer
    ''' <summary>
    ''' Data set fetched for the most recent Excel export; each export replaces it.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Table behind the bank text files. The authorization-sheet method reads it directly after
    ''' cmdTxt_Click loads it.
    ''' </summary>
    Dim dtBanco As DataTable
    ''' <summary>
    ''' Off-screen RichTextBox used as a text buffer: it is cleared before each export, filled one
    ''' line at a time, then written out with SaveFile as plain text.
    ''' </summary>
    Dim archivo As New RichTextBox
    Dim funcionCadena As New Funcion.Cadenas
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Number of duplicate rows found at load. Any value above zero blocks the Excel and text
    ''' exports, and only the load sequence sets it, so the block lasts until the form is reopened.
    ''' </summary>
    Dim cont As Integer
    ''' <summary>
    ''' Class-level index shared by cmdTxt_Click and the authorization-sheet method; the latter
    ''' relies on the value it holds after a loop ends.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' codmoneda, cotizacion1 and cotizacion2 are filled by MonedaPredeterminada and
    ''' MonedaCotizacion.
    ''' </summary>
    Dim codmoneda As Long
    Dim cotizacion1, cotizacion2 As String

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours. The colour names are stored so the
    ''' Closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' The brush is disposed in Finally, and the Nothing check covers a constructor failure, where
    ''' the variable was never assigned. Drawing errors are caught so they do not propagate out of
    ''' painting.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As System.Drawing.Brush
        Try
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not (lgBrush Is Nothing) Then
                lgBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full repaint so the gradient is recomputed for the new ClientRectangle.
    ''' </summary>
    Private Sub GenerarPagoSubAgentes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads per-form settings from the XML file beside the executable, looking at every add
    ''' element under configuration/Usuario. A key equal to the form name sets the window state: "1"
    ''' means maximized and any other value means normal. Keys with the suffixes Color1 and Color2
    ''' restore the gradient colours through ColorGuardado. Loading throws if the file is missing,
    ''' and a missing configuration/Usuario element fails when the loop dereferences it.
    ''' </summary>
    Private Sub Configuraciones()
        Dim dirApp As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim dirApplication As String = dirApp.Location()
        Dim dirApplication2 As String = dirApplication
        dirApplication2 = System.IO.Path.GetDirectoryName(dirApplication)
        Dim dir As New System.IO.FileInfo(dirApplication2 & "\ElriVo.xml")

        Dim doc As New Xml.XmlDocument
        doc.Load(dir.FullName)

        For Each item As System.Xml.XmlNode In doc("configuration")("Usuario")
            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If item.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then TopLeftColor.Color = ColorGuardado(item.Attributes.GetNamedItem("value").Value.ToString)
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then BottomRightColor.Color = ColorGuardado(item.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Does the reverse of Configuraciones. It only updates add entries that already exist and
    ''' never creates new keys. It stores "1" or "0" for the window state plus the current colour
    ''' names, then saves the file in place.
    ''' </summary>
    Private Sub GenerarPagoSubAgentes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim dirApp As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim dirApplication As String = dirApp.Location()
        Dim dirApplication2 As String = dirApplication
        dirApplication2 = System.IO.Path.GetDirectoryName(dirApplication)
        Dim dir As New System.IO.FileInfo(dirApplication2 & "\ElriVo.xml")

        Dim doc As New Xml.XmlDocument
        doc.Load(dir.FullName)

        For Each item As System.Xml.XmlNode In doc("configuration")("Usuario")
            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        item.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        item.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then item.Attributes.GetNamedItem("value").Value = Color1
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then item.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        doc.Save(dir.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character 27 is Esc, which closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Sets the date range to run from the first day of the current month through today, clears the
    ''' duplicate list and resets MdBuscador.Campo_clave_tablas to 0.
    ''' </summary>
    Private Sub Limpiar()
        'Desde Hoy
        Fecha1.Text = New Date(Now.Year, Now.Month, 1).ToShortDateString
        'Hasta Hoy
        Fecha2.Text = Now.ToShortDateString

        TextBox11.Text = ""
        MdBuscador.Campo_clave_tablas = 0
    End Sub
    ''' <summary>
    ''' Sets button captions with access keys (the &amp; marks the underlined letter), tooltips, and
    ''' the bold red styling of the duplicate list and its label. It also hooks Esc to close the
    ''' form.
    ''' </summary>
    Private Sub Texto()
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        Me.TextBox11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Me.TextBox11.ForeColor = Color.IndianRed
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label2.ForeColor = Color.IndianRed
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters here. Limpiar clears TextBox11 and sets the dates before the duplicate checks
    ''' write into the box. verificaDuplicadosProveedores must run first because it resets cont, and
    ''' verificaDuplicadosClientes only adds to it.
    ''' </summary>
    Private Sub GenerarPagoSubAgentes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
        Me.Texto()
        verificaDuplicadosProveedores()
        verificaDuplicadosClientes()
    End Sub
    ''' <summary>
    ''' Lists the supplier duplicates from VerificaDuplicadosProveedores in TextBox11, one "number
    ''' surname / NUMEROTOL" line each, and counts them in cont. Reading errors are rethrown
    ''' carrying only the error description.
    ''' </summary>
    Sub verificaDuplicadosProveedores()
        TextBox11.Text = ""
        cont = 0
        Dim readerCheques As SqlClient.SqlDataReader = funcion.VerificaDuplicadosProveedores(EmpCodigo)
        Try
            TextBox11.Text = "Proveedores: " & vbNewLine
            While readerCheques.Read
                TextBox11.Text = TextBox11.Text + RTrim(readerCheques.Item("NUMPROVEEDOR")) + " " + RTrim(readerCheques.Item("APELLIDO")) & " / " & readerCheques.Item("NUMEROTOL") & " - " & vbNewLine
                cont += 1
            End While
        Catch ex As Exception
            Throw New Exception(Err.Description)
        Finally
            ' This runs in Finally, so the message appears even when reading fails. The count is
            ' halved for the message: 6 rows are reported as 3 duplications.
            If cont = 0 Then
                Mensaje("Registros verificados... No existen duplicaciones... ")
            Else
                Dim duplicado As Decimal = cont / 2
                Mensaje("Fueron encontradas " & duplicado & " duplicaciones de PDA")
            End If
            ' Closes the reader whether or not reading succeeded.
            If readerCheques IsNot Nothing Then readerCheques.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Appends the client duplicates below the supplier list. cont is not reset here, so the
    ''' message count includes the supplier rows: 4 supplier rows plus 2 client rows give cont 6,
    ''' shown as 3.
    ''' </summary>
    Sub verificaDuplicadosClientes()
        Dim readerCheques As SqlClient.SqlDataReader = funcion.VerificaDuplicadosClientes(EmpCodigo)
        Try
            TextBox11.Text = TextBox11.Text + vbNewLine + "Clientes: "
            While readerCheques.Read
                TextBox11.Text = TextBox11.Text + RTrim(readerCheques.Item("NUMCLIENTE")) + " " + RTrim(readerCheques.Item("APELLIDO")) & " / " & readerCheques.Item("PROVEEDOR") & " - " & vbNewLine
                cont += 1
            End While
        Catch ex As Exception
            Throw New Exception(Err.Description)
        Finally
            If cont = 0 Then
                Mensaje("Registros verificados... No existen duplicaciones... ")
            Else
                Dim duplicado As Decimal = cont / 2
                Mensaje("Fueron encontradas " & duplicado & " duplicaciones de PDA o Clientes")
            End If
            If readerCheques IsNot Nothing Then readerCheques.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the date filters and opens the commission report. Unlike the export buttons, it does
    ''' not check cont.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        infRangoComisionSubAgente()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub

    ''' <summary>
    ''' Rebuilds all three filters from scratch on each call. With both dates, each filter gets a
    ''' lower bound at 00:00:00 of Fecha1 and an upper bound at 23:59:59 of Fecha2. With only one
    ''' date, only that bound is added; with neither, both strings stay empty and no date limit
    ''' applies. The filters refer to the alias CO, which the receiving query must define.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicioncompra = ""
        condicioncobro = ""
        'Desde Fecha y Hasta Fecha
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicioncompra = _
             condicioncompra _
             & "AND CO.FECHACOMPRA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) " _
             & "AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        'Solo Desde Fecha
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicioncompra = _
             condicioncompra _
             & "AND CO.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        'Solo Hasta Fecha
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicioncompra = _
             condicioncompra _
             & "AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        'Desde Fecha y Hasta Fecha
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicioncobro = _
             condicioncobro _
             & "AND CO.FECHACOBRO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) " _
             & "AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        'Solo Desde Fecha
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicioncobro = _
             condicioncobro _
             & "AND CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        'Solo Hasta Fecha
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicioncobro = _
             condicioncobro _
             & "AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
    End Sub


    ''' <summary>
    ''' Each call creates a new viewer and report and assigns them to Ver and reporte. It binds the
    ''' data from infRangoSubAgenteTodos, hides the group tree, and shows the viewer maximized
    ''' without blocking.
    ''' </summary>
    Private Sub infRangoComisionSubAgente()
        Ver = New VerInformes
        reporte = New Reportes.infRangoComisionSubAgente
        reporte.SetDataSource(informe.infRangoSubAgenteTodos(condicion, condicioncompra, condicioncobro))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Refuses to export while cont shows duplicates. Otherwise it builds the filters and runs the
    ''' six-column Excel export.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ")
        Else

            ArmarCondicion()
            InformeExcel()
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the save dialog exits early with a message. On OK, the chosen file name becomes
    ''' the export target.
    ''' </summary>
    Private Sub InformeExcel()
        Dim exp As String = ""
        If dlExportar.ShowDialog = Windows.Forms.DialogResult.OK Then
            exp = dlExportar.FileName
        Else
            Mensaje("Acción Cancelada")

            Exit Sub
        End If
        ' exp was just set from FileName, so this branch is reached only if FileName returned
        ' Nothing.
        If exp Is Nothing Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ds = informe.infRangoComisionSubAgenteVISION(condicion, condicioncompra, condicioncobro)
            CreaObjetoExcel(ds, exp)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as InformeExcel, except the dialog result is not handled separately. A cancelled
    ''' dialog leaves exp empty, which the empty-string test reports. The output uses the two-column
    ''' layout of CreaObjetoExcelMini.
    ''' </summary>
    Private Sub InformeExcelMinicarga()
        Dim exp As String = ""
        If dlExportar.ShowDialog = Windows.Forms.DialogResult.OK Then
            exp = dlExportar.FileName
        End If
        If exp = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ds = informe.infRangoComisionSubAgenteMinicarga(condicion, condicioncompra, condicioncobro)
            CreaObjetoExcelMini(ds, exp)
        End If
    End Sub

    ''' <summary>
    ''' Same as InformeExcelMinicarga but with the Giros data set, also written in the two-column
    ''' layout.
    ''' </summary>
    Private Sub InformeExcelGiros()
        Dim exp As String = ""
        If dlExportar.ShowDialog = Windows.Forms.DialogResult.OK Then
            exp = dlExportar.FileName
        End If
        If exp = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ds = informe.infRangoComisionSubAgenteGiros(condicion, condicioncompra, condicioncobro)
            CreaObjetoExcelMini(ds, exp)
        End If
    End Sub


    ''' <summary>
    ''' Same flow using the ContraRecibos data set, written by CreaObjetoExcelRecibos. The Button3
    ''' report uses the same data.
    ''' </summary>
    Private Sub InformeExcelContraRecibos()
        Dim exp As String = ""
        If dlExportar.ShowDialog = Windows.Forms.DialogResult.OK Then
            exp = dlExportar.FileName
        End If
        If exp = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ds = informe.infRangoComisionSubAgenteContraRecibos(condicion, condicioncompra, condicioncobro)
            CreaObjetoExcelRecibos(ds, exp)
        End If
    End Sub

    ''' <summary>
    ''' Starts a new Excel instance through late binding and fills the first sheet of a new workbook
    ''' from the Detalle table, sorted by campo3. Each record takes one row, starting at row 1 with
    ''' no header: "CI", campo5, campo4, Numero6, the constant 1 and campo6. The sheet is made
    ''' visible and saved under fileName, leaving Excel open for the user. Detalle and detalle
    ''' resolve to the same table because DataTableCollection falls back to a case-insensitive
    ''' match.
    ''' </summary>
    Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim objetoExcel As Excel.Application
        Dim libroTrabajo As Excel.Workbook
        Dim hojaDeTrabajo As Excel.Worksheet
        Dim dt As New DataTable
        Dim fila, proveedor As Long

        ' Crear un objeto Application de Excel    
        objetoExcel = CreateObject("Excel.Application")
        libroTrabajo = objetoExcel.Workbooks.Add
        hojaDeTrabajo = libroTrabajo.Worksheets(1)
        fila = 0
        Dim Total As Long = 0
        ' Sorting the DefaultView leaves the table rows untouched. The loop reads through the
        ' view, so rows come out in campo3 order.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"
        For i As Integer = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            Total = Total + 1

            hojaDeTrabajo.Cells(Total, 1) = "CI"
            hojaDeTrabajo.Cells(Total, 2) = dsEx.Tables("detalle").DefaultView(i).Item("campo5")
            hojaDeTrabajo.Cells(Total, 3) = dsEx.Tables("detalle").DefaultView(i).Item("campo4")
            hojaDeTrabajo.Cells(Total, 4) = dsEx.Tables("detalle").DefaultView(i).Item("Numero6")
            hojaDeTrabajo.Cells(Total, 5) = "1"
            hojaDeTrabajo.Cells(Total, 6) = dsEx.Tables("detalle").DefaultView(i).Item("campo6")

        Next i
        'Hacer que Excel sea visible y guardar este libro     
        hojaDeTrabajo.Application.Visible = True
        hojaDeTrabajo.SaveAs(fileName)
    End Sub

    ''' <summary>
    ''' Two-column variant (Campo6, then Numero6) with the same campo3 order, made visible and saved
    ''' the same way.
    ''' </summary>
    Sub CreaObjetoExcelMini(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim objetoExcel As Excel.Application
        Dim libroTrabajo As Excel.Workbook
        Dim hojaDeTrabajo As Excel.Worksheet
        Dim dt As New DataTable
        Dim fila, proveedor As Long

        ' Crear un objeto Application de Excel    
        objetoExcel = CreateObject("Excel.Application")
        libroTrabajo = objetoExcel.Workbooks.Add
        hojaDeTrabajo = libroTrabajo.Worksheets(1)
        fila = 0
        Dim Total As Long = 0
        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"
        For i As Integer = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            Total = Total + 1
            hojaDeTrabajo.Cells(Total, 1) = dsEx.Tables("detalle").DefaultView(i).Item("Campo6")
            hojaDeTrabajo.Cells(Total, 2) = dsEx.Tables("detalle").DefaultView(i).Item("Numero6")

        Next i
        'Hacer que Excel sea visible y guardar este libro     
        hojaDeTrabajo.Application.Visible = True
        hojaDeTrabajo.SaveAs(fileName)
    End Sub

    ''' <summary>
    ''' Two-column variant for receipts: Campo4, then Numero10.
    ''' </summary>
    Sub CreaObjetoExcelRecibos(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim objetoExcel As Excel.Application
        Dim libroTrabajo As Excel.Workbook
        Dim hojaDeTrabajo As Excel.Worksheet
        Dim dt As New DataTable
        Dim fila, proveedor As Long

        ' Crear un objeto Application de Excel    
        objetoExcel = CreateObject("Excel.Application")
        libroTrabajo = objetoExcel.Workbooks.Add
        hojaDeTrabajo = libroTrabajo.Worksheets(1)
        fila = 0
        Dim Total As Long = 0
        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"
        For i As Integer = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            Total = Total + 1
            hojaDeTrabajo.Cells(Total, 1) = dsEx.Tables("detalle").DefaultView(i).Item("Campo4")
            hojaDeTrabajo.Cells(Total, 2) = dsEx.Tables("detalle").DefaultView(i).Item("Numero10")

        Next i
        'Hacer que Excel sea visible y guardar este libro     
        hojaDeTrabajo.Application.Visible = True
        hojaDeTrabajo.SaveAs(fileName)
    End Sub

    ''' <summary>
    ''' Runs the Minicarga two-column export after the same duplicate guard.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ")
        Else
            ArmarCondicion()
            InformeExcelMinicarga()
        End If
    End Sub

    ''' <summary>
    ''' Writes Banco.txt in the chosen folder as fixed-width records. There is one detail line per
    ''' row of dtBanco, followed by a trailer line carrying the grand total. The archivo buffer is
    ''' cleared first so text from earlier exports is not carried over.
    ''' </summary>
    Private Sub InformeTexto()
        Dim fd As FolderBrowserDialog = New FolderBrowserDialog()
        Dim path As String
        fd.Description = "Seleccione una carpeta para exportar el Archivo"
        fd.RootFolder = Environment.SpecialFolder.Desktop

        Dim result As DialogResult = _
          fd.ShowDialog

        If result = DialogResult.OK Then
            path = fd.SelectedPath
            fd.Dispose()
            archivo.Clear()
            Dim i As Integer
            Dim Cuenta As String
            Dim Importe As String
            Dim Cedula As String
            Dim Nombre As String
            Dim Total, TotalImporte As Decimal
            Dim FechaPago As String
            Dim Texto As String
            dtBanco = informe.infRangoComisionSubAgenteITAUdt(condicion, condicioncompra, condicioncobro)
            FechaPago = Now.ToString("yyyyMMdd")
            TotalImporte = 0
            For i = 0 To dtBanco.Rows.Count - 1
                Cuenta = dtBanco.Rows(i).Item("NROCUENTA")
                ' Left-pads the account number with zeros to 10 characters: "1234" gets six zeros
                ' and becomes "0000001234". Only the trimmed length is measured, so any
                ' surrounding spaces stay in the result.
                Cuenta = funcionCadena.Replicate("0", 10 - Cuenta.Trim.Length) + Cuenta
                Nombre = dtBanco.Rows(i).Item("PROVEEDOR")
                ' Names longer than 50 characters are cut with Truncar, then padded with spaces to
                ' exactly 50 so every record keeps the same width.
                If Nombre.Trim.Length > 50 Then
                    Nombre = funcionCadena.Truncar(Nombre, 50)
                End If
                Nombre = Nombre.Trim + funcionCadena.Replicate(" ", 50 - Nombre.Trim.Length)
                ' Net amount per row is TOTALCOMPRA minus TOTALDESCUENTO minus TOTALRETENCION,
                ' e.g. 200000 - 10000 - 5000 = 185000. The unrounded value is added to the trailer
                ' total.
                Total = dtBanco.Rows(i).Item("TOTALCOMPRA") - dtBanco.Rows(i).Item("TOTALDESCUENTO") - dtBanco.Rows(i).Item("TOTALRETENCION")
                TotalImporte = TotalImporte + Total
                ' Rounds to whole units; Math.Round on a Decimal rounds halves to even, so 1000.5
                ' becomes 1000. Str adds a leading space for positive numbers, which LTrim
                ' removes. PadLeft then gives 13 digits: 185000 becomes "0000000185000".
                Importe = LTrim(Str(Math.Round(Total, 0)))
                Importe = Importe.PadLeft(13, "0")
                Cedula = dtBanco.Rows(i).Item("CEDULA")
                ' Pads the document number with trailing spaces to 12 characters.
                Cedula = Cedula.Trim + funcionCadena.Replicate(" ", 12 - Cedula.Trim.Length)
                ' Each record contains, in order: fixed literals, the 10-digit account, a C
                ' marker, the 50-character name, a 0, the 13-digit amount, literal zeros, and the
                ' 12-character document. These are followed by more literals, the current date as
                ' yyyyMMdd, and fixed fillers. Every width is kept exact so all detail lines share
                ' one layout.
                archivo.AppendText("D02" & "3780700217962017" & Cuenta & "C" & Nombre & "0" & Importe + "00000000000000000" & Cedula & "11-1-1     000" & FechaPago & "00000000" & funcionCadena.Replicate(" ", 65) & "00000000000000" & funcionCadena.Replicate(" ", 10) & vbNewLine)

            Next
            ' The trailer total is the unrounded sum, rounded once and then zero-padded to 13
            ' characters with Replicate.
            Texto = LTrim(Str(Math.Round(TotalImporte, 0)))
            Texto = funcionCadena.Replicate("0", 13 - Texto.Length) + Texto

            archivo.AppendText("C  00007002172620000000000000" & funcionCadena.Replicate(" ", 51) & "0" & Texto & "00000000000000000" & funcionCadena.Replicate(" ", 4) & vbNewLine)

            ' Avoids a doubled separator when the selected path, such as a drive root, already
            ' ends with a backslash.
            If path.EndsWith("\") Then
                archivo.SaveFile(path & "Banco.txt", RichTextBoxStreamType.PlainText)
            Else
                archivo.SaveFile(path & "\Banco.txt", RichTextBoxStreamType.PlainText)
            End If

            Mensaje("Exportación finalizada")
        Else
            Mensaje("Seleccione una carpeta para exportar el Archivo")
        End If

    End Sub

    ''' <summary>
    ''' Runs the Giros export after the duplicate guard.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ")
        Else
            ArmarCondicion()
            InformeExcelGiros()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the other exports, using the CHEQUE data set in the six-column layout of
    ''' CreaObjetoExcel.
    ''' </summary>
    Private Sub InformeExcelCheque()
        Dim exp As String = ""
        If dlExportar.ShowDialog = Windows.Forms.DialogResult.OK Then
            exp = dlExportar.FileName
        End If
        If exp = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ds = informe.infRangoComisionSubAgenteCHEQUE(condicion, condicioncompra, condicioncobro)
            CreaObjetoExcel(ds, exp)
        End If
    End Sub

    ''' <summary>
    ''' Accepts only characters contained in StringCadena. InStr returns 0 for any other character,
    ''' so the code is set to 0 and Handled suppresses the key. Enter (13) moves focus to Fecha2,
    ''' but only if StringCadena contains it; otherwise it is discarded first.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Fecha2.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Produces the semicolon-separated payment file and its printed authorization sheet. The date
    ''' filters, the Fecha3 date, the time from DateTimePicker1 and the payment-type id from
    ''' Validar_Tabla all go to the query that fills dtBanco.
    ''' </summary>
    Private Sub cmdTxt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTxt.Click
        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ")
        Else
            ArmarCondicion()

            Dim FechaHasta As Date
            If Fecha2.FechaCadena <> "" Then FechaHasta = CDate(Fecha2.FechaCadena)


            Dim fd As FolderBrowserDialog = New FolderBrowserDialog()
            Dim path As String
            fd.Description = "Seleccione una carpeta para exportar el Archivo"
            fd.RootFolder = Environment.SpecialFolder.Desktop

            Dim result As DialogResult = _
              fd.ShowDialog

            If result = DialogResult.OK Then
                path = fd.SelectedPath
                fd.Dispose()
                archivo.Clear()
                Dim PagoCliente As String
                ' Loads the default currency, its decimal places and its exchange rates into the
                ' class fields before the query runs.
                MonedaPredeterminada()

                Dim IdTipoPago As Long = funcion.Validar_Tabla("CODTIPOPAGO", "TIPOPAGO", "NUMTIPOPAGO", "DBSU", EmpCodigo)

                ' The loops below treat the last row of dtBanco as the summary record and every
                ' earlier row as a detail record.
                dtBanco = informe.infGeneraTxtSudameris2(condicion, condicioncompra, condicioncobro, Fecha3.FechaCadena, DateTimePicker1.Value.ToLongTimeString, IdTipoPago)
                PagoCliente = ""
                ' Recorrer el dataset    
                If dtBanco.Rows.Count = 0 Then
                    Mensaje("No se recupero ningún registro")
                Else
                    ' This loop runs once, for the last row only, using the class field i. It
                    ' writes the summary line first and keeps that row's REFERENCIA for the file
                    ' name. With 4 rows, row 3 is the summary and rows 0-2 follow as details; with
                    ' a single row, only the summary is written.
                    For i = dtBanco.Rows.Count - 1 To dtBanco.Rows.Count - 1
                        ' ".00" is appended to the amount text so the value is written with two
                        ' decimals.
                        archivo.AppendText(dtBanco.Rows(i).Item("MARCARH") & ";" & dtBanco.Rows(i).Item("CODIGOCONTRATO") & ";" & dtBanco.Rows(i).Item("EMAIL") & ";" & dtBanco.Rows(i).Item("MONEDA") & ";" & dtBanco.Rows(i).Item("IMPORTE") & ".00" & ";" & dtBanco.Rows(i).Item("CANTIDADDOC") & ";" & dtBanco.Rows(i).Item("FECHAPAGO") & ";" & dtBanco.Rows(i).Item("REFERENCIA") & ";" & dtBanco.Rows(i).Item("TIPOCOBRO") & ";" & dtBanco.Rows(i).Item("DEBITOCREDITO") & ";" & dtBanco.Rows(i).Item("CUENTADEBITO") & ";" & dtBanco.Rows(i).Item("SUCURSALDEBITO") & ";" & dtBanco.Rows(i).Item("MODULODEBITO") & ";" & dtBanco.Rows(i).Item("MONEDADEBITO") & ";" & dtBanco.Rows(i).Item("OPERACIONDEBITO") & ";" & dtBanco.Rows(i).Item("SUBOPERACIONDEBITO") & ";" & dtBanco.Rows(i).Item("TIPOOPERACIONDEBITO") & vbNewLine)
                        PagoCliente = dtBanco.Rows(i).Item("REFERENCIA")
                    Next
                    For i = 0 To dtBanco.Rows.Count - 2
                        archivo.AppendText(dtBanco.Rows(i).Item("MARCAD") & ";" & dtBanco.Rows(i).Item("CONCEPTO") & ";" & dtBanco.Rows(i).Item("PRIMERAPELLIDO") & ";" & dtBanco.Rows(i).Item("SEGUNDOAPELLIDO") & ";" & dtBanco.Rows(i).Item("PRIMERNOMBRE") & ";" & dtBanco.Rows(i).Item("SEGUNDONOMBRE") & ";" & dtBanco.Rows(i).Item("PAIS") & ";" & dtBanco.Rows(i).Item("TIPODEDOCUMENTO") & ";" & dtBanco.Rows(i).Item("NUMERODOCUMENTO") & ";" & dtBanco.Rows(i).Item("MONEDAEMPRESA") & ";" & dtBanco.Rows(i).Item("IMPORTEEMPLEADO") & ".00" & ";" & dtBanco.Rows(i).Item("FECHAPAGOEM") & ";" & dtBanco.Rows(i).Item("MODALIDADPAGO") & ";" & dtBanco.Rows(i).Item("NUMERODECUENTA") & ";" & dtBanco.Rows(i).Item("SUCURSALEMPLEADO") & ";" & dtBanco.Rows(i).Item("MONEDAEMPLEADO") & ";" & dtBanco.Rows(i).Item("OPERACIONEMPLEADO") & ";" & dtBanco.Rows(i).Item("TIPOOPERACIONEMPLEADO") & ";" & dtBanco.Rows(i).Item("SUBOPERACIONEMPLEADO") & ";" & dtBanco.Rows(i).Item("REFERENCIAEMPRESA") & ";" & dtBanco.Rows(i).Item("TIPODECONTRATO") & ";" & dtBanco.Rows(i).Item("SUELDOBRUTO") & ".00;//" & ";" & dtBanco.Rows(i).Item("FECHAFINCONTRATO") & vbNewLine)

                    Next


                    ' The file is named PAGOS followed by the summary reference and saved in the
                    ' chosen folder.
                    If path.EndsWith("\") Then
                        archivo.SaveFile(path & "PAGOS" & PagoCliente & ".txt", RichTextBoxStreamType.PlainText)
                    Else
                        archivo.SaveFile(path & "\PAGOS" & PagoCliente & ".txt", RichTextBoxStreamType.PlainText)
                    End If

                    Mensaje("Exportación finalizada")
                    ' Receives the folder path, and the authorization sheet is saved in that same
                    ' folder.
                    CreaObjetoExcelSudameris(dtBanco, path)
                End If


            Else
                Mensaje("Seleccione una carpeta para exportar el Archivo")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Looks up the default currency ordered by PRIORIDAD and keeps CODMONEDA from the first row.
    ''' Rows.Count is used as a Boolean, so any nonzero count counts as found. Exceptions are
    ''' swallowed, which leaves the previous field values in place.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New DataTable
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            If dt.Rows.Count Then
                codmoneda = dt.Rows(0).Item("CODMONEDA")
                DecimalMoneda()
                MonedaCotizacion()
            Else
                Mensaje("No existe una moneda predeterminada")
            End If
        Catch ex As Exception

        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Uses 0 decimals when the currency's DECIMALES value is 0, otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        'DECIMALES
        Dim decimales As Double = funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
        If decimales = 0 Then
            candecimales = 0
        Else
            candecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Reads the selling rates for codmoneda on the Fecha2 date. The first row supplies both rates,
    ''' which are converted with CDec and stored in the string fields. The table is disposed in
    ''' Finally.
    ''' </summary>
    Private Sub MonedaCotizacion()
        'COTIZACION DE LA MONEDA
        Dim cotizacion As New DataTable
        Try
            cotizacion = funcion.Moneda_Cotizacion(EmpCodigo, codmoneda, Fecha2.FechaCadena).Tables("Table")

            If cotizacion.Rows.Count Then
                cotizacion1 = CDec(cotizacion.Rows(0).Item("COTIZACION1VENTA"))
                cotizacion2 = CDec(cotizacion.Rows(0).Item("COTIZACION2VENTA"))
            Else
                Mensaje("No existe una cotización cargada para la fecha " & Fecha1.Text & "")
            End If

        Catch ex As Exception

        Finally
            cotizacion.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same character filter as Fecha1; Enter moves focus to Fecha3.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                Fecha3.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same character filter; Enter moves focus to DateTimePicker1, completing the sequence Fecha1,
    ''' Fecha2, Fecha3, time.
    ''' </summary>
    Private Sub Fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        Else
            If keyascii = 13 Then
                DateTimePicker1.Focus()
            End If
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the authorization sheet from dtBanco in a hidden Excel instance; cmdTxt_Click passes
    ''' that same table as dsEx. The layout puts the title and date in rows 1-2, the process in row
    ''' 4, column headers in row 6, details from row 7, then a footer. With 3 rows in dtBanco, the 2
    ''' detail rows land in rows 7-8 and the footer text goes to rows 10, 11, 13, 16 and 17.
    ''' </summary>
    Sub CreaObjetoExcelSudameris(ByVal dsEx As DataTable, ByVal fileName As String)
        Dim objetoExcel As Excel.Application
        Dim libroTrabajo As Excel.Workbook
        Dim hojaDeTrabajo As Excel.Worksheet
        Dim dt As New DataTable
        Dim fila, Total, j As Long
        Dim Cantidad, Importe, Pago As String
        ' Crear un objeto Application de Excel    
        objetoExcel = CreateObject("Excel.Application")
        libroTrabajo = objetoExcel.Workbooks.Add
        hojaDeTrabajo = libroTrabajo.Worksheets(1)
        fila = 6
        j = 6
        Total = 0


        ' Every pass rewrites the same header cells, so they end up holding the last row's
        ' FECHAPAGO. After the loop, the class field i equals Rows.Count, so i - 1 below points at
        ' the summary row.
        For i = 0 To dtBanco.Rows.Count - 1
            hojaDeTrabajo.Cells(1, 1) = "Empresa Ejemplo S.A."
            hojaDeTrabajo.Cells(1, 6) = "Fecha: " & dtBanco.Rows(i).Item("FECHAPAGO")
            hojaDeTrabajo.Cells(2, 3) = "Listado de Autorización al: " & dtBanco.Rows(i).Item("FECHAPAGO")
        Next
        ' The total amount, the document count and the reference all come from the summary row.
        Importe = dtBanco.Rows(i - 1).Item("IMPORTE")
        Cantidad = dtBanco.Rows(i - 1).Item("CANTIDADDOC")
        Pago = dtBanco.Rows(i - 1).Item("REFERENCIA")
        ' Detail rows exclude the summary row. The fixed column headers are rewritten on each
        ' pass. fila starts at 6 so the first detail lands in row 7, and column 1 numbers the
        ' details from 1.
        For i = 0 To dtBanco.Rows.Count - 2
            hojaDeTrabajo.Cells(4, 1) = "Proceso: " & dtBanco.Rows(i).Item("CONCEPTO")
            hojaDeTrabajo.Cells(5, 8) = " "
            hojaDeTrabajo.Cells(6, 1) = "Nro"
            hojaDeTrabajo.Cells(6, 2) = "Nombre"
            hojaDeTrabajo.Cells(6, 3) = "Cuenta"
            hojaDeTrabajo.Cells(6, 4) = "Mod."
            hojaDeTrabajo.Cells(6, 5) = "Su."
            hojaDeTrabajo.Cells(6, 6) = "Mda."
            hojaDeTrabajo.Cells(6, 7) = "Importe"


            j = j + 1
            Total = Total + 1
            fila = fila + 1
            hojaDeTrabajo.Cells(fila, 1) = Total
            ' Shows the name as surnames, a comma, then given names.
            hojaDeTrabajo.Cells(fila, 2) = dtBanco.Rows(i).Item("PRIMERAPELLIDO") & " " & dtBanco.Rows(i).Item("SEGUNDOAPELLIDO") & "," & dtBanco.Rows(i).Item("PRIMERNOMBRE") & " " & dtBanco.Rows(i).Item("SEGUNDONOMBRE") & ""
            hojaDeTrabajo.Cells(fila, 3) = dtBanco.Rows(i).Item("NUMERODECUENTA")
            hojaDeTrabajo.Cells(fila, 4) = "CA"
            hojaDeTrabajo.Cells(fila, 5) = "25"
            hojaDeTrabajo.Cells(fila, 6) = "Gs."
            hojaDeTrabajo.Cells(fila, 7) = dtBanco.Rows(i).Item("IMPORTEEMPLEADO")
            hojaDeTrabajo.Cells(fila, 8) = " "
        Next
        ' In the footer each fila increment is one sheet row; cells set to a single space act as
        ' blank spacer rows between the text lines.
        fila = fila + 1
        hojaDeTrabajo.Cells(fila, 8) = " "
        fila = fila + 1
        hojaDeTrabajo.Cells(fila, 1) = "Autorizamos al Sudameris Bank a Debitar nuestra cuenta 25-1598481 el importe total "
        fila = fila + 1
        hojaDeTrabajo.Cells(fila, 1) = "de Gs.: " & Importe & " -- y acreditar a las " & Cantidad & " cuentas con sus respectivos importes detallados mas arriba"
        fila = fila + 1
        hojaDeTrabajo.Cells(fila, 8) = " "
        fila = fila + 1
        hojaDeTrabajo.Cells(fila, 1) = "Referencia: " & Pago
        fila = fila + 1
        hojaDeTrabajo.Cells(fila, 8) = " "
        fila = fila + 1
        hojaDeTrabajo.Cells(fila, 8) = " "
        fila = fila + 1
        hojaDeTrabajo.Cells(fila, 4) = "---------------------"
        fila = fila + 1
        hojaDeTrabajo.Cells(fila, 4) = "Firma Autorizada"

        hojaDeTrabajo.Application.Visible = False
        ' Saved inside the chosen folder with the reference in the file name. The workbook is then
        ' closed without saving again and Excel is quit, unlike the other exports, which leave
        ' Excel open.
        hojaDeTrabajo.SaveAs(fileName + "\Excel Sudameris " + Pago)
        libroTrabajo.Close(False)
        objetoExcel.Quit()

    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click

    End Sub

    ''' <summary>
    ''' Opens the receipts report from the ContraRecibos data, the same data
    ''' InformeExcelContraRecibos exports. It does not check for duplicates.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        ArmarCondicion()
        Ver = New VerInformes
        reporte = New Reportes.infRangoComisionSubAgenteRecibo
        reporte.SetDataSource(informe.infRangoComisionSubAgenteContraRecibos(condicion, condicioncompra, condicioncobro))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
