' Imports products from a chosen Excel sheet into the product tables, writing one text log per
' run. The user picks a workbook with cmdUbicacion or types its path into TextBox1. Leerotro then
' starts Excel to list the sheet names in FlatComboBox1. cmdAceptar passes the path and sheet to
' LeerArchivo, which reads the rows through SentOrdenTrabajo.Importar and takes the sheet name as
' the branch description. For each row it resolves codes with funcion.Validar_Tabla, inserts
' products, and inserts or updates their PRODUCTOSUCURSAL rows. The class-level fields uno through
' _30 hold the current row's cells and are shared with MakeDataSetOrdenTrabajo, while
' Configuraciones and OnPaintBackground handle window state and the gradient background.
Imports System.Reflection
Imports SentProducto.Producto
Imports SentProductosucursal.Productosucursal 'productosucursal
Imports SentOTFennobex.Orden
Imports SentProiveedor.Proveedor
Imports SentClientes.Clientes
Imports Funcion.funcion
Imports sentFamilia.Familia
Imports SentLinea.sentLinea 'linea
Imports sentRubro.Rubro
Public Class productosplanilla
    ''' <summary>
    ''' Its Importar method turns a workbook path and sheet name into the DataTable that LeerArchivo
    ''' and LeerArchivoTEMPORAL walk.
    ''' </summary>
    Private SentOrdenTrabajo As New SentOTFennobex.Orden
    Private Clientes As New SentClientes.Clientes
    Private Proveedor As New SentProiveedor.Proveedor
    Private Producto As New SentProducto.Producto
    Private ProductoSucursal As New SentProductosucursal.Productosucursal
    Private SentFamilia As New sentFamilia.Familia
    Private SentLinea As New SentLinea.sentLinea '  LINEA
    Private SentRubro As New sentRubro.Rubro
    ''' <summary>
    ''' Holds the chosen workbook path and stays empty until a file is picked or typed. Leerotro is
    ''' only called while it is non-empty, and a cancelled dialog leaves the previous path in place.
    ''' </summary>
    Dim directorio As String = ""
    Dim Archivos As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' The constructor rebuilds it with four columns through MakeTableOrdenTrabajo, and Limpiar
    ''' empties its rows on Load.
    ''' </summary>
    Public dtFennobex As New DataTable
    Public Orden As String
    ''' <summary>
    ''' Counts the products inserted by the current LeerArchivo run. It is reset to 0 when the run
    ''' starts and again after the summary message.
    ''' </summary>
    Public CONT As Integer
    ''' <summary>
    ''' These fields hold the cells of the row that LeerArchivo is processing; each numbered name is
    ''' one above its column index, so uno is column 0 and _30 is column 29. They keep the last
    ''' row's values after the loop, and MakeDataSetOrdenTrabajo reads cero, uno and dos from them.
    ''' </summary>
    Dim dos As String
    Dim uno As String
    Dim tres As String
    Dim cuatro As String
    Dim cinco As String
    Dim seis As String
    Dim siete As String
    Dim ocho As String
    Dim cero As String
    Dim nueve As String
    Dim diez As String
    Dim once As String
    Dim doce As String
    Dim trece As String
    Dim catorce As String
    Dim quince As String
    Dim dieciseis As String
    Dim _17 As String
    Dim _18 As String
    Dim _19 As String
    Dim _20 As String
    Dim _21 As String
    Dim _22 As String
    Dim _23 As String
    Dim _24 As String
    Dim _25 As String
    Dim _26 As String
    Dim _27 As String
    Dim _28 As String
    Dim _29 As String
    Dim _30 As String
    ''' <summary>
    ''' ColorChanged stores the names of the two gradient colours here.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' MakeTableOrdenTrabajo runs here so dtFennobex already has its columns before Load calls
    ''' Limpiar on it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        Call MakeTableOrdenTrabajo()
    End Sub

    ''' <summary>
    ''' Both colour pickers share this handler; Refresh forces a repaint so OnPaintBackground draws
    ''' with the new pair.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. Every "add" node under
    ''' configuration/Usuario must carry both key and value attributes.
    ''' </summary>
    Sub Configuraciones()
        Dim assem As [Assembly] = [Assembly].GetExecutingAssembly()

        Dim sFullName As String = assem.Location
        Dim sDirectory As String = sFullName
        sDirectory = System.IO.Path.GetDirectoryName(sFullName)
        ' The settings file is looked for next to the running assembly, not in the working
        ' directory. If it is missing, Load throws, because XmlDocument.Load raises an exception
        ' for a missing file.
        Dim fi As New System.IO.FileInfo(sDirectory & "\ElriVo.xml")

        Dim xmlDoc As New Xml.XmlDocument()
        ' Without a resolver the document loads with no external DTDs or entities fetched.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fi.FullName())

        ' Each indexer returns the first child element of that name. If configuration or Usuario
        ' is absent, the For Each runs over Nothing and throws.
        For Each node As Xml.XmlNode In xmlDoc("configuration")("Usuario")

            If node.Name = "add" Then

                ' A value of "1" maximizes the form; any other value for this key restores it to
                ' Normal.
                If node.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajo" Then

                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor1" Then
                    ' The stored value is a color name, such as Moccasin, as read by
                    ' ColorGuardado.
                    Me.TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                ' Same handling as PlanillaOrdenTrabajoColor1, applied to the bottom-right end of
                ' the gradient.
                If node.Attributes.GetNamedItem("key").Value = "PlanillaOrdenTrabajoColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the client area. The base method is not called.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As Brush
        ' LinearGradientBrush throws on an empty rectangle, such as a minimized form, and the
        ' empty Catch then leaves the background unpainted instead of failing the paint.
        Try
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)
        Catch
        Finally
            ' The Nothing check covers the case where the brush constructor threw, so there is no
            ' brush to dispose.
            If Not lgBrush Is Nothing Then
                lgBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Resets the path, the sheet name and the rows of dtFennobex, then puts focus on the browse
    ''' button.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        FlatComboBox1.Text = ""
        dtFennobex.Rows.Clear()
        cmdUbicacion.Focus()
    End Sub

    ''' <summary>
    ''' The result of SeleccionarDirectorio is not checked. After a cancel, directorio keeps the
    ''' earlier path, and that workbook's sheets are listed again.
    ''' </summary>
    Private Sub cmdUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicacion.Click
        SeleccionarDirectorio()
        FlatComboBox1.Items.Clear()
        TextBox1.Text = directorio
        If directorio <> "" Then
            Leerotro(directorio)
            Me.Refresh()
        End If
        FlatComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Parameterless wrapper so TextBox1_Validated can list sheets for the current directorio.
    ''' </summary>
    Private Sub LeerOtroT()
        Leerotro(directorio)
    End Sub

    ''' <summary>
    ''' Returns True only when a file was chosen. The dialog is disposed on both paths.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean

        Archivos = New System.Windows.Forms.OpenFileDialog
        Archivos.Title = "Seleccione el Archivo de origen...."

        ' The filter offers two entries, .xls and .xlsx, and the dialog shows one of them at a
        ' time.
        Archivos.Filter = "Todos los Archivos de Microsoft Excel(*.xls)|*.xls|(*.xlsx)|*.xlsx"

        If Archivos.ShowDialog() = DialogResult.OK Then
            directorio = Archivos.FileName()
            Archivos.Dispose()
            MDI.Refresh()

            Return True
        Else
            Archivos.Dispose()
            Return False
        End If

    End Function
    ''' <summary>
    ''' Lists the workbook's sheets by starting Excel through late-bound COM and opening the file
    ''' with alerts off. It adds each sheet name to FlatComboBox1 in workbook order, from index 1
    ''' up, then quits Excel and selects the first name. On any COM failure it reports the error and
    ''' still tries to quit.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)
        Me.Refresh()

        Dim Contador As Integer
        Dim xlApp As Object
        Dim xlSheet As Object

        ' Any failure from here on jumps to ErrLeer, whether Excel is unavailable, the file is
        ' unreadable or a sheet call fails.
        On Error GoTo ErrLeer
        xlApp = CreateObject("Excel.Application")

        With xlApp
            .DisplayAlerts = False
            .Workbooks.Open(PathLibro)
        End With

        For Contador = 1 To xlApp.Worksheets.Count
            xlSheet = xlApp.Sheets(Contador)

            xlSheet.Select()
            FlatComboBox1.Items.Add(xlSheet.Name)

        Next

        ' Quit runs with DisplayAlerts off, so Excel closes without any save prompt.
        xlApp.Quit()
        xlSheet = Nothing
        xlApp = Nothing
        FlatComboBox1.SelectedIndex = 0
        Exit Sub
