' Imports inventory counts from an Excel workbook into the database for one branch. The user picks
' a workbook with cmdUbicacion or types its path, and Leerotro opens it through late-bound Excel
' automation to list its sheet names in FlatComboBox1. cmdAceptar then passes the path and the
' chosen sheet to LeerArchivo. LeerArchivo reads the rows through SentOrdenTrabajo.Importar,
' matches the sheet name to a branch and each barcode to a product, and creates inventory headers
' and detail lines through Inventario. Rejected rows go to a text report that opens in Notepad. At
' load, the window state and the background gradient colors come from an XML file beside the
' executable.
Imports BD
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Reflection
Imports WinPopup

Public Class inventariomigr
    Inherits System.Windows.Forms.Form

    Dim SentOrdenTrabajo As New SentOTTelecel.Orden
    Dim Clientes As New SentClientes.Clientes
    Dim Proveedor As New SentProiveedor.Proveedor
    Dim Inventario As New SentIventario.Inventario
    Dim Producto As New SentProducto.Producto
    Dim ProductoSucursal As New SentProductosucursal.Productosucursal
    Dim SentFamilia As New sentFamilia.Familia
    Dim SentLinea As New SentLinea.sentLinea
    Dim SentRubro As New sentRubro.Rubro
    Dim directorio As String = ""
    Dim Archivos As System.Windows.Forms.OpenFileDialog
    Public dtTelecel As New DataTable()
    Public Orden As String
    Public CONT As Integer
    ''' <summary>
    ''' Buffers for the current row shared across methods: LeerArchivo fills uno through cinco from
    ''' columns 0 to 4, and MakeDataSetOrdenTrabajo copies cero, uno and dos into dtTelecel.
    ''' </summary>
    Dim dos, uno, tres, cuatro, cinco, seis, siete, ocho, cero, nueve, diez, once, doce, trece, catorce, quince, dieciseis As String
    Dim _17, _18, _19, _20, _21, _22, _23, _24, _25, _26, _27 As String
    Dim Color1, Color2 As String

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        MakeTableOrdenTrabajo()

    End Sub

