Imports System.IO
Imports System.Text
Imports SentOTTelecel
Imports SentOrdenTelecel
Imports SentEventoEstado
Imports SentClientes
Imports SentProiveedor
Imports SentRubro
Imports SentFamilia
Imports SentProducto
Imports SentLista
Imports SentPrecio
Imports SentLinea

''' <summary>
''' Form that imports product prices from a chosen Excel worksheet into the price tables of one
''' branch: the user picks a workbook, picks a sheet whose name must match a branch description, and
''' the import writes a summary message and a text log.
''' </summary>
Public Class productosprecio
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
        ' Builds the dtTelecel columns here so the table already has its schema when Limpiar
        ' clears its rows during Load.
        MakeTableOrdenTrabajo()
        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
    End Sub

    Private SentOrdenTrabajo As New SentOTTelecel.Orden
    Private Clientes As New SentClientes.Clientes
    Private Proveedor As New SentProiveedor.Proveedor
    Private Producto As New SentProducto.Producto
    Private Precio As New SentPrecio.Precio
    Private SentFamilia As New SentFamilia.Familia
    Private SentLinea As New SentLinea.sentLinea
    Private SentRubro As New SentRubro.Rubro
    Private SentLista As New SentLista.sentLista
    ''' <summary>
    ''' Full path of the chosen workbook, or empty when none is chosen; it is set by the file dialog
    ''' on OK or by typing in TextBox1.
    ''' </summary>
    Private directorio As String = ""
    Dim Archivos As System.Windows.Forms.OpenFileDialog
    Public dtTelecel As New DataTable
    Public Orden As String
    ''' <summary>
    ''' Counters for the last import: CONT counts inserted prices and MODIF counts updated prices.
    ''' LeerArchivo resets both before it reads any row.
    ''' </summary>
    Public CONT, MODIF As Integer
    ''' <summary>
    ''' Shared cell buffers: LeerArchivo fills them for each row it reads, and
    ''' MakeDataSetOrdenTrabajo reads cero, uno and dos from them.
    ''' </summary>
    Dim dos, uno, tres, cuatro, cinco, seis, siete, ocho, cero, nueve, diez, once, doce, trece, catorce, quince, dieciseis As String

    ''' <summary>
    ''' Keeps the picked color names in Color1 and Color2, then repaints so OnPaintBackground draws
    ''' the gradient with the new colors.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Refresh()
    End Sub
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Reads the user settings for this window from the XML configuration and applies the window
    ''' state and both gradient colors.
    ''' </summary>
    Public Sub Configuraciones()
        Dim g_oXMLDoc As New Xml.XmlDocument
        ' With no resolver, loading the file does not fetch external DTDs or entities.
        g_oXMLDoc.XmlResolver = Nothing
        Dim currentAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim codeBase As String = _
           currentAssembly.Location
        Dim info As IO.FileInfo = New IO.FileInfo(codeBase)

        ' The configuration file is read from the folder that holds the running assembly, not from
        ' the current directory.
        g_oXMLDoc.Load(info.DirectoryName & "\ElriVo.xml")
        Dim oElement As Xml.XmlNode
        ' Each child of configuration/Usuario is visited. Every "add" element must carry both key
        ' and value attributes, because GetNamedItem returns Nothing for a missing one and reading
        ' .Value would then throw.
        For Each oElement In g_oXMLDoc("configuration")("Usuario")
            If oElement.Name = "add" Then 'como se van a venir Todos los elementos de Usuario lo vamos a filtrar con IF
                If oElement.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajo" Then
                    If oElement.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If oElement.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor1" Then
                    TopLeftColor.Color = ColorGuardado(oElement.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oElement.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor2" Then
                    BottomRightColor.Color = ColorGuardado(oElement.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from the top-left color to the
    ''' bottom-right color instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Drawing.Brush = Nothing
        ' The empty Catch swallows any drawing failure. One example is a zero-sized client area
        ' while minimized, where LinearGradientBrush throws, and in that case the background is
        ' simply left unpainted.
        Try
            brush = New _
            System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' Finally disposes the brush even when the fill failed. The Nothing check covers the
            ' case where the constructor itself threw.
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form to its starting state: no path, no sheet, no rows in dtTelecel, and focus on
    ''' the browse button.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        FlatComboBox1.Text = ""

        dtTelecel.Rows.Clear()
        cmdUbicacion.Focus()

    End Sub
    ''' <summary>
    ''' Browse button: it asks for a workbook, shows its path and fills the sheet list. The dialog
    ''' result is ignored, so on cancel directorio keeps its previous value and that workbook's
    ''' sheets are listed again.
    ''' </summary>
    Private Sub cmdUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicacion.Click
        SeleccionarDirectorio()
        ' Cleared first because Leerotro only appends sheet names.
        FlatComboBox1.Items.Clear()
        TextBox1.Text = directorio
        If Not directorio = "" Then
            'Cargando hoja.................
            Leerotro(directorio)
            Refresh()
        End If
        FlatComboBox1.Focus()
    End Sub
    Private Sub LeerOtroT()
        Leerotro(directorio)
    End Sub
    ''' <summary>
    ''' Shows the open-file dialog and returns True only on OK. The chosen file is left in
    ''' directorio, and the dialog is disposed on both paths.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean
        Archivos = New OpenFileDialog()
        Archivos.Title = "Seleccione el Archivo de origen...."
        ' Two filter entries, one for .xls and one for .xlsx, with .xls shown first.
        Archivos.Filter = "Todos los Archivos de Microsoft Excel(*.xls)|*.xls|(*.xlsx)|*.xlsx"
        If Archivos.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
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
    ''' Opens the workbook through Excel automation, adds the name of each of its worksheets to
    ''' FlatComboBox1, and then quits Excel.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)

        Dim objEx As Object
        Dim objLib As Object
        Dim objHoja As Object
        Dim i As Integer

        'Creo una instancia de la hoja de excel
        Me.Refresh()

        ' Any failure below jumps to ErrLeer, which shows the error text and shuts Excel down.
        On Error GoTo ErrLeer
        ' Late binding through Object variables starts Excel itself, so Excel must be installed on
        ' the machine.
        objEx = CreateObject("Excel.Application")

        'Elimino los mensajes de Alerta que aparecen en pantalla
        objEx.DisplayAlerts = False

        'Accedo al método Open de Workbooks, le paso como parámetro el libro en cuestión
        objLib = objEx.Workbooks.Open(PathLibro)

        'Buscar las hojas que existen en el libro seleccionado
        For i = 1 To objLib.Worksheets.Count
            ' Sheets are indexed from 1, so i runs from 1 to the worksheet count.
            objHoja = objLib.Sheets(i)
            objHoja.Select()

            FlatComboBox1.Items.Add(objHoja.Name)

        Next

        'Cierro la conexión y libero los objetos usados
        objLib = Nothing
        objEx.Quit()
        objHoja = Nothing
        objEx = Nothing
        ' Preselects the first sheet so that FlatComboBox1.Text is never empty when the user
        ' accepts right away.
        FlatComboBox1.SelectedIndex = 0
        ' Leaves before the label so the normal path does not run the error handler.
        Exit Sub

ErrLeer:
        MsgBox(Err.Description)
        ' From here errors are ignored, so cleanup goes on even when Quit fails, for example when
        ' CreateObject itself failed and objEx is Nothing.
        On Error Resume Next

        objEx.Quit()

        objLib = Nothing
        objEx = Nothing

    End Sub

    ''' <summary>
    ''' Fills the sheet list from the workbook like Leerotro, but first checks that the file exists
    ''' and sets no error handler.
    ''' </summary>
    Private Sub LeerotroOriginal(ByVal PathLibro As String)

        Dim objEx As Object
        Dim objLib As Object
        Dim objHoja As Object
        Dim i As Integer

        ' Dir returns an empty string when no file matches the path, so a zero length means the
        ' workbook does not exist.
        If Len(Dir(PathLibro)) = 0 Then

            MsgBox("El archivo xls que especificó no existe. Verifique la ruta", MsgBoxStyle.Critical)
            Exit Sub

        End If

        'Creo una instancia de la hoja de excel
        Me.Refresh()

        objEx = CreateObject("Excel.Application")

        'Elimino los mensajes de Alerta que aparecen en pantalla
        objEx.DisplayAlerts = False
        Me.Refresh()

        'Accedo al método Open de Workbooks, le paso como parámetro el libro en cuestión
        objLib = objEx.Workbooks.Open(PathLibro)

        'Buscar las hojas que existen en el libro seleccionado
        For i = 1 To objLib.Worksheets.Count
            objHoja = objLib.Sheets(i)
            objHoja.Select()

            FlatComboBox1.Items.Add(objHoja.Name)

        Next

        ''Cierro la conexión y libero los objetos usados
        objLib = Nothing
        objEx.Quit()
        objHoja = Nothing
        objEx = Nothing
        FlatComboBox1.SelectedIndex = 0
        Exit Sub

        MsgBox(Err.Description)
        On Error Resume Next

        objEx.Quit()

        objLib = Nothing
        objEx = Nothing

    End Sub

    ''' <summary>
    ''' Accept button: after confirmation and a check that the path and sheet are both filled in, it
    ''' runs the import and closes the form with OK. If the user answers No, both fields are cleared
    ''' instead.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If MsgBox("Verifico el orden de la planilla?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ordenes de Trabajos") = MsgBoxResult.Yes Then

            If TextBox1.Text = "" Then
                Principal.Mensaje("Ingrese la Ubicación del Archivo", Nothing)
                TextBox1.Focus()
                Exit Sub
            End If
            If FlatComboBox1.Text = "" Then
                Principal.Mensaje("Ingrese el nombre de la Hoja de la Planilla", Nothing)
                FlatComboBox1.Focus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            ' An empty range is passed, so the choice of cells is left to ImportarEXPRECIO.
            LeerArchivo(TextBox1.Text, FlatComboBox1.Text, "")
            Me.Cursor = Cursors.Default
            TextBox1.Text = ""
            FlatComboBox1.Items.Clear()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            TextBox1.Text = ""
            FlatComboBox1.Text = ""

        End If

    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub

    Private Sub LeerArchivoT()
        LeerArchivo(TextBox1.Text, FlatComboBox1.Text, "")
    End Sub
    ''' <summary>
    ''' Imports one sheet. Row 0 holds the price-list names, and data starts at row 2. Column 0 is
    ''' the barcode, column 1 the description, then one group of four columns per list: base price,
    ''' promotion price, valid-from date, valid-to date. Problem rows go into errorc.
    ''' </summary>
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim errores As Integer = 0
        Dim cant_reg As Integer
        Dim secuencia As Integer
        Dim K2 As Integer
        Dim fila As Integer
        Dim fila2 As Integer
        Dim col As Integer
        Dim dec_lista As Long
        Dim coeficiente As String
        Dim nom_ar As String

        Dim ds As DataTable

        ds = New DataTable
        ' Sized 0 to 30, so a sheet with more than 31 lists goes out of range and ends in the
        ' outer Catch.
        Dim lista(0 To 30) As String
        Dim lista_aux(0 To 30) As String
        Dim errorc As String = ""
        ds.Clear()
        ds = SentOrdenTrabajo.ImportarEXPRECIO(libro, hoja, rango)

        CONT = 0
        MODIF = 0
        errores = 0
        cant_reg = 0

        Dim codsucursal As Long
        Try
            'Validamos que existe sucursal en planilla
            codsucursal = Principal.funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, Principal.EmpCodigo)
            If codsucursal = 0 Then
                MessageBox.Show("Sucursal '" & hoja & "'no existe.!")
                Exit Sub
            End If

            If ds.Rows.Count > 0 Then
                If Not (ds.Columns.Count - 2) = 0 Then
                    ' Requires a whole number of 4-column groups. For example, 10 columns give
                    ' (10-2)/4 = 2 lists, while 9 columns give 7 Mod 4 = 3 and are rejected.
                    If ((ds.Columns.Count - 2) Mod 4) = 0 Then
                        cant_reg = (ds.Columns.Count - 2) / 4
                        ' List names are read from row 0 at columns 3, 7, 11 and so on, which is
                        ' the second column of each group.
                        secuencia = 3
                        For K2 = 0 To cant_reg - 1
                            lista(K2) = ds.Rows(0).Item(secuencia)
                            secuencia = secuencia + 4
                            dec_lista = Principal.funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "DESLISTA", lista(K2), Principal.EmpCodigo)
                            If dec_lista = 0 Then
                                ' Creates a list that is missing by name. The lookup on the next
                                ' lines then runs again to get the new list's code.
                                Call SentLista.Insertar("'+CAST(@CODIGO AS CHAR)+'", lista(K2), 1, 1, 1, 0, 1, 0, "")
                            End If
                            ' lista_aux keeps the list name for the log messages, and lista is
                            ' overwritten with the numeric list code used in the price queries.
                            lista_aux(K2) = lista(K2)
                            lista(K2) = Principal.funcion.Validar_Tabla("CODLISTA", "TIPOLISTA", "DESLISTA", lista(K2), Principal.EmpCodigo)
                        Next
                    Else
                        MessageBox.Show("Las listas no se cargaron correctamente!", "Advertencia")
                        Exit Sub
                    End If
                Else
                    MessageBox.Show("No hay listas!", "Advertencia")
                    Exit Sub
                End If
                ' Data rows start at index 2, after the list-name row and the row that follows it.
                For fila = 2 To ds.Rows.Count - 1
                    ' The first row with a blank barcode ends the import, so any rows below it are
                    ' never read.
                    If IsDBNull(ds.Rows(fila)(0)) Then
                        uno = ""
                        Exit For
                    Else
                        uno = ds.Rows(fila)(0)
                    End If
                    If IsDBNull(ds.Rows(fila)(1)) Then
                        dos = ""
                    Else
                        dos = ds.Rows(fila)(1)
                    End If
                    Dim fechaactu As Date = Today
                    Dim hora As String = fechaactu.ToShortDateString
                    'verificamos que exista codigo de barra en el sistema
                    Dim resultado As Long = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", uno, Principal.EmpCodigo)
                    If resultado = 0 Then
                        ' An unknown barcode counts every list of the row as unprocessed. With 3
                        ' lists, errores grows by 3. The fila + 1 in the log gives a 1-based row
                        ' position.
                        errores = errores + cant_reg
                        errorc = errorc & ">>> En fila: " & fila + 1 & ">>> ERROR CON EL PRODUCTO! CODIGO DE BARRA:[" & uno & "] DESCRIPCION:[" & dos & "] <<<" & Environment.NewLine
                    Else
                        ' Columns start at 2 for the first group. Each pass of the inner loop
                        ' moves col forward by exactly 4, on both branches below.
                        col = 2
                        For fila2 = 0 To cant_reg - 1

                            If IsDBNull(ds.Rows(fila)(col)) Then
                                tres = ""
                            Else
                                tres = ds.Rows(fila)(col)
                            End If
                            col = col + 1
                            If IsDBNull(ds.Rows(fila)(col)) Then
                                cuatro = ""
                            Else
                                cuatro = ds.Rows(fila)(col)
                            End If
                            ' Gets the product's VAT code and then that code's coefficient, which
                            ' is used to divide the sheet prices.
                            coeficiente = Principal.funcion.Validar_Tabla("CODIVA", "PRODUCTOS", "CODPRODUCTO", resultado, Principal.EmpCodigo)
                            coeficiente = Principal.funcion.Descripcion_Tabla("COHEFICIENTE", "IVA", "CODIVA", coeficiente, Principal.EmpCodigo)
                            If Not tres = "" Then
                                ' Divides the price by the coefficient and rounds to 5 decimals.
                                ' For example, 121 with a coefficient of 1.21 becomes 100.
                                tres = (Convert.ToDouble(CDec(tres)) / Val(coeficiente)).ToString
                                tres = Math.Round(CDec(tres), 5)
                                ' Turns a decimal comma into a dot so the value can be placed
                                ' straight into the SQL condition built further down.
                                tres = tres.Replace(",", ".")

                            End If
                            If Not cuatro = "" Then
                                cuatro = (Convert.ToDouble(CDec(cuatro)) / Val(coeficiente)).ToString
                                cuatro = Math.Round(CDec(cuatro), 5)
                                cuatro = cuatro.Replace(",", ".")
                            End If
                            col = col + 1
                            ' Without a promotion price the two date columns are skipped, and both
                            ' dates stay empty.
                            If cuatro = "" Then
                                cinco = ""
                                seis = ""
                                col = col + 2
                            Else
                                If IsDBNull(ds.Rows(fila)(col)) Then
                                    seis = ""
                                Else
                                    seis = ds.Rows(fila)(col)
                                End If
                                col = col + 1
                                If IsDBNull(ds.Rows(fila)(col)) Then
                                    cinco = ""
                                Else
                                    cinco = ds.Rows(fila)(col)
                                End If
                                col = col + 1
                            End If
                            If Not tres = "" Then
                                ' The fifth argument is added to the WHERE clause. This checks
                                ' whether a price already exists for this branch, product and list
                                ' in currency 1.
                                If Principal.funcion.Validar_Tabla("CODSUCURSAL", "PRECIO", "CODSUCURSAL", codsucursal, Principal.EmpCodigo & " and codproducto = " & resultado & " and codlista = " & lista(fila2) & " and codmoneda = 1 ") < 1 Then
                                    ' A new price gets the raw strings, with empty dates passed as
                                    ' empty strings. The sheet name in upper case is stored with
                                    ' it.
                                    Call Precio.Insertar(0, codsucursal, 0, resultado, 0, Principal.UsuCodigo, Principal.EmpCodigo, tres, lista(fila2), 0, 0, 0, 0, Date.Now.ToString, seis, cinco, cuatro, UCase(hoja))
                                    CONT = CONT + 1
                                Else
                                    'Actualizamos
                                    If cuatro = "" Then
                                        ' From here the values are turned into SQL literals: an
                                        ' empty promotion becomes 0, an empty date becomes NULL,
                                        ' and a date becomes a quoted midnight timestamp with its
                                        ' quotes doubled.
                                        cuatro = "0"
                                    End If
                                    If cinco = "" Then
                                        cinco = "NULL"
                                    Else
                                        cinco = "'" & cinco.Replace("'", "''") & " 00:00:00.000'"
                                    End If
                                    If seis = "" Then
                                        seis = "NULL"
                                    Else
                                        seis = "'" & seis.Replace("'", "''") & " 00:00:00.000'"
                                    End If
                                    ' Updates only when at least one of base price, promotion or
                                    ' dates differs from the stored row.
                                    If Principal.funcion.Validar_Tabla("CODSUCURSAL", "PRECIO", "CODSUCURSAL", codsucursal, Principal.EmpCodigo & " and codproducto = " & resultado & " and codlista = " & lista(fila2) & " and codmoneda = 1 and (precioventa != " & tres & " OR preciopromocion != " & cuatro & " OR vigenciadesde != " & seis & " OR vigenciahasta != " & cinco & ") ") > 0 Then
                                        ' Unlike Insertar, this call receives the dates already in
                                        ' SQL literal form, either quoted or NULL.
                                        Precio.Modificar_PRECIOS(codsucursal, resultado, Principal.EmpCodigo, lista(fila2), tres, cuatro, seis, cinco, Principal.UsuCodigo, UCase(hoja))
                                        MODIF = MODIF + 1
                                    Else
                                        'Descontar linea
                                        errores = errores + 1
                                        ' A price equal to the stored one is counted in errores
                                        ' and logged as not modified.
                                        errorc = errorc & ">>> En fila: " & fila + 1 & ">>> Precio NO MODIFICADO, Producto:[" & uno & "] [" & dos & "], Lista:[" & lista_aux(fila2) & "]   Precio Promocion:[" & cuatro & "]   Vigencia Desde:[" & seis & "]   Vigencia:[" & cinco & "] <<<" & Environment.NewLine
                                    End If
                                End If

                            Else
                                ' A list with an empty base price is neither inserted nor updated,
                                ' and it is logged together with its other values.
                                errores = errores + 1
                                errorc = errorc & ">>> En fila: " & fila + 1 & ">>> Precio NO INSERTADO, Producto:[" & uno & "] [" & dos & "], Lista:[" & lista_aux(fila2) & "]   Precio Base:[" & tres & "]   Precio Promocion:[" & cuatro & "]   Vigencia Desde:[" & seis & "]   Vigencia Hasta:[" & cinco & "] <<<" & Environment.NewLine
                                'seguimos con la carga
                            End If
                        Next
                    End If

                Next
                ' CONT never goes below 0, so the summary and the log are produced after every
                ' import that reaches this point.
                If Not CONT < 0 Then

                    MessageBox.Show("Insertados  : " & CONT & Environment.NewLine & "Modificados : " & MODIF & Environment.NewLine & "Sin procesar: " & errores, "Finalizó la migración")

                    CONT = 0

                    'PARA EL LOG EN TXT
                    nom_ar = System.AppDomain.CurrentDomain.BaseDirectory
                    ' The log sits in the application folder. Slashes and colons in the timestamp
                    ' become dots so the text is a valid file name.
                    nom_ar = nom_ar & "ProductoPrecio_" & Date.Now.ToString.Replace("/", ".").Replace(":", ".") & ".txt"
                    Try
                        ' Create the file.
                        Dim fs As FileStream = File.Create(nom_ar)
                        ' Add text to the file.
                        Dim info As Byte() = New UTF8Encoding(True).GetBytes("Operacion de migrar precios de productos en sucursal [" & hoja & "] realizado al : " & Date.Now.ToString & Environment.NewLine & errorc)
                        ' The header line and all collected errorc lines are written in a single
                        ' block.
                        fs.Write(info, 0, info.Length)
                        fs.Close()

                    Catch ex As Exception
                        Debug.WriteLine(ex.ToString())
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        ' If the log cannot be written, the error is shown and Notepad is not
                        ' opened.
                        Exit Sub
                    End Try

                    ' Opens the log in Notepad so the user can review the rows that were skipped.
                    Shell("Notepad.exe " & nom_ar, vbNormalFocus)

                End If

            Else
                Mensajes("No hay registros.. que procesar.. verifique..")
            End If

        Catch ex As Exception
            ' Any other failure, such as a bad number conversion or an overflow of the list
            ' arrays, stops the import and shows the full exception. Rows already saved stay
            ' saved.
            MsgBox(ex.ToString)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Shows a self-hiding popup with the given text. The text "0" is treated as no message.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)

        If Not mensaje_desplegar = "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If

    End Sub
    ''' <summary>
    ''' Replaces dtTelecel with a new table of four columns: a numeric line number and three text
    ''' fields.
    ''' </summary>
    Public Sub MakeTableOrdenTrabajo()
        'Now Make the DataSet
        dtTelecel = New DataTable("dtTelecel")
        Dim column1 As DataColumn = _
           New DataColumn("Lin", GetType(System.Int64))
        Dim column2 As DataColumn = _
           New DataColumn("CodCliente", GetType(System.String))
        Dim column3 As DataColumn = _
           New DataColumn("NumCliente", GetType(System.String))
        Dim column4 As DataColumn = _
          New DataColumn("Fecha_ingreso", GetType(System.String))

        dtTelecel.Columns.Add(column1)
        dtTelecel.Columns.Add(column2)
        dtTelecel.Columns.Add(column3)
        dtTelecel.Columns.Add(column4)
    End Sub
    Public Sub MakeDataSetOrdenTrabajo()
        Dim w_codigo As Integer


        ' Line numbers are 1-based and follow the current row count. With 2 rows, the new row is
        ' numbered 3.
        w_codigo = dtTelecel.Rows.Count + 1

        Dim r As DataRow = dtTelecel.NewRow
        r("Lin") = w_codigo

        dtTelecel.Rows.Add(r)
        ' Index w_codigo - 1 points to the row just added only while rows are only ever appended
        ' to the table.
        dtTelecel.Rows(w_codigo - 1).Item("CodCliente") = cero
        dtTelecel.Rows(w_codigo - 1).Item("NumCliente") = uno
        dtTelecel.Rows(w_codigo - 1).Item("Fecha_ingreso") = dos
    End Sub
    ''' <summary>
    ''' Enter moves focus to the sheet list, the same step that follows choosing a file with the
    ''' button.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            FlatComboBox1.Focus()

        End If

        ' A key press with character code 0 is marked handled so the text box never receives it.
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            cmdAceptar.Focus()

        End If

        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A path typed by hand is treated like a browsed one, and the sheet list is rebuilt from it.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.Validated
        directorio = TextBox1.Text
        If Not directorio = "" Then
            'Cargando Proveedor.........
            FlatComboBox1.Items.Clear()
            LeerOtroT()
            Refresh()
        End If
        FlatComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Limpiar runs before Configuraciones. Setting the colors from configuration raises
    ''' ColorChanged, which repaints the form with the saved gradient.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        Limpiar()
        Configuraciones()
    End Sub

    Private Sub FlatComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedIndexChanged

    End Sub
End Class