ErrLeer:
        MsgBox(Err.Description)
        ' Resume Next lets the cleanup finish even when xlApp was never created and Quit itself
        ' fails.
        On Error Resume Next
        xlApp.Quit()
        xlSheet = Nothing
        xlApp = Nothing
    End Sub
    ''' <summary>
    ''' Lists sheet names the same way as Leerotro, but first checks the file exists with Dir, which
    ''' returns an empty string when nothing matches. With no On Error here, COM failures propagate
    ''' to the caller.
    ''' </summary>
    Private Sub LeerotroOriginal(ByVal PathLibro As String)
        Dim Contador As Integer
        Dim xlApp As Object
        Dim xlSheet As Object

        If Len(Dir(PathLibro)) = 0 Then
            MsgBox("El archivo xls que especificó no existe. Verifique la ruta", MsgBoxStyle.Critical)
            Exit Sub 'si el archivo que ingreso no existe, sale del sub
        End If

        Me.Refresh()

        xlApp = CreateObject("Excel.Application")

        With xlApp
            .DisplayAlerts = False
            Me.Refresh()
            .Workbooks.Open(PathLibro)
        End With

        For Contador = 1 To xlApp.Worksheets.Count
            xlSheet = xlApp.Sheets(Contador)

            xlSheet.Select()
            FlatComboBox1.Items.Add(xlSheet.Name)

        Next

        xlApp.Quit()
        xlSheet = Nothing
        xlApp = Nothing
        FlatComboBox1.SelectedIndex = 0
        Exit Sub
        MsgBox(Err.Description)
        On Error Resume Next
        xlApp.Quit()
        xlSheet = Nothing
        xlApp = Nothing
    End Sub

    ''' <summary>
    ''' After confirmation, checks both fields, runs the import under a wait cursor and closes with
    ''' DialogResult.OK. LeerArchivo reports its own failures and returns nothing, so OK is set
    ''' whatever the import did. Answering No only clears the fields and keeps the form open.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If MsgBox("Verifico el orden de la planilla?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ordenes de Trabajos") = MsgBoxResult.Yes Then

            If TextBox1.Text = "" Then
                Mensaje("Ingrese la Ubicación del Archivo", Nothing)
                TextBox1.Focus()
                Exit Sub
            End If
            If FlatComboBox1.Text = "" Then
                Mensaje("Ingrese el nombre de la Hoja de la Planilla", Nothing)
                FlatComboBox1.Focus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            Call LeerArchivo(TextBox1.Text, FlatComboBox1.Text, "")
            Me.Cursor = Cursors.Default
            TextBox1.Text = ""
            FlatComboBox1.Items.Clear()
            Me.DialogResult = DialogResult.OK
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
        Call LeerArchivo(TextBox1.Text, FlatComboBox1.Text, "")
    End Sub

    ''' <summary>
    ''' Imports every row of the sheet for the branch whose DESSUCURSAL equals the sheet name. A row
    ''' needs an article number in column 0 and a description in column 2. Its lookup codes are
    ''' resolved, and a product is inserted only when neither its article number nor its barcode
    ''' exists and none of its three accounts resolves to 0. Every path that finds the product
    ''' afterwards ensures its PRODUCTOSUCURSAL row. CONT and err count successes and failures, and
    ''' persona_txt collects one log line per outcome.
    ''' </summary>
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim bandera As Boolean
        Dim i As Integer
        ' This local shadows VB's Err object inside this method, so err here is only the failure
        ' counter.
        Dim err As Integer = 0
        Dim NUMCLIENTE As Integer = 0
        Dim dt As New DataTable
        dt.Clear()
        ' Columns are later read by position 0 to 29, so a sheet with fewer columns makes the
        ' indexing throw. The outer Catch then reports it.
        dt = SentOrdenTrabajo.Importar(libro, hoja, rango)
        CONT = 0
        err = 0
        bandera = False
        Dim error_txt As String
        Dim persona_txt As String = ""
        Dim txt_FILE As String
        Dim ruta As String
        Dim ckseri As String
        Dim ckstock As String
        Dim cknegativo As String
        Try

            If dt.Rows.Count > 0 Then


                ' Validar_Tabla returning 0 is read as "not found". An unknown sheet name aborts
                ' the run before any row is written and without a log file.
                If funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, EmpCodigo) = 0 Then
                    MsgBox("No se reconoce la sucursal '" + hoja + "', verifique la planilla. ", MsgBoxStyle.Critical, "Migración cancelada")
                    Exit Sub
                End If

                For i = 0 To dt.Rows.Count - 1

                    If Not IsDBNull(dt.Rows(i)(0)) Then

                        ' Empty cells get defaults chosen for later steps. Free text becomes "",
                        ' lookup codes become "Z" (meaning use the record numbered "001"), IVA and
                        ' the price with IVA become "0", and account columns become "Y" (meaning
                        ' not given). Non-empty cells are converted to String implicitly.
                        If IsDBNull(dt.Rows(i)(0)) Then : uno = "" : Else : uno = dt.Rows(i)(0) : End If 'nroarticulo
                        If IsDBNull(dt.Rows(i)(1)) Then : dos = "" : Else : dos = dt.Rows(i)(1) : End If 'codbarra
                        If IsDBNull(dt.Rows(i)(2)) Then : tres = "" : Else : tres = dt.Rows(i)(2) : End If 'descripcion
                        If IsDBNull(dt.Rows(i)(3)) Then : cuatro = "Z" : Else : cuatro = dt.Rows(i)(3) : End If 'codfamilia
                        If IsDBNull(dt.Rows(i)(4)) Then : cinco = "Z" : Else : cinco = dt.Rows(i)(4) : End If 'codmarca
                        If IsDBNull(dt.Rows(i)(5)) Then : seis = "Z" : Else : seis = dt.Rows(i)(5) : End If 'codlinea
                        If IsDBNull(dt.Rows(i)(6)) Then : siete = "Z" : Else : siete = dt.Rows(i)(6) : End If 'codrubro
                        If IsDBNull(dt.Rows(i)(7)) Then : ocho = "Z" : Else : ocho = dt.Rows(i)(7) : End If 'codproveedor
                        If IsDBNull(dt.Rows(i)(8)) Then : nueve = "Z" : Else : nueve = dt.Rows(i)(8) : End If 'codcolor color
                        If IsDBNull(dt.Rows(i)(9)) Then : diez = "0" : Else : diez = dt.Rows(i)(9) : End If 'codiva 
                        ' Only the net price has commas swapped for dots, so "1234,50" becomes
                        ' "1234.50"; doce is kept as read.
                        If IsDBNull(dt.Rows(i)(10)) Then : once = "" : Else : once = dt.Rows(i)(10) : once = once.Replace(",", ".") : End If   'precio neto
                        If IsDBNull(dt.Rows(i)(11)) Then : doce = "0" : Else : doce = dt.Rows(i)(11) : End If   'precio con iva
                        If IsDBNull(dt.Rows(i)(12)) Then : trece = "" : Else : trece = dt.Rows(i)(12) : End If   ' GARANTIA
                        If IsDBNull(dt.Rows(i)(13)) Then : catorce = "Z" : Else : catorce = dt.Rows(i)(13) : End If ' 'codigo medida UNIDAD MEDIDA
                        If IsDBNull(dt.Rows(i)(14)) Then : quince = "" : Else : quince = dt.Rows(i)(14) : End If   'PRECIO2
                        If IsDBNull(dt.Rows(i)(15)) Then : dieciseis = "Z" : Else : dieciseis = dt.Rows(i)(15) : End If ' unidadmedidaventa
                        If IsDBNull(dt.Rows(i)(16)) Then : _17 = "" : Else : _17 = dt.Rows(i)(16) : End If
                        If IsDBNull(dt.Rows(i)(17)) Then : _18 = "" : Else : _18 = dt.Rows(i)(17) : End If
                        If IsDBNull(dt.Rows(i)(18)) Then : _19 = "" : Else : _19 = dt.Rows(i)(18) : End If
                        If IsDBNull(dt.Rows(i)(19)) Then : _20 = "" : Else : _20 = dt.Rows(i)(19) : End If
                        If IsDBNull(dt.Rows(i)(20)) Then : _21 = "" : Else : _21 = dt.Rows(i)(20) : End If
                        If IsDBNull(dt.Rows(i)(21)) Then : _22 = "Z" : Else : _22 = dt.Rows(i)(21) : End If    'atributo1
                        If IsDBNull(dt.Rows(i)(22)) Then : _23 = "Z" : Else : _23 = dt.Rows(i)(22) : End If   'atributo2
                        If IsDBNull(dt.Rows(i)(23)) Then : _24 = "Z" : Else : _24 = dt.Rows(i)(23) : End If    'categoria
                        If IsDBNull(dt.Rows(i)(24)) Then : _25 = "Z" : Else : _25 = dt.Rows(i)(24) : End If     'subcategoria
                        If IsDBNull(dt.Rows(i)(25)) Then : _26 = "Z" : Else : _26 = dt.Rows(i)(25) : End If  'segmento
                        If IsDBNull(dt.Rows(i)(26)) Then : _27 = "" : Else : _27 = dt.Rows(i)(26) : End If
                        If IsDBNull(dt.Rows(i)(27)) Then : _28 = "Y" : Else : _28 = dt.Rows(i)(27) : End If  'Planilla cuenta mercaderia
                        If IsDBNull(dt.Rows(i)(28)) Then : _29 = "Y" : Else : _29 = dt.Rows(i)(28) : End If  'Planilla cuenta costo
                        If IsDBNull(dt.Rows(i)(29)) Then : _30 = "Y" : Else : _30 = dt.Rows(i)(29) : End If  'planilla cuenta venta

                        ' A description of only spaces counts as missing, and the row is logged
                        ' and counted in err.
                        If tres.Trim <> "" Then
                            ' A new product is created only when no product has this value in
                            ' CODIGOORIGINAL. Otherwise only the branch row below is touched.
                            If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", uno, EmpCodigo) <= 0 Then

                                ' Lookup pattern repeated for each coded column: "Z" resolves to
                                ' the code of the record numbered "001", a known number to its own
                                ' code, and an unknown number to "". For example, cuatro "15"
                                ' becomes FAMILIA's CODFAMILIA for NUMFAMILIA "15", or "" if there
                                ' is no such row.
                                If cuatro = "Z" Then : cuatro = funcion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", cuatro, EmpCodigo) <= 0 Then : cuatro = ""
                                    Else
                                        cuatro = funcion.Validar_Tabla("CODFAMILIA", "FAMILIA", "NUMFAMILIA", cuatro, EmpCodigo)
                                    End If
                                End If

                                If cinco = "Z" Then : cinco = funcion.Validar_Tabla("CODMARCA", "MARCA", "NUMMARCA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODMARCA", "MARCA", "NUMMARCA", cinco, EmpCodigo) <= 0 Then : cinco = ""
                                    Else
                                        cinco = funcion.Validar_Tabla("CODMARCA", "MARCA", "NUMMARCA", cinco, EmpCodigo)
                                    End If
                                End If

                                If seis = "Z" Then : seis = funcion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", seis, EmpCodigo) <= 0 Then : seis = ""
                                    Else
                                        seis = funcion.Validar_Tabla("CODLINEA", "LINEA", "NUMLINEA", seis, EmpCodigo)
                                    End If
                                End If

                                If siete = "Z" Then : siete = funcion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", siete, EmpCodigo) <= 0 Then : siete = ""
                                    Else
                                        siete = funcion.Validar_Tabla("CODRUBRO", "RUBRO", "NUMRUBRO", siete, EmpCodigo)
                                    End If
                                End If

                                If ocho = "Z" Then : ocho = funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", ocho, EmpCodigo) <= 0 Then : ocho = ""
                                    Else
                                        ocho = funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", ocho, EmpCodigo)
                                    End If
                                End If

                                ' Color differs from the other lookups because it asks for
                                ' NUMCOLOR itself. A known number stays as given, and an unknown
                                ' one falls back to the "001" record instead of becoming "".
                                If nueve = "Z" Then : nueve = funcion.Validar_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", nueve, EmpCodigo) <= 0 Then : nueve = funcion.Validar_Tabla("NUMCOLOR", "COLOR", "NUMCOLOR", "001", EmpCodigo)
                                    Else
                                    End If
                                End If

                                ' IVA has no "Z" case. A known number becomes its CODIVA, and
                                ' anything else, including the default "0", takes the CODIVA of
                                ' NUMIVA "0".
                                If funcion.Validar_Tabla("CODIVA", "IVA", "NUMIVA", diez, EmpCodigo) > 0 Then : diez = funcion.Validar_Tabla("CODIVA", "IVA", "NUMIVA", diez, EmpCodigo)
                                Else
                                    diez = funcion.Validar_Tabla("CODIVA", "IVA", "NUMIVA", "0", EmpCodigo)
                                End If

                                If catorce = "Z" Then : catorce = funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", catorce, EmpCodigo) <= 0 Then : catorce = funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", "001", EmpCodigo) : catorce = ""
                                    Else
                                        catorce = funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", catorce, EmpCodigo)
                                    End If
                                End If

                                ' The sale unit is looked up in the same UNIDADMEDIDA table as
                                ' catorce.
                                If dieciseis = "Z" Then : dieciseis = funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", dieciseis, EmpCodigo) <= 0 Then : dieciseis = ""
                                    Else
                                        dieciseis = funcion.Validar_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", dieciseis, EmpCodigo)
                                    End If
                                End If

                                If _22 = "Z" Then : _22 = funcion.Validar_Tabla("CODATRIBUTO1PRO", "ATRIBUTO1PRO", "NUMATRIBUTO1PRO", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODATRIBUTO1PRO", "ATRIBUTO1PRO", "NUMATRIBUTO1PRO", _22, EmpCodigo) <= 0 Then : _22 = ""
                                    Else
                                        _22 = funcion.Validar_Tabla("CODATRIBUTO1PRO", "ATRIBUTO1PRO", "NUMATRIBUTO1PRO", _22, EmpCodigo)
                                    End If
                                End If

                                If _23 = "Z" Then : _23 = funcion.Validar_Tabla("CODATRIBUTO2PRO", "ATRIBUTO2PRO", "NUMATRIBUTO2PRO", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODATRIBUTO2PRO", "ATRIBUTO2PRO", "NUMATRIBUTO2PRO", _23, EmpCodigo) <= 0 Then : _23 = ""
                                    Else
                                        _23 = funcion.Validar_Tabla("CODATRIBUTO2PRO", "ATRIBUTO2PRO", "NUMATRIBUTO2PRO", _23, EmpCodigo)
                                    End If
                                End If

                                If _24 = "Z" Then : _24 = funcion.Validar_Tabla("CODCATEGORIA", "CATEGORIAPRODUCTO", "NUMCATEGORIA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODCATEGORIA", "CATEGORIAPRODUCTO", "NUMCATEGORIA", _24, EmpCodigo) <= 0 Then : _24 = ""
                                    Else
                                        _24 = funcion.Validar_Tabla("CODCATEGORIA", "CATEGORIAPRODUCTO", "NUMCATEGORIA", _24, EmpCodigo)
                                    End If
                                End If

                                If _25 = "Z" Then : _25 = funcion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", _25, EmpCodigo) <= 0 Then : _25 = ""
                                    Else
                                        _25 = funcion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", _25, EmpCodigo)
                                    End If
                                End If

                                If _26 = "Z" Then : _26 = funcion.Validar_Tabla("CODSEGMENTO", "SEGMENTO", "NUMSEGMENTO", "001", EmpCodigo)
                                Else
                                    If funcion.Validar_Tabla("CODSEGMENTO", "SEGMENTO", "NUMSEGMENTO", _26, EmpCodigo) <= 0 Then : _26 = ""
                                    Else
                                        _26 = funcion.Validar_Tabla("CODSEGMENTO", "SEGMENTO", "NUMSEGMENTO", _26, EmpCodigo)
                                    End If
                                End If

                                ' Only "A", in any case and ignoring spaces, maps to "1"; every
                                ' other value, including an empty cell, maps to "0".
                                If _27.ToUpper.Trim = "A" Then : _27 = "1"
                                Else : _27 = "0"
                                End If

                                ' The date goes in as text in the current culture's short date
                                ' format.
                                Dim today1 As Date = Today
                                Dim fecha As String
                                fecha = today1.ToShortDateString

                                ' The product is inserted only when no product already has this
                                ' barcode.
                                If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", dos, EmpCodigo) < 1 Then
                                    ' Each account column becomes -1 when given as "Y", the
                                    ' account's code when its number exists, or 0 when it is
                                    ' unknown. Only 0 blocks the insert, so empty account cells
                                    ' are accepted. For example, _28 "Y" gives -1 and passes,
                                    ' while an unknown number gives 0 and logs a CUENTA MERCADERIA
                                    ' error.
                                    If _28 <> "Y" Then
                                        If funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _28, EmpCodigo) > 0 Then
                                            _28 = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _28, EmpCodigo)
                                        Else
                                            _28 = 0
                                        End If
                                    Else
                                        _28 = -1
                                    End If
                                    If _29 <> "Y" Then
                                        If funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _29, EmpCodigo) > 0 Then
                                            _29 = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _29, EmpCodigo)
                                        Else
                                            _29 = 0
                                        End If
                                    Else
                                        _29 = -1
                                    End If
                                    If _30 <> "Y" Then
                                        If funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _30, EmpCodigo) > 0 Then
                                            _30 = funcion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", _30, EmpCodigo)
                                        Else
                                            _30 = 0
                                        End If
                                    Else
                                        _30 = -1
                                    End If
                                    ' The checks are nested, so a row reports only the first
                                    ' account that resolved to 0.
                                    If _28 <> 0 Then
                                        If _29 <> 0 Then
                                            If _30 <> 0 Then
                                                ' CONT grows only when Insertar_REGISTRANDO returns
                                                ' True; otherwise err grows. doce is passed through
                                                ' CLng, which rounds to a whole number with halves
                                                ' going to even. Text that is not a number throws,
                                                ' and the outer Catch then ends the whole run
                                                ' without a log file.
                                                If Producto.Insertar_REGISTRANDO(dos.Trim, uno.Trim, ocho.Trim, cuatro, seis, siete, nueve, EmpCodigo, "", EmpCodigo, diez.Trim, dieciseis, "1", 1, 1, _28, _30, _29, tres.Trim, fecha, _27, once.Trim, "0", "0", _20, _21, "", ckseri, ckstock, cknegativo, UsuCodigo, EmpCodigo, _24, _25, cinco, catorce, _22, _23, _26, "", "", _18.Trim, _19.Trim, "", CLng(doce.Trim)) Then
                                                    CONT = CONT + 1
                                                    persona_txt = persona_txt & ">>> En fila: " & (i + 1) & ">>> REGISTRO INSERTADO! NRO:[" & uno & "] COD_BARR:[" & dos & "] DESCR:[" & tres & "]<<<" & Environment.NewLine
                                                Else : err = err + 1
                                                End If
                                                ' Runs whether or not the insert succeeded. The
                                                ' product is looked up again by CODIGOORIGINAL, and
                                                ' its branch row is inserted when missing or has its
                                                ' prices updated when present. And does not
                                                ' short-circuit, so GET_COD is called even when
                                                ' codigo_producto is 0, but neither branch action
                                                ' runs in that case.
                                                Dim codigo_sucursal As String = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, EmpCodigo)
                                                Dim codigo_producto As String = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", uno, EmpCodigo)
                                                If ProductoSucursal.GET_COD("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODPRODUCTO", codigo_producto, codigo_sucursal) < 1 And codigo_producto <> 0 Then
                                                    ProductoSucursal.Insertar(codigo_producto, codigo_sucursal, "", "", "", "", "getdate()", "", "", once, doce, UsuCodigo, EmpCodigo)
                                                    persona_txt = persona_txt & ">>> En fila: " + (i + 1).ToString + ">>> INSERTADO REGISTRO EN PRODUCTOSUCURSAL! CON PRODUCTO [" + tres + "] Y SUCURSAL [" + hoja + "]<<<" & Environment.NewLine
                                                ElseIf codigo_producto <> 0 Then
                                                    ' Both prices are passed as text, as to Insertar above.
                                                    ProductoSucursal.Actualizar(codigo_producto, codigo_sucursal, once, doce, UsuCodigo, EmpCodigo)
                                                    persona_txt = persona_txt & ">>> En fila: " + (i + 1).ToString + ">>> MODIFICADO REGISTRO EN PRODUCTOSUCURSAL! CON PRODUCTO [" + tres + "] Y SUCURSAL [" + hoja + "]<<<" & Environment.NewLine
                                                End If
                                            Else
                                                persona_txt = persona_txt & ">>> En fila: " & (i + 1) & ">>> ERROR EN 'CUENTA VENTA' <<<" & Environment.NewLine
                                                err = err + 1
                                            End If
                                        Else
                                            persona_txt = persona_txt & ">>> En fila: " & (i + 1) & ">>> ERROR EN 'CUENTA COSTO' <<<" & Environment.NewLine
                                            err = err + 1
                                        End If
                                    Else
                                        persona_txt = persona_txt & ">>> En fila: " & (i + 1) & ">>> ERROR EN 'CUENTA MERCADERIA' <<<" & Environment.NewLine
                                        err = err + 1
                                    End If
                                Else
                                    ' An existing barcode counts as an error, yet the branch row
                                    ' is still created when missing. Unlike the insert path, an
                                    ' existing branch row is left unchanged here.
                                    persona_txt = persona_txt & ">>> En fila: " & (i + 1) & ">>> YA EXISTE UN PRODUCTO CON EL CODIGO DE BARRA [" & dos & "]<<<" & Environment.NewLine
                                    err = err + 1

                                    Dim codigo_sucursal As String = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, EmpCodigo)
                                    Dim codigo_producto As String = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", uno, EmpCodigo)
                                    If ProductoSucursal.GET_COD("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODPRODUCTO", codigo_producto, codigo_sucursal) < 1 And codigo_producto <> 0 Then
                                        ProductoSucursal.Insertar(codigo_producto, codigo_sucursal, "", "", "", "", "getdate()", "", "", once, doce, UsuCodigo, EmpCodigo)
                                        persona_txt = persona_txt & ">>> En fila: " + (i + 1).ToString + ">>> INSERTADO REGISTRO EN PRODUCTOSUCURSAL! CON PRODUCTO [" + tres + "] Y SUCURSAL [" + hoja + "]<<<" & Environment.NewLine
                                    Else
                                        persona_txt = persona_txt & ">>> En fila: " + (i + 1).ToString + ">>> YA EXISTE UN REGISTRO EN PRODUCTOSUCURSAL CON PRODUCTO [" + tres + "] Y SUCURSAL [" + hoja + "]<<<" & Environment.NewLine
                                    End If
                                End If
                            Else
                                ' Same branch handling as the barcode case: a missing
                                ' PRODUCTOSUCURSAL row is inserted, and an existing one is only
                                ' logged.
                                persona_txt = persona_txt & ">>> En fila: " & (i + 1) & ">>> YA EXISTE UN PRODUCTO CON EL NUMERO DE ARTICULO [" & uno & "]<<<" & Environment.NewLine
                                err = err + 1

                                Dim codigo_sucursal As String = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", hoja, EmpCodigo)
                                Dim codigo_producto As String = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", uno, EmpCodigo)
                                If ProductoSucursal.GET_COD("CODPRODUCTO", "PRODUCTOSUCURSAL", "CODPRODUCTO", codigo_producto, codigo_sucursal) < 1 And codigo_producto <> 0 Then
                                    ProductoSucursal.Insertar(codigo_producto, codigo_sucursal, "", "", "", "", "getdate()", "", "", once, doce, UsuCodigo, EmpCodigo)
                                    persona_txt = persona_txt & ">>> En fila: " + (i + 1).ToString + ">>> INSERTADO REGISTRO EN PRODUCTOSUCURSAL! CON PRODUCTO [" + tres + "] Y SUCURSAL [" + hoja + "]<<<" & Environment.NewLine
                                Else
                                    persona_txt = persona_txt & ">>> En fila: " + (i + 1).ToString + ">>> YA EXISTE UN REGISTRO EN PRODUCTOSUCURSAL CON PRODUCTO [" + tres + "] Y SUCURSAL [" + hoja + "]<<<" & Environment.NewLine
                                End If

                            End If
                        Else
                            persona_txt = persona_txt & ">>> En fila: " & (i + 1) & ">>> NO TIENE DESCRIPCION <<<" & Environment.NewLine
                            err = err + 1
                        End If
                    Else
                        persona_txt = persona_txt & ">>> En fila: " & (i + 1) & ">>> NO TIENE NUMERO DE ARTICULO <<<" & Environment.NewLine
                        err = err + 1
                    End If
                Next i
                ' Error text gathered by Producto during the inserts is appended to the end of the
                ' log.
                error_txt = Producto.txt_error

                If error_txt <> Nothing Then : bandera = True
                Else
                    bandera = False
                End If

                ruta = System.AppDomain.CurrentDomain.BaseDirectory
                ' The log goes into the application's base directory. Replacing "/" and ":" with
                ' "." keeps the date and time separators out of the file name, since ":" is not
                ' allowed in Windows file names.
                txt_FILE = ruta + "Producto_" + System.DateTime.Now.ToString().Replace("/", ".").Replace(":", ".") + ".txt"
                ' Create File
                Try
                    ' Create or open a file for writing
                    Dim fs As System.IO.FileStream = System.IO.File.Create(txt_FILE)

                    ' The log starts with the run time and the inserted and failed counts. The
                    ' branch name, the per-row lines and Producto's error text follow. GetBytes
                    ' does not add a byte-order mark even though the encoding was built with one
                    ' enabled.
                    Dim info As Byte() = New System.Text.UTF8Encoding(True).GetBytes("Operacion de migrar productos realizado al : " + System.DateTime.Now.ToString + Environment.NewLine + "Ingresados: " + CONT.ToString + Environment.NewLine + "No ingresados:" + err.ToString + Environment.NewLine + Environment.NewLine + "==============================================================================" + Environment.NewLine + ">>> Sucursal: " + hoja + " <<<" + Environment.NewLine + persona_txt + Environment.NewLine + "==============================================================================" + Environment.NewLine + error_txt)
                    ' Add some text to the file
                    fs.Write(info, 0, info.Length)
                    fs.Close()
                Catch ex As Exception
                    System.Diagnostics.Debug.WriteLine(ex.ToString())
                    MsgBox("No se pudo escribir el archivo " + txt_FILE + ": " + ex.Message, MsgBoxStyle.Exclamation)
                    ' Clearing the path stops Notepad from being launched for a file that was not
                    ' written.
                    txt_FILE = ""
                End Try

                ' CONT starts at 0 in this method and only grows, so the summary is shown on every
                ' run that reaches this point.
                If CONT >= 0 Then
                    MessageBox.Show("Fueron cargados " + CONT.ToString & " registros.. y  " & err.ToString & " No fueron ingresados ")
                    CONT = 0
                End If
                ' This overrides the check on error_txt, so the log opens whenever at least one
                ' row was read and the log file was written.
                bandera = True

                If bandera And txt_FILE <> "" Then
                    ' The quotes around the path let a base directory containing spaces open
                    ' correctly. Shell returns without waiting for Notepad to close.
                    Shell("Notepad.exe """ + txt_FILE + """", AppWinStyle.NormalFocus)
                End If
            Else
                Mensajes("No hay registros.. que procesar.. verifique..")
                Exit Sub
            End If

        Catch exception As System.Exception
            MsgBox(exception.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows an auto-hiding popup through WinPopup1 for any text except "0".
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
    ''' Builds the empty table behind dtFennobex, with a Long line number and three text columns.
    ''' </summary>
    Public Sub MakeTableOrdenTrabajo()
        'Creo el objeto DataTable
        dtFennobex = New DataTable("dtFennobex")

        'Declaro e inicializo las columnas
        Dim dCol As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim dCol0 As DataColumn = New DataColumn("CodCliente", GetType(String))
        Dim dCol1 As DataColumn = New DataColumn("NumCliente", GetType(String))
        Dim dCol2 As DataColumn = New DataColumn("Fecha_ingreso", GetType(String))

        'Agrego las columnas al objeto DataTable
        dtFennobex.Columns.Add(dCol)
        dtFennobex.Columns.Add(dCol0)
        dtFennobex.Columns.Add(dCol1)
        dtFennobex.Columns.Add(dCol2)

    End Sub

    ''' <summary>
    ''' Appends one row to dtFennobex with Lin equal to the new row count. It fills the row from
    ''' cero, uno and dos, whatever they hold at the time. With two existing rows, Numero is 3 and
    ''' the new row is written at index 2, which relies on Rows.Add placing it last.
    ''' </summary>
    Public Sub MakeDataSetOrdenTrabajo()
        Dim drAux As DataRow
        Dim Numero As Integer
        Numero = dtFennobex.Rows.Count + 1

        'Agrego contenido a la fila
        drAux = dtFennobex.NewRow
        drAux("Lin") = Numero
        dtFennobex.Rows.Add(drAux)

        dtFennobex.Rows(Numero - 1)("CodCliente") = cero
        dtFennobex.Rows(Numero - 1)("NumCliente") = uno

        dtFennobex.Rows(Numero - 1)("Fecha_ingreso") = dos

    End Sub

    ''' <summary>
    ''' Enter (code 13) moves focus on to the sheet combo. A character with code 0 is swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then : FlatComboBox1.Focus()
        End If
        If tecla = 0 Then : e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter (code 13) moves focus to the accept button, so the form can be filled from the
    ''' keyboard alone. A character with code 0 is swallowed.
    ''' </summary>
    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then : cmdAceptar.Focus()
        End If
        If tecla = 0 Then : e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' A path typed into the box is listed when focus leaves it, and each listing starts Excel
    ''' again. An empty box skips Excel and only moves focus.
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
    ''' Limpiar runs before Configuraciones, so the fields are cleared and then the saved window
    ''' state and colours are applied. Any error from reading the settings file propagates out of
    ''' Load.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Call Limpiar()
        Call Configuraciones()

    End Sub

    ''' <summary>
    ''' Join blocks the calling thread until the worker finishes, so the wait cursor stays up for
    ''' the whole read.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim hilo As New Threading.Thread(AddressOf Me.LeerArchivoTEMPORAL_LLAMAR)
        hilo.Start()
        hilo.Join()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Parameterless wrapper so a Thread can start the read with the current path and sheet.
    ''' </summary>
    Private Sub LeerArchivoTEMPORAL_LLAMAR()
        Call LeerArchivoTEMPORAL(TextBox1.Text, FlatComboBox1.Text, "")
    End Sub
    ''' <summary>
    ''' Builds one INSERT INTO RUBRO statement per row from columns 0 and 1 and only writes it to
    ''' debug output; nothing is executed here. The new CODRUBRO is taken from a MAX(CODRUBRO)+1
    ''' subquery inside each statement.
    ''' </summary>
    Private Sub LeerArchivoTEMPORAL(ByVal libro As String, ByVal hoja As String, ByVal rango As String)
        Dim i As Integer
        Dim dt As New DataTable
        dt.Clear()
        dt = SentOrdenTrabajo.Importar(libro, hoja, rango)
        Try
            If dt.Rows.Count > 0 Then
                For i = 0 To dt.Rows.Count - 1
                    System.Diagnostics.Debug.WriteLine("INSERT INTO RUBRO(CODRUBRO, CODLINEA, CODUSUARIO, CODEMPRESA, NUMRUBRO, DESRUBRO, FECGRA) VALUES((SELECT MAX(CODRUBRO)+1 FROM RUBRO), NULL, 1, 1, '" & dt.Rows(i)(0) & "', '" & dt.Rows(i)(1) & "',GETDATE() )")
                Next i
            Else
                Mensajes("No hay registros.. que procesar.. verifique..")
                Exit Sub
            End If

        Catch exception As System.Exception
            MsgBox(exception.ToString)
        End Try
    End Sub

End Class