#End Region

    ''' <summary>
    ''' Refresh forces a repaint so OnPaintBackground redraws the gradient; painting reads the
    ''' controls' colors directly, not Color1 or Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Walks the child nodes of configuration/Usuario and acts only on "add" elements. Key
    ''' PlanillaOrdenTrabajo with value "1" maximizes the form, and any other value gives a normal
    ''' window. The two color keys pass their value to ColorGuardado. No handler is set here, so a
    ''' missing file or a node without a key attribute throws into the Load handler.
    ''' </summary>
    Sub Configuraciones()
        Dim properties As System.Reflection.Assembly
        Dim myXMLDOC As XmlDocument
        Dim myNode As XmlNode
        Dim mynode1 As XmlNode
        Dim file As FileInfo
        properties = properties.GetExecutingAssembly()
        Dim i As String = properties.Location
        Dim myn = i
        myn = System.IO.Path.GetDirectoryName(i)
        file = New FileInfo(myn & "\ElriVo.xml")
        myXMLDOC = New XmlDocument()
        ' With no resolver, Load fetches no external DTDs or entities referenced by the file.
        myXMLDOC.XmlResolver = Nothing
        myXMLDOC.Load(file.FullName)
        ' If either element is absent, Item returns Nothing and the For Each throws a
        ' NullReferenceException.
        For Each myNode In myXMLDOC.Item("configuration").Item("Usuario")
            Dim Existe As Boolean = False
            If myNode.Name = "add" Then
                If (myNode.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajo") Then
                    If (myNode.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                Existe = myNode.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor1"
                If Existe = True Then
                    Me.TopLeftColor.Color = ColorGuardado(myNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                Existe = myNode.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor2"
                If Existe = True Then
                    Me.BottomRightColor.Color = ColorGuardado(myNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from the top-left color to the bottom-right
    ''' color. The LinearGradientBrush constructor throws for a zero-width or zero-height rectangle,
    ''' as when the form is minimized. The empty Catch then skips painting, and b stays Nothing,
    ''' hence the check before Dispose.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            b = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If b IsNot Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Resets the path and sheet inputs and the work table, then puts focus on the browse button as
    ''' the first step.
    ''' </summary>
    Private Sub Limpiar()

        Me.TextBox1.Text = ""
        Me.FlatComboBox1.Text = ""
        dtTelecel.Rows.Clear()
        Me.cmdUbicacion.Focus()
    End Sub
    ''' <summary>
    ''' The combo is cleared before the new sheet list is read so that names from two workbooks
    ''' never mix. If the dialog is cancelled, directorio keeps its earlier value, so a previously
    ''' chosen workbook is shown and listed again.
    ''' </summary>
    Private Sub cmdUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicacion.Click
        Me.SeleccionarDirectorio()
        FlatComboBox1.Items.Clear()
        Me.TextBox1.Text = directorio
        If directorio = "" Then
        Else
            ' The sheet names are read on the UI thread, so the combo box is filled
            ' before it receives focus.
            LeerOtroT()
            Me.Refresh()
        End If
        FlatComboBox1.Focus()
    End Sub
    Private Sub LeerOtroT()
        Leerotro(directorio)
    End Sub
    ''' <summary>
    ''' Stores the chosen file in directorio only on OK. The filter offers two entries, .xls and
    ''' .xlsx, and the dialog is disposed on both paths.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean
        Archivos = New System.Windows.Forms.OpenFileDialog
        Archivos.Title = "Seleccione el Archivo de origen...."
        Archivos.Filter = "Todos los Archivos de Microsoft Excel(*.xls)|*.xls|(*.xlsx)|*.xlsx"
        If Archivos.ShowDialog() = DialogResult.OK Then
            directorio = Archivos.FileName()
            Archivos.Dispose()
            Principal.MDI.Refresh()
            Return True
        End If
        Archivos.Dispose()
        Return False
    End Function
    ''' <summary>
    ''' Starts Excel through late-bound COM, opens the workbook, and appends every sheet name in
    ''' order 1 to Count. It then quits Excel and selects the first name. DisplayAlerts False keeps
    ''' Excel from showing prompts, so Quit does not wait on a dialog.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)
        Me.Refresh()
        Dim ObjetoApp As Object, Libro As Object, Hoja As Object
        Dim n As Integer
        On Error GoTo ManErr
        ObjetoApp = CreateObject("Excel.Application")
        With ObjetoApp
            .DisplayAlerts = False
            .Workbooks.Open(PathLibro)
            For n = 1 To .Worksheets.Count
                Hoja = .Sheets(n)
                Hoja.Select()
                Me.FlatComboBox1.Items.Add(Hoja.Name)
            Next
            .Quit()
        End With
        Libro = Nothing
        ObjetoApp = Nothing
        ' An Excel workbook always holds at least one sheet, so index 0 exists after a successful
        ' open.
        FlatComboBox1.SelectedIndex = 0
        Exit Sub
' Any failure above lands here and shows Excel's message. Resume Next makes the cleanup Quit
' ignore its own error, for example when CreateObject failed and ObjetoApp is Nothing.
ManErr:
        MsgBox(Err.Description)
        On Error Resume Next
        ObjetoApp.Quit()
        Libro = Nothing
        ObjetoApp = Nothing
    End Sub
    ''' <summary>
    ''' Same sheet listing as Leerotro, but it first checks the file with Dir, whose empty result
    ''' means no file matches the path.
    ''' </summary>
    Private Sub LeerotroOriginal(ByVal PathLibro As String)
        If Len(Dir(PathLibro)) = 0 Then
            MsgBox("El archivo xls que especificó no existe. Verifique la ruta", MsgBoxStyle.Critical)
        Else
            Me.Refresh()
            Dim ObjetoApp As Object, Libro As Object, Hoja As Object
            Dim n As Integer
            ObjetoApp = CreateObject("Excel.Application")
            With ObjetoApp
                .DisplayAlerts = False
                Me.Refresh()
                .Workbooks.Open(PathLibro)
                For n = 1 To .Worksheets.Count
                    Hoja = .Sheets(n)
                    Hoja.Select()
                    Me.FlatComboBox1.Items.Add(Hoja.Name)
                Next
                .Quit()
            End With
            Libro = Nothing
            ObjetoApp = Nothing
            FlatComboBox1.SelectedIndex = 0
            Exit Sub
