' Compares the sales listed on one sheet of an Excel workbook with the system's sales book for a
' chosen period, then writes the differences to a timestamped text report and opens it in Notepad.
' The user picks a workbook with cmdUbicacion or types its path. Leerotro starts Excel through COM
' to fill FlatComboBox1 with the sheet names and the date fields are enabled. cmdAceptar then
' checks the inputs and calls LeerArchivo. LeerArchivo imports the sheet through
' SentOrdenTrabajo.Importar and reads the system rows through ventas.dtLibroVenta, matches the
' documents in both directions and sums the taxed and exempt amounts into form fields for the
' report. Configuraciones loads the window state and two gradient colours from ElriVo.xml, and
' OnPaintBackground uses those colours to paint the form.
Imports System.Reflection

Public Class ControlHechauka

    ''' <summary>
    ''' Of these helper objects, only SentOrdenTrabajo (sheet import) and ventas (system sales book)
    ''' are called by the comparison in LeerArchivo.
    ''' </summary>
    Dim SentOrdenTrabajo As New SentOTTelecel.Orden
    Dim Clientes As New SentClientes.Clientes
    Dim Proveedor As New SentProiveedor.Proveedor
    Dim Inventario As New SentIventario.Inventario
    Dim Producto As New SentProducto.Producto
    Dim ProductoSucursal As New SentProductosucursal.Productosucursal
    Dim ventas As New SentVentas.Ventas
    Dim SentFamilia As New sentFamilia.Familia
    Dim SentLinea As New SentLinea.sentLinea
    Dim SentRubro As New sentRubro.Rubro

    ''' <summary>
    ''' Full path of the selected workbook, set by SeleccionarDirectorio or by typing into TextBox1;
    ''' while it is empty, no sheet list is read.
    ''' </summary>
    Dim directorio As String = ""
    Dim Archivos As OpenFileDialog
    ''' <summary>
    ''' Its schema is built by MakeTableOrdenTrabajo in the constructor, Limpiar clears its rows,
    ''' and MakeDataSetOrdenTrabajo appends to it.
    ''' </summary>
    Public dtTelecel As New DataTable
    Public Orden As String
    ''' <summary>
    ''' Count of documents matched in either direction by LeerArchivo; it is set back to zero only
    ''' after a report's text has been built, so a run that fails earlier carries its count into the
    ''' next run.
    ''' </summary>
    Public CONT As Integer

    Private dos As String
    Private uno As String
    Private cero As String

    ''' <summary>
    ''' Hold columns 0 to 15 of the current detail row of the sheet as strings; DBNull cells become
    ''' "0" for the numeric fields and "" for the text fields, so the later sums can convert them.
    ''' </summary>
    Private tipo_registro As String
    Private ruc As String
    Private dv As String
    Private denom As String
    Private tipo_doc As String
    Private nro_doc As String
    Private fecha_doc As String
    Private monto_iva10 As String
    Private imp_iva10 As String
    Private monto_iva5 As String
    Private imp_iva5 As String
    Private monto_exenta As String
    Private monto_total As String
    Private condicion_venta As String
    Private cant_cuotas As String
    Private timbrado As String
    ''' <summary>
    ''' Column 12 of the last non-detail row read from the sheet, used as the sheet's grand total;
    ''' LeerArchivo sets it to Nothing at the start of each run.
    ''' </summary>
    Private monto_total_cab As String
    Private monto_total_cab_sistema As String

    ''' <summary>
    ''' Running sums from the sheet's detail rows, added to by the first loop of LeerArchivo.
    ''' </summary>
    Private total_iva10_txt As Decimal
    Private iva10_txt As Decimal
    Private total_iva5_txt As Decimal
    Private iva5_txt As Decimal
    Private total_exenta_txt As Decimal

    ''' <summary>
    ''' Running sums from the system rows whose TIPO is 2, added to by the second loop of
    ''' LeerArchivo.
    ''' </summary>
    Private total_iva10_sis As Decimal
    Private iva10_sis As Decimal
    Private total_iva5_sis As Decimal
    Private iva5_sis As Decimal
    Private total_exenta_sis As Decimal

    ''' <summary>
    ''' Names of the two gradient colours, updated by ColorChanged.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Private totalconsolidado_txt As Object

    ''' <summary>
    ''' The table schema is created before Load runs, so the Rows.Clear in Limpiar always has a
    ''' table to work on.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MakeTableOrdenTrabajo()
    End Sub

#Region "Funciones"

    ''' <summary>
    ''' Records both colour names and calls Refresh, so OnPaintBackground repaints the gradient with
    ''' the new colours at once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the running assembly, and a missing file makes Load throw. Each add
    ''' node under configuration/Usuario needs both key and value attributes.
    ''' </summary>
    Public Sub Configuraciones()
        Dim objDocumentoXml As [Assembly] = [Assembly].GetExecutingAssembly
        Dim ar As String = objDocumentoXml.Location
        Dim objdocXML As String
        objdocXML = ar
        ' GetDirectoryName removes the assembly's file name, so the XML file is looked for in the
        ' assembly's own folder.
        objdocXML = System.IO.Path.GetDirectoryName(ar)
        Dim ruta = New System.IO.FileInfo(objdocXML & "\ElriVo.xml")
        Dim Xdoc As Xml.XmlDocument = New Xml.XmlDocument
        Dim rutaXML = ruta.FullName
        Xdoc.Load(rutaXML)
        ' The indexers return Nothing when the configuration or Usuario element is missing, and
        ' the For Each then throws; every child that is not an add element is skipped.
        For Each nodo As Xml.XmlNode In Xdoc("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajo" Then
                    ' Only the value "1" maximizes the form; any other value gives a normal
                    ' window.
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor1" Then
                    ' Colours are stored by Color.Name and read back through ColorGuardado.
                    Me.TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' in place of the plain background; any exception from creating the brush or filling is
    ''' swallowed, so the form is left unpainted and no error is raised.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim b As Brush
        Try
            b = New Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch

        Finally
            ' The brush stays Nothing if its constructor threw, so it is disposed only when it was
            ' created.
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to its starting state: the path, sheet and loaded rows are cleared, and the
    ''' date fields are reset and disabled until a workbook is chosen.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        FlatComboBox1.Text = ""

        dtTelecel.Rows.Clear()
        cmdUbicacion.Focus()

        Fecha1.ResetText()
        Fecha2.ResetText()
        Label2.Enabled = False
        Label3.Enabled = False
        Fecha1.Enabled = False
        Fecha2.Enabled = False

    End Sub

    Private Sub cmdUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicacion.Click

        Call SeleccionarDirectorio()
        ' Clearing first keeps sheet names from an earlier workbook out of the new list.
        FlatComboBox1.Items.Clear()
        ' If the dialog was cancelled, directorio still holds the earlier path, so that workbook's
        ' sheets are read again.
        TextBox1.Text = directorio
        If directorio <> "" Then
            Label2.Enabled = True
            Label3.Enabled = True
            Fecha1.Enabled = True
            Fecha2.Enabled = True
            ' The sheet list is read on the UI thread, so the click
            ' finishes only after the combo is filled.
            LeerOtroT()
            Me.Refresh()
        End If
        FlatComboBox1.Focus()
    End Sub

    Private Sub LeerOtroT()
        Leerotro(directorio)
    End Sub

    ''' <summary>
    ''' Stores the chosen file in directorio and returns True on OK; on Cancel it returns False and
    ''' leaves directorio as it was. The dialog is disposed in both branches.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean

        Dim result As DialogResult
        Archivos = New OpenFileDialog
        Archivos.Title = "Seleccione el Archivo de origen...."
        Archivos.Filter = "Todos los Archivos de Microsoft Excel|*.xls;*.xlsx;*.xlsm"
        result = Archivos.ShowDialog

        If result = DialogResult.OK Then
            directorio = Archivos.FileName
            Archivos.Dispose()
            Principal.MDI.Refresh()
            Return True
        Else
            Archivos.Dispose()
            Return False
        End If
    End Function

    ''' <summary>
    ''' Starts Excel by late-bound COM, opens the workbook and adds the name of each worksheet to
    ''' FlatComboBox1 in sheet order, then quits Excel and selects the first entry.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)
        Me.Refresh()
        ' Crea un objeto en memoria
        Dim MyXls As Object
        Dim MyBooks As Object
        Dim MySheets As Object
        Dim A As Integer
        ' Any failure after this point, such as a missing file or Excel not being available, jumps
        ' to ErrLeer, and the combo keeps whatever names were added before the error.
        On Error GoTo ErrLeer
        MyXls = CreateObject("Excel.Application")
        ' Turning alerts off keeps Excel from showing prompts, including when Quit closes the
        ' opened workbook.
        MyXls.DisplayAlerts = False

        ' Abrimos el libro pasado como param
        MyBooks = MyXls.Workbooks.Open(PathLibro)

        ' Para cada Hoja disponible en el libro
        For A = 1 To MyXls.Worksheets.Count


            ' Seleccionamos por su numero
            MySheets = MyXls.Sheets(A)
            MySheets.Select()

            ' Agregamos el nombre de la hoja al combo
            FlatComboBox1.Items.Add(MySheets.Name)
        Next
        MyXls.Quit()
        MySheets = Nothing
        MyXls = Nothing
        ' Selecting the first sheet makes FlatComboBox1.Text non-empty, which the check in
        ' cmdAceptar_Click requires.
        FlatComboBox1.SelectedIndex = 0
        Exit Sub