ManErr:
            MsgBox(Err.Description)
            On Error Resume Next
            ObjetoApp.Quit()
            Libro = Nothing
            ObjetoApp = Nothing
        End If
    End Sub
    ''' <summary>
    ''' MsgBox returns 6 for Yes. After the import, the form always closes with DialogResult OK,
    ''' whatever LeerArchivo reported. Answering No only clears the inputs and leaves the form open.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If MsgBox("Verifico el orden de la planilla?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ordenes de Trabajos") = 6 Then
            If Me.TextBox1.Text = "" Then
                Principal.Mensaje("Ingrese la Ubicación del Archivo", Nothing)
                Me.TextBox1.Focus()
                Exit Sub
            End If
            If Me.FlatComboBox1.Text = "" Then
                Principal.Mensaje("Ingrese el nombre de la Hoja de la Planilla", Nothing)
                Me.FlatComboBox1.Focus()
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            ' The import runs synchronously on the UI thread, so the wait cursor stays until it
            ' returns.
            LeerArchivo(TextBox1.Text, Me.FlatComboBox1.Text, "")

            Cursor = Cursors.Default

            Me.TextBox1.Text = ""
            Me.FlatComboBox1.Items.Clear()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Me.TextBox1.Text = ""
            Me.FlatComboBox1.Text = ""
        End If
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.FlatComboBox1.Items.Clear()
        Me.FlatComboBox1.Text = ""
        Me.Close()
    End Sub
    Private Sub LeerArchivoT()
        Me.LeerArchivo(Me.TextBox1.Text, Me.FlatComboBox1.Text, "")
    End Sub
    ''' <summary>
    ''' The sheet name must equal a branch description. Each row with a known barcode becomes a
    ''' detail line under an inventory header, and every other row is added to Mnsj with its
    ''' one-based row number. Any exception, including a failed numeric conversion, jumps to the
    ''' outer Catch, which ends the run without the summary or the report.
    ''' </summary>
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim row As Integer = 0
        Dim row2 As Integer = 0
        Dim dt As New DataTable
        Dim mensaje_enviar As String
        Dim CodInventDetalle As Integer = 0
        Dim contador As Integer = 0
        Dim CodInventario As Long
        Dim CodSucursal As Long
        Dim TipoComprobante As String
        Dim CodProducto As String

        dt.Clear()
        dt = SentOrdenTrabajo.Importar(libro, hoja, rango)
        CONT = 0
        row = 0
        Dim Errores As Boolean = False
        Dim Mnsj As String = ""
        Dim Informe As String
        Dim Fecha As System.DateTime
        Dim FechaCarga As String
        Dim path As String
        Try
            ' The code treats a lookup result of zero or less as "not found". The operation is
            ' refused before anything is inserted unless a comprobante type coded INV exists for
            ' the company.
            TipoComprobante = Principal.funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "INV", EmpCodigo)
            If Val(TipoComprobante) <= 0 Then
                MsgBox("No se puede migrar inventario porque no existe un tipo de comprobante definido para esta operacion." & Environment.NewLine & _
                       "Para realizar esta tarea, necesita crear un 'tipo de comprobante' con el codigo 'INV', definido para inventario." & Environment.NewLine & _
                       "Luego intente migrar inventario.", MsgBoxStyle.Critical, "Advertencia")
                Exit Sub
            End If

            If dt.Rows.Count > 0 Then

                If Principal.funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, EmpCodigo) = 0 Then
                    MsgBox("No se reconoce la sucursal '" & hoja & "', verifique la planilla. ", MsgBoxStyle.Critical, "Migración cancelada")
                    Exit Sub
                End If
                ' The same lookup is repeated to get the branch code that the headers are created
                ' under.
                CodSucursal = Principal.funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, EmpCodigo)

                For row = 0 To dt.Rows.Count - 1
                    ' Column 0 holds the barcode. Column 1 is the description, used only in
                    ' messages. Columns 2 and 3 are converted to Long and column 4 to Decimal;
                    ' columns 2 to 4 default to "0" when the cell is empty.
                    If Not System.DBNull.Value.Equals(dt.Rows(row)(0)) Then

                        If IsDBNull(dt.Rows(row)(0)) Then
                            uno = ""
                        Else
                            uno = CType(dt.Rows(row)(0), String) 'CODIGO BARRA
                        End If
                        If IsDBNull(dt.Rows(row)(1)) Then
                            dos = ""
                        Else
                            dos = CType(dt.Rows(row)(1), String)
                        End If
                        If IsDBNull(dt.Rows(row)(2)) Then
                            tres = "0"
                        Else
                            tres = CType(dt.Rows(row)(2), String)
                        End If
                        If IsDBNull(dt.Rows(row)(3)) Then
                            cuatro = "0"
                        Else
                            cuatro = CType(dt.Rows(row)(3), String)
                        End If

                        If IsDBNull(dt.Rows(row)(4)) Then
                            cinco = "0"
                        Else
                            cinco = CType(dt.Rows(row)(4), String)
                            ' The Decimal conversion follows the current culture, so the dot is
                            ' turned into a comma for comma-decimal cultures. For example, "12.5"
                            ' becomes "12,5", which converts to 12.5 there.
                            cinco = cinco.Replace(".", ",")
                        End If
                        Fecha = Today
                        FechaCarga = Fecha.ToShortDateString

                        If Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", uno, EmpCodigo) > 0 Then

                            ' CodInventDetalle counts lines in the current header, and 0 means a
                            ' new header is needed. A new header sets it to 1, and each successful
                            ' detail adds 1. When it reaches 31 it drops back to 0, so a header
                            ' takes at most 30 successful lines and the next valid row opens a new
                            ' one.
                            If CodInventDetalle = 0 Then
                                ' A header code of zero or less stops the loop at once. The
                                ' remaining rows are skipped and no report is written.
                                CodInventario = Inventario.InsertarMigra(UsuCodigo, EmpCodigo, CodSucursal, CType(TipoComprobante, Long))

                                If CodInventario > 0 Then
                                    CodInventDetalle = 1
                                Else
                                    MsgBox("ERROR!, VERIFICAR ANTES DE SEGUIR")
                                    Exit Sub
                                End If
                            End If

                            ' uno now holds the product code instead of the barcode, so a
                            ' failed-insert message below shows the product code.
                            uno = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", uno, EmpCodigo)

                            ' Argument order is header, product, column 4 as Decimal, then columns
                            ' 2 and 3 as Long. Non-numeric text in those cells raises
                            ' InvalidCastException rather than a rejected row.
                            If Inventario.InsertarDetalle(CodInventario, CType(uno, Long), _
                                                          CType(cinco, Decimal), CType(tres, Long), CType(cuatro, Long)) Then
                                CodInventDetalle = CodInventDetalle + 1
                                CONT = CONT + 1
                            Else
                                row2 = row2 + 1
                                Mnsj = Mnsj & ">>> En fila: " & CType(row + 1, String) & ">>> ERROR AL INSERTAR! [ " & uno & " ] [ " & dos & " ] [ " & tres & " ] [ " & cuatro & " ] <<<" & Environment.NewLine
                            End If

                            If CodInventDetalle = 31 Then
                                CodInventDetalle = 0
                            End If

                        Else
                            row2 = row2 + 1
                            Mnsj = Mnsj & ">>> En fila: " & CType(row + 1, String) & ">>> NO EXISTE PRODUCTO CON CODIGO DE BARRA [ " & uno & " ] <<<" & Environment.NewLine
                        End If

                    Else
                        row2 = row2 + 1
                        Mnsj = Mnsj & ">>> En fila: " & CType(row + 1, String) & ">>> PRODUCTO NO TIENE CODIGO DE BARRA <<<" & Environment.NewLine
                    End If
                Next

                If CONT >= 0 Then
                    ' row2 counts every rejected row: no barcode, unknown barcode, or a failed
                    ' detail insert.
                    MessageBox.Show("Fueron cargados " & CType(CONT, String) & " registros.. y  " & CType(row2, String) & " No fueron ingresados ")
                End If
            Else
                Me.Mensajes("No hay registros.. que procesar.. verifique..")
            End If

            ' In Visual Basic a string compared with Nothing is compared as empty, so the report
            ' is written only when at least one row was rejected.
            If Mnsj <> Nothing Then
                Errores = True
                path = AppDomain.CurrentDomain.BaseDirectory
                ' Slashes and colons in the current timestamp become dots so the text is a valid
                ' file name in the application's base directory.
                Dim pathx As String = path + ("Inventario_" + (System.DateTime.Now.ToString.Replace("/", ".").Replace(":", ".") + ".txt"))
                Try
                    Dim archivoInforme As FileStream = File.Create(pathx)
                    Informe = "Ingresados: " & CONT & Environment.NewLine & "No ingresados:" & row2 & Environment.NewLine & _
                    Environment.NewLine & "==============================================================================" & Environment.NewLine & ">>> Sucursal: " & hoja & " <<<" & Environment.NewLine & _
                    Mnsj & Environment.NewLine & "==============================================================================" & Environment.NewLine & Informe
                    ' CONT is reset only on this report path. After a run with no rejections, it
                    ' keeps the inserted count.
                    CONT = 0
                    Dim InfoM As Byte() = New UTF8Encoding(True).GetBytes("Operacion de migrar inventario realizado al : " & Date.Now.ToString() & Environment.NewLine & Informe)
                    archivoInforme.Write(InfoM, 0, InfoM.Length)
                    archivoInforme.Close()
                Catch ex As Exception
                    Debug.WriteLine(ex.ToString)
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                    Exit Sub
                End Try
                ' Shell opens the report in Notepad with focus and does not wait for it to close.
                Dim I As Integer = Shell("Notepad.exe " & pathx, AppWinStyle.NormalFocus)
            Else
                Errores = False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The text "0" suppresses the popup. Any other text is shown in the WinPopup control, which
    ''' appears and hides by itself.
    ''' </summary>
    Private Sub Mensajes(ByVal mensaje_desplegar As String)

        If Not mensaje_desplegar = "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Creates the four-column work table that MakeDataSetOrdenTrabajo fills and Limpiar clears.
    ''' </summary>
    Public Sub MakeTableOrdenTrabajo()
        dtTelecel = New DataTable("dtTelecel")
        Dim column As DataColumn
        column = New DataColumn("Lin", GetType(Long))
        Dim column0 As DataColumn
        column0 = New DataColumn("CodCliente", GetType(String))
        Dim column1 As DataColumn
        column1 = New DataColumn("NumCliente", GetType(String))
        Dim column2 As DataColumn
        column2 = New DataColumn("Fecha_ingreso", GetType(String))
        dtTelecel.Columns.Add(column)
        dtTelecel.Columns.Add(column0)
        dtTelecel.Columns.Add(column1)
        dtTelecel.Columns.Add(column2)
    End Sub
    ''' <summary>
    ''' The new row is numbered Count + 1 and appended last, so index numero - 1 addresses it. For
    ''' example, with 2 rows present, Lin is 3 and the row sits at index 2.
    ''' </summary>
    Public Sub MakeDataSetOrdenTrabajo()
        Dim numero As Integer
        numero = dtTelecel.Rows.Count + 1
        Dim row As DataRow = dtTelecel.NewRow
        row("Lin") = numero
        dtTelecel.Rows.Add(row)
        dtTelecel.Rows(numero - 1)("CodCliente") = cero
        dtTelecel.Rows(numero - 1)("NumCliente") = uno
        dtTelecel.Rows(numero - 1)("Fecha_ingreso") = dos
    End Sub
    ''' <summary>
    ''' Enter moves focus on to the sheet combo, following the same order as the buttons.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.FlatComboBox1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A typed path is used like a browsed one: the sheet list is cleared and re-read from that
    ''' workbook.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        directorio = Me.TextBox1.Text
        If directorio = "" Then
        Else
            FlatComboBox1.Items.Clear()
            LeerOtroT()
            Me.Refresh()
        End If
        FlatComboBox1.Focus()

    End Sub

    ''' <summary>
    ''' Handlers are attached first, then the inputs are cleared, and finally the saved window state
    ''' and colors are applied.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Principal.AsignarEventos(Me)
        Me.Limpiar()
        Me.Configuraciones()
    End Sub

    ''' <summary>
    ''' The worker thread is joined immediately, so the UI waits just as it would for a direct call.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor = Cursors.WaitCursor
        Dim t As New Threading.Thread(AddressOf LeerArchivoTEMPORAL_LLAMAR)
        t.Start()
        t.Join()
        Cursor = Cursors.Default
    End Sub

    Private Sub LeerArchivoTEMPORAL_LLAMAR()
        LeerArchivoTEMPORAL(Me.TextBox1.Text, Me.FlatComboBox1.Text, "")
    End Sub
    ''' <summary>
    ''' Reads the same sheet through Importar but inserts nothing. For each row it writes a RUBRO
    ''' insert statement to debug output, with column 0 as NUMRUBRO and column 1 as DESRUBRO.
    ''' </summary>
    Private Sub LeerArchivoTEMPORAL(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim dt As New DataTable
        dt.Clear()
        dt = SentOrdenTrabajo.Importar(libro, hoja, rango)
        Try
            If dt.Rows.Count > 0 Then
                For i As Integer = 0 To dt.Rows.Count - 1
                    Debug.WriteLine("INSERT INTO RUBRO(CODRUBRO, CODLINEA, CODUSUARIO, CODEMPRESA, NUMRUBRO, DESRUBRO, FECGRA) VALUES((SELECT MAX(CODRUBRO)+1 FROM RUBRO), NULL, 1, 1, '" & dt.Rows(i)(0) & "', '" & dt.Rows(i)(1) & "',GETDATE() )")
                Next
            Else
                Me.Mensajes("No hay registros.. que procesar.. verifique..")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