ErrLeer:
        MsgBox(Err.Description)
        ' Resume Next here keeps a failed Quit, for example when Excel never started, from raising
        ' a second error inside the handler.
        On Error Resume Next
        ' Cierra Excel
        MyXls.Quit()
        MySheets = Nothing
        MyXls = Nothing
    End Sub

    ''' <summary>
    ''' Lists the sheet names like Leerotro, but first checks with Dir that the file exists (Dir
    ''' returns an empty string when nothing matches the path) and shows a critical message if it
    ''' does not; it sets no On Error handler, so COM errors reach its caller.
    ''' </summary>
    Private Sub LeerotroOriginal(ByVal PathLibro As String)
        ' Este código es para leer libros de Excel.
        ' Leerá todas las hojas del libro de Excel especificado
        ' Y colocará el nombre de cada hoja en un combo

        'Lugar donde esta el libro?
        If Len(Dir(PathLibro)) = 0 Then
            MsgBox("El archivo xls que especificó no existe. Verifique la ruta", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Me.Refresh()

        ' Crea un objeto en memoria
        Dim MyXls As Object
        Dim MyBooks As Object
        Dim MySheets As Object
        Dim A As Integer
        MyXls = CreateObject("Excel.Application")

        ' Modo silencioso
        MyXls.DisplayAlerts = False
        Me.Refresh()

        ' Abrimos el libro pasado como param
        MyBooks = MyXls.Workbooks.Open(PathLibro)

        ' Para cada Hoja disponible en el libro
        For A = 1 To MyXls.Worksheets.Count


            ' Seleccionamos por su numero
            MySheets = MyXls.Sheets(A)
            MySheets.Select()

            ' Agregamos el nombre de la hoja al combo
            FlatComboBox1.Items.Add(MySheets.Name)

        Next

        MyBooks = Nothing

        ' Cierra Excel
        MyXls.Quit()
        MySheets = Nothing
        MyXls = Nothing
        FlatComboBox1.SelectedIndex = 0
        Exit Sub

        MsgBox(Err.Description)
        On Error Resume Next
        ' Cierra Excel
        MyXls.Quit()
        MySheets = Nothing
        MyXls = Nothing

    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        ' Answering No clears the path and sheet name instead of running the comparison.
        If MsgBox("Verifico el orden de la planilla?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ordenes de Trabajos") = MsgBoxResult.Yes Then
            If TextBox1.Text = "" Then
                Principal.Mensaje("Ingrese la Ubicación del Archivo")
                TextBox1.Focus()
                Exit Sub
            End If
            If FlatComboBox1.Text = "" Then
                Principal.Mensaje("Ingrese el nombre de la Hoja de la Planilla")
                FlatComboBox1.Focus()
                Exit Sub
            End If
            ' The checks run in order: path, sheet name, both dates, then date order. The first
            ' check that fails shows its message and stops the run.
            If (Fecha1.FechaCadena = "" Or Fecha2.FechaCadena = "") Then
                Principal.Mensaje("Ingrese el periodo a comparar")
                Exit Sub
            End If
            ' CDate parses both strings with the current culture, so a text that it cannot read as
            ' a date throws here.
            If CDate(Fecha1.FechaCadena) > CDate(Fecha2.FechaCadena) Then
                Principal.Mensaje("el 'Hasta' no puede ser mayor que el 'desde'")
                Exit Sub
            End If

            ' LeerArchivo runs on the UI thread, so the wait cursor stays until the report has
            ' been written or an error has been shown.
            Me.Cursor = Cursors.WaitCursor
            Call LeerArchivo(TextBox1.Text, FlatComboBox1.Text, "", Fecha1.FechaCadena, Fecha2.FechaCadena)
            Me.Cursor = Cursors.Default
        Else
            TextBox1.Text = ""
            FlatComboBox1.Text = ""
        End If
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Call Limpiar()
        Principal.Mensaje("Operación Cancelada")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs LeerArchivo with whatever values the controls hold at the moment of the call.
    ''' </summary>
    Private Sub LeerArchivoT()
        Call LeerArchivo(TextBox1.Text, FlatComboBox1.Text, "", Fecha1.FechaCadena, Fecha2.FechaCadena)
    End Sub
    ''' <summary>
    ''' Matches the two sources in both directions. Each sheet row whose column 0 is 2 is looked up
    ''' in the system rows by number, timbrado and document type. Each system row whose TIPO is 2 is
    ''' looked up in the sheet the same way. Misses are listed, totals by tax rate are compared, and
    ''' the result is written to a report file.
    ''' </summary>
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String, ByVal fecha_desde As String, ByVal fecha_hasta As String)
        ' Counts the unmatched documents from both directions together.
        Dim cont_error As Integer = 0
        Dim dt As New DataTable
        Dim dt_sis As New DataTable
        total_iva10_txt = 0
        total_iva10_sis = 0
        total_iva5_txt = 0
        total_iva5_sis = 0

        iva10_txt = 0
        iva10_sis = 0
        total_exenta_txt = 0
        total_exenta_sis = 0
        monto_total_cab = Nothing

        Dim faltantesEnSistema As String
        Dim faltantesEnTxt As String
        Dim diffTotal As String
        Dim total_sistema As Decimal = 0
        Dim diff10, diff5, diffExenta As Decimal

        dt.Clear()
        ' The imported table must have at least 16 columns read by position, plus the columns
        ' NRODOC, NROTIMBRADO and TIPODOC used by the lookup from the system side.
        dt = SentOrdenTrabajo.Importar(libro, hoja, rango)

        dt_sis.Clear()
        ' The system table must provide TIPO, RUC, NUMVENTA, NROTIMBRADO, TIPODOCUMENTO,
        ' FECHAVENTA and NOMBRE, plus the five amount columns summed below.
        dt_sis = ventas.dtLibroVenta(fecha_desde, fecha_hasta)
        Try
            ' An empty sheet skips all matching but still reaches the report code below, so a
            ' report with empty lists and zero totals is written and opened.
            If dt.Rows.Count > 0 Then
                Dim j As Integer

                Dim totalTXT As Decimal = 0
                Dim miDiferencia As String
                Dim totalPlanilla As String

                Dim ImporteExentaSIS As Decimal
                Dim TotalVenta10SIS As Decimal
                Dim TotalIVA10SIS As Decimal
                Dim TotalVenta5SIS As Decimal
                Dim TotalIVA5SIS As Decimal

                Dim fila As Integer
                Dim arrow_txt As DataRow()
                Dim arrow_sis As DataRow()

                For fila = 0 To dt.Rows.Count - 1
                    If Not IsDBNull(dt.Rows(fila)(0)) Then
                        ' The Object cell is compared with 2 by late binding, so a text cell "2"
                        ' also counts as a detail row, while non-numeric text throws and is shown
                        ' by the outer Catch.
                        If dt.Rows(fila)(0) = 2 Then
                            If IsDBNull(dt.Rows(fila)(0)) Then
                                tipo_registro = "0"
                            Else
                                tipo_registro = dt.Rows(fila)(0)
                            End If

                            If IsDBNull(dt.Rows(fila)(1)) Then
                                ruc = ""
                            Else
                                ruc = dt.Rows(fila)(1)
                            End If

                            If IsDBNull(dt.Rows(fila)(2)) Then
                                dv = "0"
                            Else
                                dv = dt.Rows(fila)(2)
                            End If

                            If IsDBNull(dt.Rows(fila)(3)) Then
                                denom = ""
                            Else
                                denom = dt.Rows(fila)(3)
                            End If

                            If IsDBNull(dt.Rows(fila)(4)) Then
                                tipo_doc = "0"
                            Else
                                tipo_doc = dt.Rows(fila)(4)
                            End If

                            If IsDBNull(dt.Rows(fila)(5)) Then
                                nro_doc = ""
                            Else
                                nro_doc = dt.Rows(fila)(5)
                            End If

                            If IsDBNull(dt.Rows(fila)(6)) Then
                                fecha_doc = ""
                            Else
                                fecha_doc = dt.Rows(fila)(6)
                            End If

                            If IsDBNull(dt.Rows(fila)(7)) Then
                                monto_iva10 = "0"
                            Else

                                monto_iva10 = dt.Rows(fila)(7)
                            End If

                            If IsDBNull(dt.Rows(fila)(8)) Then
                                imp_iva10 = "0"
                            Else
                                imp_iva10 = dt.Rows(fila)(8)
                            End If

                            If IsDBNull(dt.Rows(fila)(9)) Then
                                monto_iva5 = "0"
                            Else
                                monto_iva5 = dt.Rows(fila)(9)
                            End If

                            If IsDBNull(dt.Rows(fila)(10)) Then
                                imp_iva5 = "0"
                            Else
                                imp_iva5 = dt.Rows(fila)(10)
                            End If

                            If IsDBNull(dt.Rows(fila)(11)) Then
                                monto_exenta = "0"
                            Else
                                monto_exenta = dt.Rows(fila)(11)
                            End If

                            If IsDBNull(dt.Rows(fila)(12)) Then
                                monto_total = ""
                            Else
                                monto_total = dt.Rows(fila)(12)
                            End If

                            If IsDBNull(dt.Rows(fila)(13)) Then
                                condicion_venta = "0"
                            Else
                                condicion_venta = dt.Rows(fila)(13)
                            End If

                            If IsDBNull(dt.Rows(fila)(14)) Then
                                cant_cuotas = "0"
                            Else
                                cant_cuotas = dt.Rows(fila)(14)
                            End If

                            If IsDBNull(dt.Rows(fila)(15)) Then
                                timbrado = "0"
                            Else
                                timbrado = dt.Rows(fila)(15)
                            End If

                            ' When the system book returns no rows, detail rows are neither
                            ' matched nor added, so every total taken from the sheet stays zero.
                            If dt_sis.Rows.Count > 0 Then

                                ' Rows with this RUC are not looked up one by one, but their
                                ' amounts still go into the totals below.
                                If ruc <> "44444401" Then

                                    ' The filter is built by string concatenation, so a value
                                    ' containing a single quote breaks the expression and throws;
                                    ' nro_doc 15, timbrado 100 and tipo_doc 1 give NUMVENTA = '15'
                                    ' AND NROTIMBRADO = '100' AND TIPODOCUMENTO = '1'.
                                    arrow_sis = dt_sis.Select("NUMVENTA = '" & nro_doc & "' AND NROTIMBRADO = '" & timbrado & "' AND TIPODOCUMENTO = '" & tipo_doc & "'")
                                    If arrow_sis Is Nothing OrElse arrow_sis.Length = 0 Then
                                        cont_error = cont_error + 1

                                        ' Each miss adds one line of the form number - timbrado -
                                        ' date - name - type.
                                        faltantesEnSistema = faltantesEnSistema & nro_doc & " - " & timbrado & " - " & fecha_doc & " - " & denom & " - " & tipo_doc & vbNewLine
                                    Else
                                        CONT = CONT + 1
                                    End If
                                End If
                                ' The string fields are converted to Decimal with the current
                                ' culture as they are added, so a non-numeric amount cell throws;
                                ' monto_iva10 "1500" added to a total of 0 gives 1500.
                                total_iva10_txt = total_iva10_txt + monto_iva10
                                iva10_txt = iva10_txt + imp_iva10
                                total_iva5_txt = total_iva5_txt + monto_iva5
                                iva5_txt = iva5_txt + imp_iva5
                                total_exenta_txt = total_exenta_txt + monto_exenta
                            End If
                        Else
                            ' Any non-null row whose column 0 is not 2 overwrites this field, so
                            ' the last such row in the sheet sets the grand total.
                            monto_total_cab = dt.Rows(fila)(12)
                        End If
                    End If
                Next

                ' Second pass over the system rows, doing the reverse lookup and the system
                ' totals.
                For fila = 0 To dt_sis.Rows.Count - 1
                    If Not IsDBNull(dt_sis.Rows(fila)(0)) Then

                        ' Only rows whose TIPO is 2 are matched and added to the per-rate system
                        ' totals; every non-null row still adds to total_sistema below.
                        If dt_sis.Rows(fila)("TIPO") = 2 Then
                            If dt.Rows.Count > 0 Then
                                ' For this RUC the row's five amounts are added to totalTXT
                                ' instead of being looked up.
                                If dt_sis.Rows(fila)("RUC") = "44444401" Then
                                    ImporteExentaSIS = dt_sis.Rows(fila)("IMPORTEEXENTA")
                                    TotalVenta10SIS = dt_sis.Rows(fila)("TOTALVENTA10")
                                    TotalIVA10SIS = dt_sis.Rows(fila)("TOTALIVA10")
                                    TotalVenta5SIS = dt_sis.Rows(fila)("TOTALVENTA5")
                                    TotalIVA5SIS = dt_sis.Rows(fila)("TOTALIVA5")

                                    totalTXT = totalTXT + ImporteExentaSIS + TotalVenta10SIS + TotalIVA10SIS + TotalVenta5SIS + TotalIVA5SIS
                                Else
                                    ' The same three values are searched for under the sheet's own
                                    ' column names, with the same quoting rule as the lookup in
                                    ' the first loop.
                                    arrow_txt = dt.Select("NRODOC = '" & dt_sis.Rows(fila)("NUMVENTA") & "' AND NROTIMBRADO = '" & dt_sis.Rows(fila)("NROTIMBRADO") & "' AND TIPODOC = '" & dt_sis.Rows(fila)("TIPODOCUMENTO") & "'")
                                    If arrow_txt Is Nothing OrElse arrow_txt.Length = 0 Then
                                        cont_error = cont_error + 1

                                        faltantesEnTxt = faltantesEnTxt & dt_sis.Rows(fila)("NUMVENTA") & " - " & dt_sis.Rows(fila)("NROTIMBRADO") & " - " & dt_sis.Rows(fila)("FECHAVENTA") & " - " & dt_sis.Rows(fila)("NOMBRE") & " - " & dt_sis.Rows(fila)("TIPODOCUMENTO") & vbNewLine

                                    Else
                                        CONT = CONT + 1

                                    End If

                                End If

                            End If

                            total_iva10_sis = total_iva10_sis + dt_sis.Rows(fila)("TOTALVENTA10")
                            iva10_sis = iva10_sis + dt_sis.Rows(fila)("TOTALIVA10")
                            total_iva5_sis = total_iva5_sis + dt_sis.Rows(fila)("TOTALVENTA5")
                            iva5_sis = iva5_sis + dt_sis.Rows(fila)("TOTALIVA5")
                            total_exenta_sis = total_exenta_sis + dt_sis.Rows(fila)("IMPORTEEXENTA")


                        End If
                        ' Each non-null system row, whatever its TIPO, adds its five amounts to
                        ' total_sistema; exempt 0, sale at 10 of 1000, its tax 100 and both rate-5
                        ' fields 0 add 1100.
                        ImporteExentaSIS = dt_sis.Rows(fila)("IMPORTEEXENTA")
                        TotalVenta10SIS = dt_sis.Rows(fila)("TOTALVENTA10")
                        TotalIVA10SIS = dt_sis.Rows(fila)("TOTALIVA10")
                        TotalVenta5SIS = dt_sis.Rows(fila)("TOTALVENTA5")
                        TotalIVA5SIS = dt_sis.Rows(fila)("TOTALIVA5")

                        total_sistema = total_sistema + ImporteExentaSIS + TotalVenta10SIS + TotalIVA10SIS + TotalVenta5SIS + TotalIVA5SIS
                    End If
                Next

                j = dt.Rows.Count - 1
                ' The last sheet row's column 12 is read as the sheet total; if that cell is
                ' DBNull or non-numeric the conversion throws, and the outer Catch shows the error
                ' before any file is written.
                totalPlanilla = dt.Rows(j)(12)
                If totalTXT <> CDec(dt.Rows(j)(12)) Then
                    miDiferencia = Math.Abs(totalTXT - CDec(dt.Rows(j)(12)))
                End If
                ' monto_total_cab is a field set only by header rows. A sheet without one is
                ' compared against zero, and an empty value makes CDec throw.
                diffTotal = Math.Abs(CDec(monto_total_cab) - total_sistema)

                ' Each difference is an absolute value, so the report shows the size of a gap but
                ' not which side is larger: 1000 against 1200 gives 200.
                diff10 = Math.Abs(total_iva10_txt - total_iva10_sis)
                diff5 = Math.Abs(total_iva5_txt - total_iva5_sis)
                diffExenta = Math.Abs(total_exenta_txt - total_exenta_sis)

                If CONT >= 0 Then
                    MessageBox.Show("Verificación terminada!")
                End If
            Else
                Call Mensajes("No hay registros.. que procesar.. verifique..")
            End If

            Dim file As System.IO.FileStream
            Dim ruta As String
            ruta = System.AppDomain.CurrentDomain.BaseDirectory
            Dim nombre As String
            ' Date.Now.ToString depends on the culture; replacing "/" and ":" with "." removes the
            ' separators that are not allowed in file names, and the file is created in the
            ' application's base folder.
            nombre = ruta & "control_hechauka_ventass_" & Date.Now.ToString.Replace("/", ".").Replace(":", ".") & ".txt"
            Try
                file = System.IO.File.Create(nombre)

                ' The report has these sections: sheet documents not found in the system, system
                ' documents not found in the sheet, each total next to its difference, and the
                ' period that was compared.
                Dim textoInforme As String = "No se encontraron en el sistema las siguientes ventas del TXT: " & System.Environment.NewLine & faltantesEnSistema & System.Environment.NewLine & System.Environment.NewLine & "===================================================================" & System.Environment.NewLine & "No se encontraron en el TXT las siguientes ventas del sistema: " & System.Environment.NewLine & faltantesEnTxt & System.Environment.NewLine & System.Environment.NewLine & "===================================================================" & System.Environment.NewLine & "Total - TXT                                :" & monto_total_cab & System.Environment.NewLine & "Total - Sistema                            :" & total_sistema & System.Environment.NewLine & "Diferencias entre totales                  :" & diffTotal & System.Environment.NewLine & System.Environment.NewLine & "Total Venta IVA 10 - TXT                   :" & total_iva10_txt & System.Environment.NewLine & "Total Venta IVA 10 - Sistema               :" & total_iva10_sis & System.Environment.NewLine & "Diferencias entre totales                  :" & diff10 & System.Environment.NewLine & System.Environment.NewLine & "Total Venta IVA 5  - TXT                   :" & total_iva5_txt & System.Environment.NewLine & "Total Venta IVA 5 - Sistema                :" & total_iva5_sis & System.Environment.NewLine & "Diferencias entre totales                  :" & diff5 & System.Environment.NewLine & System.Environment.NewLine & "Total Exenta - TXT                         :" & total_exenta_txt & System.Environment.NewLine & "Total Exenta - Sistema                     :" & total_exenta_sis & System.Environment.NewLine & "Diferencias entre totales                  :" & diffExenta & System.Environment.NewLine & System.Environment.NewLine & "===================================================================" & System.Environment.NewLine & vbTab & ">>> Periodo del " & fecha_desde & " al " & fecha_hasta & " <<<" & System.Environment.NewLine & "===================================================================" & System.Environment.NewLine

                CONT = 0

                ' A line with the run's timestamp is put before the report text, and the whole
                ' text is encoded as UTF-8 and written in one call.
                Dim bytesInforme() As Byte = New System.Text.UTF8Encoding(True).GetBytes("Control realizado al : " & Date.Now.ToString & System.Environment.NewLine & textoInforme)
                file.Write(bytesInforme, 0, bytesInforme.Length)
                file.Close()

            Catch ex As Exception
                ' A write failure is logged and shown, the stream is closed, and Notepad is not
                ' started.
                System.Diagnostics.Debug.WriteLine(ex.ToString)
                If file IsNot Nothing Then file.Close()
                MsgBox(ex.ToString)
                Exit Sub
            End Try

            Dim reporte As Integer
            ' Shell does not wait for Notepad to close, so the form can be used again while the
            ' report is open.
            reporte = Shell("Notepad.exe " & nombre, AppWinStyle.NormalFocus, False)
        Catch ex As Exception
            ' Catches any error from the comparison, such as a failed cell conversion; when the
            ' error comes before the file is created, no report is written.
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Shows mensaje_desplegar in the WinPopup1 popup, which hides on its own; the string "0" is
    ''' taken as no message and nothing is shown.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = (mensaje_desplegar)
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Replaces dtTelecel with a new, empty table of four columns, so calling it again discards
    ''' every row already loaded.
    ''' </summary>
    Public Sub MakeTableOrdenTrabajo()
        'Creamos el datatable
        dtTelecel = New DataTable("dtTelecel")
        'Creamos las columnas
        Dim columna0 As New DataColumn("Lin", GetType(System.Int64))
        Dim columna1 As New DataColumn("CodCliente", GetType(System.String))
        Dim columna2 As New DataColumn("NumCliente", GetType(System.String))
        Dim columna3 As New DataColumn("Fecha_ingreso", GetType(System.String))
        dtTelecel.Columns.Add(columna0)
        dtTelecel.Columns.Add(columna1)
        dtTelecel.Columns.Add(columna2)
        dtTelecel.Columns.Add(columna3)

    End Sub
    ''' <summary>
    ''' Appends one row whose Lin is the row count plus one, so numbering starts at 1; with 3 rows,
    ''' the new row has Lin 4 and sits at index 3, where the next lines write cero, uno and dos.
    ''' </summary>
    Public Sub MakeDataSetOrdenTrabajo()


        Dim myRow As DataRow
        'Agregamos el elemento en la columna de la tabla
        Dim numLinea As Integer = dtTelecel.Rows.Count + 1
        myRow = dtTelecel.NewRow
        myRow("Lin") = numLinea
        dtTelecel.Rows.Add(myRow)

        dtTelecel.Rows(numLinea - 1).Item("CodCliente") = cero
        dtTelecel.Rows(numLinea - 1).Item("NumCliente") = uno
        dtTelecel.Rows(numLinea - 1).Item("Fecha_ingreso") = dos

    End Sub
#End Region

#Region "Eventos"

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Keys.Enter has the value 13, the same as the carriage-return character code, so Enter
        ' moves focus on; a NUL character is marked handled and dropped.
        Select Case CShort(Asc(e.KeyChar))
            Case Keys.Enter
                FlatComboBox1.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Select Case CShort(Asc(e.KeyChar))
            Case Keys.Enter
                cmdAceptar.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' A path typed by hand is used like one picked in the dialog; leaving the box empty clears
    ''' directorio but keeps the old sheet list in the combo.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        directorio = TextBox1.Text
        If directorio <> "" Then
            FlatComboBox1.Items.Clear()
            LeerOtroT()
            Me.Refresh()
        End If
        FlatComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Configuraciones runs after Limpiar, so the window state and colours read from the XML are
    ''' applied to a form that has already been reset.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Principal.AsignarEventos(Me)
        Call Limpiar()
        Call Configuraciones()
    End Sub

    ''' <summary>
    ''' It has no Handles clause. The worker thread is joined right after it starts, so the UI
    ''' thread waits for it just as it would for a direct call.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim hiloOtroT As New System.Threading.Thread(AddressOf LeerArchivoTEMPORAL_LLAMAR)
        hiloOtroT.Start()
        hiloOtroT.Join()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LeerArchivoTEMPORAL_LLAMAR()
        Call LeerArchivoTEMPORAL(TextBox1.Text, FlatComboBox1.Text, "")
    End Sub

    ''' <summary>
    ''' Builds an INSERT statement text from columns 0 and 1 of each imported row and writes it only
    ''' to the debug output; no database call is made here.
    ''' </summary>
    Private Sub LeerArchivoTEMPORAL(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim dt As New DataTable
        dt.Clear()
        dt = SentOrdenTrabajo.Importar(libro, hoja, rango)
        Try
            If dt.Rows.Count > 0 Then
                Dim j As Integer
                For j = 0 To dt.Rows.Count - 1
                    System.Diagnostics.Debug.WriteLine("INSERT INTO RUBRO(CODRUBRO, CODLINEA, CODUSUARIO, CODEMPRESA, NUMRUBRO, DESRUBRO, FECGRA) VALUES((SELECT MAX(CODRUBRO)+1 FROM RUBRO), NULL, 1, 1, '" & dt.Rows(j)(0) & "', '" & dt.Rows(j)(1) & "',GETDATE() )")
                Next
            Else
                Call Mensajes("No hay registros.. que procesar.. verifique..")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub FlatComboBox1_QueryAccessibilityHelp(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryAccessibilityHelpEventArgs) Handles FlatComboBox1.QueryAccessibilityHelp

    End Sub

    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Leaving the combo with a sheet name enables the date fields, the same as choosing a workbook
    ''' does.
    ''' </summary>
    Private Sub FlatComboBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox1.Validated
        If FlatComboBox1.Text <> "" Then
            Label2.Enabled = True
            Label3.Enabled = True
            Fecha1.Enabled = True
            Fecha2.Enabled = True
        End If
    End Sub

#Region "     --- Fecha1 ---   --- Fecha2 ---   "
    ''' <summary>
    ''' Up and Down move focus around a loop of three controls: combo, Fecha1, Fecha2, then back to
    ''' the combo.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                FlatComboBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Select Case CShort(Asc(e.KeyChar))
            Case Keys.Enter
                Fecha2.Focus()
            ' Character code 42 is the asterisk; typing it shows Fecha1's message text through
            ' Principal.Mensaje.
            Case 42
                Principal.Mensaje(Fecha1.Mensaje)
        End Select
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Each time the field is left, its message text is shown in the main window.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Principal.Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                FlatComboBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Select Case CShort(Asc(e.KeyChar))
            Case Keys.Enter
                ' Enter in the last date field moves focus to cmdAceptar, so the whole form can be
                ' filled in from the keyboard.
                Me.cmdAceptar.Focus()
            Case 42
                Principal.Mensaje(Fecha2.Mensaje)
        End Select
    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Principal.Mensaje(Fecha2.Mensaje)
    End Sub
#End Region
#End Region

End Class
