Imports Funcion.Funcion
Imports SentCompras
Imports System.IO
Imports System.Data.SqlClient

''' <summary>
''' Windows form that links a purchase (COMPRAS row) to a stored image record. The purchase is found
''' through the search button, the order-number field or the receipt-number field. The image code
''' comes from browsing the list in dtCodigo with Siguiente/Anterior. Window state and gradient
''' colours are read from ElriVo.xml when the form is built and written back when it closes.
''' </summary>
Public Class DigCompra_Ultimo

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        AddHandler PictureBox1.MouseDown, AddressOf PictureBox1_MouseDown
        ' Runs in the constructor so the stored window state and colours are applied before Load.
        ' Nothing here catches errors, so a missing or malformed ElriVo.xml makes construction
        ' itself throw.
        Configuraciones()
    End Sub

#Region "Variables"
    Private file As OpenFileDialog
    Private imagen As String
    ''' <summary>
    ''' Data-access object behind the image list, the image bytes, and the save and delete calls.
    ''' </summary>
    Private SentCompras As New SentCompras.Compras
    Private funcion As New Funcion.Funcion
    ''' <summary>
    ''' Holds the rows returned for the current image code; cargar_imagen briefly binds
    ''' PictureBox1.Tag to its IMAGEN column to pull out the bytes.
    ''' </summary>
    Private dtImagen As DataTable
    ''' <summary>
    ''' Image.FromStream needs its stream open for as long as the image is used, so the stream and
    ''' its byte array are kept in fields instead of locals.
    ''' </summary>
    Private MemoryFile As MemoryStream
    Private datos() As Byte
    ''' <summary>
    ''' True means dtCodigo must be fetched again on the next VerificarDatos; limpiar sets it and
    ''' VerificarDatos clears it after fetching.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' dtCodigo carries column COD; its BindingContext position is the cursor that Siguiente and
    ''' Anterior move.
    ''' </summary>
    Private dtCodigo, dtDescripcion As DataTable
    ''' <summary>
    ''' Colour names captured when a picker changes; the Closing handler writes them to the
    ''' Color1/Color2 keys.
    ''' </summary>
    Private Color1, Color2 As String
    ''' <summary>
    ''' Set by TextBox5_Validated; 0 means the typed receipt-type number matched no row.
    ''' </summary>
    Dim _CodComprobante As Long
#End Region

#Region "Colores u Opengl"

#Region "Colores"
    ''' <summary>
    ''' Refresh repaints the background so the gradient shows the new colour at once. Color.Name
    ''' gives a known colour's name or, for any other colour, its hex ARGB text, and this is the
    ''' text stored on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour. LinearGradientBrush throws when the rectangle has zero width or height,
    ''' as when minimized; the empty Catch skips painting then. Finally still disposes any brush
    ''' that was built.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim paintBrush As Brush
        Try
            paintBrush = New Drawing2D.LinearGradientBrush( _
                ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(paintBrush, ClientRectangle)
        Catch
        Finally
            If Not paintBrush Is Nothing Then paintBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Without a full Refresh on resize, only the newly exposed strip would repaint and the
    ''' gradient would not span the new size.
    ''' </summary>
    Private Sub DigCompra_Ultimo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Walks configuration/Usuario in ElriVo.xml, found beside the executing assembly, and looks
    ''' only at "add" elements. For a form whose Name is X, key "X" set to "1" maximizes the window
    ''' and any other value leaves it normal. Keys "XColor1" and "XColor2" go through ColorGuardado
    ''' to set the two gradient pickers. An "add" element with no key attribute makes GetNamedItem
    ''' return Nothing, which throws.
    ''' </summary>
    Private Sub Configuraciones()

        Dim reflectionAssembly As Reflection.Assembly = reflectionAssembly.GetExecutingAssembly
        Dim location As String = reflectionAssembly.Location
        Dim startPath As String = location

        startPath = System.IO.Path.GetDirectoryName(location)
        Dim fiStartFile As New System.IO.FileInfo(startPath & "\ElriVo.xml")

        Dim xmld As New Xml.XmlDocument
        xmld.Load(fiStartFile.FullName)

        Dim elem As Xml.XmlNode

        For Each elem In xmld.Item("configuration").Item("Usuario")
            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If elem.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(elem.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: it rewrites the same three keys with "1"/"0" for maximized and
    ''' the stored colour names, then saves the whole document. It only updates keys already present
    ''' in the file and never adds new ones.
    ''' </summary>
    Private Sub DigCompra_Ultimo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim reflectionAssembly As Reflection.Assembly = reflectionAssembly.GetExecutingAssembly
        Dim location As String = reflectionAssembly.Location
        Dim startPath As String = location
        startPath = System.IO.Path.GetDirectoryName(location)
        Dim fiStartFile As New System.IO.FileInfo(startPath & "\ElriVo.xml")

        Dim xmld As New Xml.XmlDocument
        xmld.Load(fiStartFile.FullName)

        Dim elem As Xml.XmlNode

        For Each elem In xmld.Item("configuration").Item("Usuario")
            If elem.Name = "add" Then
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        elem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elem.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    elem.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    elem.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        xmld.Save(fiStartFile.FullName)
    End Sub
#End Region

    ''' <summary>
    ''' Also called with Nothing arguments after a successful save or delete to reset the form.
    ''' limpiar sets CargarDatos back to True, so VerificarDatos then fetches the image list again
    ''' and shows its first record.
    ''' </summary>
    Private Sub DigCompra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        texto()
        limpiar()
        ' A fresh dtImagen drops any rows and bindings left from the previous cycle.
        dtImagen = New DataTable("Imagen")
        VerificarDatos()


        Panel1.AutoScroll = True
        ' Switching to AutoSize first sizes the box to the current image. StretchImage then keeps
        ' that size and scales the image to whatever size the zoom code later sets.
        PictureBox1.SizeMode = PictureBoxSizeMode.AutoSize
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        ' When an image is shown, the box is fitted to the panel, and that size becomes the base
        ' that every wheel zoom multiplies.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Size = Panel1.Size : _originalSize = Panel1.Size
    End Sub
#End Region

#Region "Metodos Publicos"

    ''' <summary>
    ''' Clears every field and the detail grid, and disposes the shown image so its GDI handle is
    ''' released now rather than at collection. The two Tag keys on TextBox1 and TextBox5 are not
    ''' reset here.
    ''' </summary>
    Public Sub limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox10.Text = ""
        TextBox5.Text = ""
        TextBox8.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TxtMoneda1.Text = ""
        Me.PictureBox1.Tag = ""
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        Me.PictureBox1.Image = Nothing
        CargarDatos = True
        TextBox9.Text = ""
        dgDetalle.DataSource = Nothing

    End Sub
    ''' <summary>
    ''' Sets captions, tooltips and the grid style. It also creates the empty dtCodigo, which
    ''' VerificarDatos needs before it calls Rows.Clear on it.
    ''' </summary>
    Public Sub texto()

        GroupBox3.Text = ""
        dgDetalle.CaptionText = "Detalle de Compra"
        MakeDataStyle()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        GroupBox1.Text = "Proveedor"
        Label1.Text = "Código"
        Label2.Text = "Nombre o Razón Social"
        Label3.Text = "RUC"
        Label4.Text = "Timbrado"
        GroupBox2.Text = "Comprobante"
        Label10.Text = "Orden Pago Nº"
        Label5.Text = "Tipo Comprobante"
        Label8.Text = "Comprobante"
        Label6.Text = "Número de Comprobante"
        Label7.Text = "Fecha Compra"
        Label9.Text = "Total Compra"

        Button1.Text = "&Buscar Compra"
        Button2.Text = "&Grabar"
        Button3.Text = "&Eliminar"
        Button4.Text = "&Salir"

        Button5.Text = "Siguiente"
        Button6.Text = "Anterior"

        TxtMoneda1.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        TxtMoneda1.ForeColor = Color.IndianRed
        TextBox10.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        TextBox10.ForeColor = Color.Red

        'ToolTip
        ToolTip1.SetToolTip(PictureBox1, "Agrega una Imagen para la Digitalización")
        ToolTip1.SetToolTip(Button1, "Busca un Comprobante")
        ToolTip1.SetToolTip(Button2, "Graba la Digitalización")
        ToolTip1.SetToolTip(Button3, "Elimina la Digitalización")
        ToolTip1.SetToolTip(Button4, "Salir del Proceso de Digitalización")

        ' Load can run more than once, after save or delete. Removing before adding keeps exactly
        ' one Salir handler on KeyPress.
        RemoveHandler KeyPress, AddressOf Salir
        AddHandler KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Character code 27 is the ASCII Escape character, so pressing Esc closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim _cod As Int16
        _cod = Asc(e.KeyChar)
        Select Case _cod
            Case Is = 27
                Me.Close()
        End Select

    End Sub
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    ''' <summary>
    ''' Clears the picture, asks SentCompras for the image row of the code in TextBox9, and decodes
    ''' it. Adding the Binding immediately pushes the current row's IMAGEN value into Tag. Tag is
    ''' then cast to a byte array and decoded. A null or non-image value fails the cast or the
    ''' decode, and the picture stays empty.
    ''' </summary>
    Public Sub cargar_imagen()

        PictureBox1.DataBindings.Clear()
        Me.PictureBox1.Tag = ""
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        Me.PictureBox1.Image = Nothing
        Try
            ' A failed fetch is ignored, and dtImagen keeps whatever it held before, which
            ' AsignarDataBinds has already emptied.
            dtImagen = SentCompras.DsRecorrerImagen_Asignar_IMAGEN(TextBox9.Text)
        Catch ex As Exception

        End Try
        Try
            PictureBox1.DataBindings.Add(New Binding("Tag", dtImagen, "IMAGEN"))
            If PictureBox1.Image IsNot Nothing Then
                PictureBox1.Image.Dispose()
            End If
            datos = CType(PictureBox1.Tag, Byte())
            MemoryFile = New MemoryStream(datos)
            PictureBox1.Image = Image.FromStream(MemoryFile)
        Catch ex As Exception
            PictureBox1.Image = Nothing
        End Try
        ' The binding is removed afterwards so that later writes to Tag, such as limpiar setting
        ' it to "", are not tied to dtImagen.
        PictureBox1.DataBindings.Clear()

    End Sub

#End Region

#Region "Botones"

    ''' <summary>
    ''' Opens the search over purchases joined to supplier and receipt type. It keeps purchases
    ''' dated from PERIODO1 on, leaves out receipt codes 31 and 61, and excludes any CODCOMPRA
    ''' already present in IMAGEN's MOVIIMAGENMOVI. The MdBuscador fields then fill the form:
    ''' supplier key, order number, receipt type, receipt number and date.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Buscar_Tabla_Dig("COMPRAS C INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE", "RTRIM(P.APELLIDO) + ', ' + RTRIM(P.NOMBRE)", "P.CODPROVEEDOR", "C.NROORDEN", "Buscar Compras de Proveedor", "TC.CODCOMPROBANTE NOT IN (31,61) AND C.FECHACOMPRA >= '" & PERIODO1 & "' AND C.CODCOMPRA NOT IN (SELECT CODCOMPRA FROM [IMAGEN].[DBO].[MOVIIMAGENMOVI]) AND C.CODEMPRESA = ", "", "", "P.RUC", "RUC", "P.NUMPROVEEDOR", "Numero Proveedor", "C.FECHACOMPRA", "Fecha de Compra", "C.NUMCOMPRA", "Numero Factura", "")

        Me.TextBox1.Tag = MdBuscador.Campo_clave_tablas
        Me.TextBox10.Text = MdBuscador.Campo_numero_tablas
        Me.TextBox1.Text = MdBuscador.Campo2_clave
        Me.TextBox2.Text = MdBuscador.Campo_descripcion_tablas
        TextBox3.Text = funcion.Descripcion_Tabla("RUC", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
        Me.TextBox5.Text = MdBuscador.Campo5_clave
        TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
        Me.TextBox6.Text = MdBuscador.Campo4_clave
        ' "0" stands for no date. Any other value is cut to its first ten characters, and a value
        ' shorter than ten characters other than "0" makes Substring throw.
        If MdBuscador.Campo3_clave <> "0" Then
            Me.TextBox7.Text = MdBuscador.Campo3_clave.Substring(0, 10)
        Else
            Me.TextBox7.Text = "0"
        End If
        ' Resolves CODCOMPRA from the receipt-type number, supplier and receipt number, with
        ' single quotes doubled so the typed text stays a literal. TextBox5.Tag then keys the
        ' timbrado, total and detail lookups below.
        Me.TextBox5.Tag = funcion.Descripcion_Tabla_sin_Empresa("C.CODCOMPRA", "COMPRAS C INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = C.CODCOMPROBANTE", "TC.NUMTIPOCOMPRO = '" & Replace(TextBox5.Text, "'", "''") & "' AND C.CODPROVEEDOR = " & TextBox1.Tag & " AND C.NUMCOMPRA", TextBox6.Text)
        Me.TextBox4.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)
        Me.TxtMoneda1.Text = funcion.Descripcion_Tabla("TOTALCOMPRA", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        ' The grid is loaded last because its query reads TextBox5.Tag set just above.
        Cargar_Grilla()

    End Sub

    ''' <summary>
    ''' Saves only when a picture is shown and both the supplier key and the purchase key are
    ''' non-zero. The stored link pairs purchase TextBox5.Tag with the image code in TextBox9.
    ''' PictureBox1.Image only gates the call, and the bytes themselves are not passed.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If PictureBox1.Image Is Nothing Then
            Mensaje("Debe Cargar una imagen para Grabar la Digitalización", WinPopup1)
        Else
            If TextBox1.Tag = 0 Then
                Mensaje("Debe cargar un Comprobante para la Digitalización", WinPopup1)
            Else
                If TextBox5.Tag = 0 Then
                    Mensaje("Debe cargar un Comprobante para la Digitalización", WinPopup1)
                Else
                    Dim _Grabar As Boolean = SentCompras.insertarDigitalizacionFact_Nuevo(TextBox5.Tag, TextBox9.Text, UsuCodigo, EmpCodigo, SucCodigo)
                    If _Grabar = True Then
                        Mensaje("Digitalizacion Grabada Correctamente", WinPopup1)
                        DigCompra_Load(Nothing, Nothing)
                    Else
                        Mensaje("No se pudo Grabar!", WinPopup1)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Or means any one of supplier, purchase or picture enables deletion. NOMBRE is read from
    ''' MOVIIMAGENDET for the current image code and passed along with it. CLng throws if TextBox9
    ''' is empty or not numeric.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim _nombre As String
        If TextBox1.Tag <> 0 Or TextBox5.Tag <> 0 Or PictureBox1.Image IsNot Nothing Then
            If MsgBox("¿Esta Seguro que desea Borrar la Digitalización?", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical, "Digitalización") = MsgBoxResult.Ok Then
                _nombre = funcion.ExecuteScalar_Dig("SELECT NOMBRE FROM MOVIIMAGENDET WHERE CODIMAGEN = " & CLng(TextBox9.Text))
                Dim _Eliminar As Boolean = SentCompras.EliminarDigitalizacion_NUEVO(TextBox9.Text, _nombre, UsuCodigo, EmpCodigo, SucCodigo)
                If _Eliminar = True Then
                    Mensaje("Digitalización Eliminada", WinPopup1)
                    DigCompra_Load(Nothing, Nothing)
                Else
                    Mensaje("No se pudo Eliminar la Digitalización", WinPopup1)
                End If
            End If
        Else
            Mensaje("Debe cargar un Registro para poder Eliminar", WinPopup1)
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

#End Region

#Region "QuitarScroll"
    ''' <summary>
    ''' Reference point for drag panning; PictureBox1_MouseMove measures each drag from it.
    ''' </summary>
    Private m_PanStartPoint As New Point
    ''' <summary>
    ''' AutoScrollPosition reads back negative but is set with positive values, hence the
    ''' subtraction. Example: scrolled to 100 (reads -100), start X 50, mouse X 40 gives delta 10,
    ''' and setting 10 - (-100) = 110 scrolls 10 pixels further.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Derive new location and apply to Scroll Position 
            Dim DeltaX As Integer = m_PanStartPoint.X - e.X
            Dim DeltaY As Integer = m_PanStartPoint.Y - e.Y
            Panel1.AutoScrollPosition = New Point( _
                DeltaX - Panel1.AutoScrollPosition.X, _
                DeltaY - Panel1.AutoScrollPosition.Y)

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Reading the bytes into a MemoryStream leaves the chosen file unlocked. The old image is
    ''' disposed before the new one replaces it.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        file = New OpenFileDialog()
        file.Filter = "Archivo JPG (*.jpg)|*.jpg|Archivo PNG (*.png)|*.png|Archivo BMP (*.bmp)|*.bmp"
        If file.ShowDialog() = DialogResult.OK Then
            imagen = file.FileName
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            Me.PictureBox1.Image = System.Drawing.Image.FromStream(New MemoryStream(System.IO.File.ReadAllBytes(file.FileName)))
        End If
    End Sub

#Region "ZoomControles"

#Region "ZoomMas.ZoomMenos"
    ''' <summary>
    ''' Size the zoom scales from; Load sets it to the panel size when an image is present.
    ''' </summary>
    Private _originalSize As New Size
    Private _scale As Single = 1
    Private _scaleDelta As Single = 0.0005
    ''' <summary>
    ''' Each wheel event moves the scale by a step based on the box's current area. Example: an
    ''' 800x600 box gives sqrt(480000)*0.0001 ≈ 0.069, so scale 1 becomes about 1.069 on a wheel-up.
    ''' The box becomes the rounded _originalSize times the scale, and steps grow as the image
    ''' grows.
    ''' </summary>
    Private Sub DigCompra_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Make the scale factor bigger for bigger controls.
        _scaleDelta = Math.Sqrt(PictureBox1.Width * PictureBox1.Height) * 0.0001

        ' Resize. 
        If e.Delta < 0 Then
            _scale -= _scaleDelta
        ElseIf e.Delta > 0 Then
            _scale += _scaleDelta
        End If
        If e.Delta <> 0 Then
            PictureBox1.Size = New Size( _
                Math.Round(_originalSize.Width * _scale), _
                Math.Round(_originalSize.Height * _scale))
        End If

    End Sub

#End Region

#Region "GuardarComo"
    ''' <summary>
    ''' Saves the shown picture. The format follows the extension without regard to case: "scan.BMP"
    ''' ends with BMP and saves as Bmp. Any name ending in something other than JPG or BMP keeps the
    ''' Jpeg default.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        If PictureBox1.Image IsNot Nothing Then
            Dim save As New SaveFileDialog
            save.Title = "Guardar imagen como...."
            save.Filter = "Jpeg files (*.jpg)|*.jpg|Bitmap files (*.bmp)|*.bmp"
            Dim result As DialogResult = save.ShowDialog
            If result = Windows.Forms.DialogResult.OK Then
                If save.FileName <> String.Empty Then
                    ' Obtener el formato de imagen
                    ' segun la extension de archivo
                    Dim Formato As Imaging.ImageFormat = Imaging.ImageFormat.Jpeg
                    If save.FileName.ToString.ToUpper.EndsWith("JPG") Then
                        Formato = Imaging.ImageFormat.Jpeg
                    ElseIf save.FileName.ToString.ToUpper.EndsWith("BMP") Then
                        Formato = Imaging.ImageFormat.Bmp
                    End If
                    PictureBox1.Image.Save(save.FileName, Formato)
                End If
            End If
        End If

    End Sub
#End Region

#End Region

#Region "TablaGrilla"

    ''' <summary>
    ''' Lists the lines of purchase TextBox5.Tag, with Total computed as COSTOBRUTO *
    ''' CANTIDADCOMPRA. The inner join on IVA percentage drops any line whose rate has no IVA row.
    ''' The column aliases must equal the MappingNames in MakeDataStyle, or those columns do not
    ''' appear.
    ''' </summary>
    Public Sub Cargar_Grilla()
        Dim dtVenta As New DataTable
        dtVenta = _dt("SELECT CANTIDADCOMPRA as Cantidad, CODIGOBARRA as Codigo, DESPRODUCTO as Descripcion, IVA, COSTOBRUTO AS 'Precio Unitario', COSTOBRUTO * CANTIDADCOMPRA AS Total FROM COMPRASDETALLE CD INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = CD.CODPRODUCTO INNER JOIN IVA I ON I.PORCENTAJEIVA = CD.IVA WHERE CODCOMPRA = " & TextBox5.Tag)
        dgDetalle.DataSource = dtVenta
        MakeDataStyle()
    End Sub

    ''' <summary>
    ''' Runs a query on a connection from con.Abrir and closes it in Finally, whether or not the
    ''' fill succeeds. On error it shows the exception and returns the empty table, so callers never
    ''' get Nothing.
    ''' </summary>
    Public Function _dt(ByVal _consulta As String) As DataTable
        Dim con As New BD.ABD
        Dim cmd As SqlCommand
        Dim _CN As SqlConnection
        Dim da As SqlDataAdapter
        Dim _Tabla As DataTable
        con = New BD.ABD
        _CN = New SqlConnection

        _CN = con.Abrir

        Dim _sql As String = ""
        _sql = _consulta

        ' The table name DETALLE is what makes the DataGrid pick the style whose MappingName is
        ' "DETALLE".
        _Tabla = New DataTable("DETALLE")
        Try
            cmd = New SqlCommand(_sql, _CN)
            MakeDataStyle()

            da = New SqlDataAdapter(cmd)
            da.Fill(_Tabla)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            con.Cerrar(_CN)
        End Try

        Return _Tabla
    End Function
    ''' <summary>
    ''' Builds the DataGrid style that fixes column order and headers whatever the SELECT order is.
    ''' Sorting is off, alternating rows are grey and the grid is read-only.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim tb As New DataGridTableStyle
        tb.MappingName = "DETALLE"
        tb.AlternatingBackColor = Color.LightGray
        tb.AllowSorting = False

        Dim c1 As New DataGridTextBoxColumn


        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Codigo"
        c1.HeaderText = "Codigo"
        c1.Width = 90
        tb.GridColumnStyles.Add(c1)

        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Descripcion"
        c1.HeaderText = "Descripción"
        ' The other five columns total 90+70+70+75+80 = 385, so Descripción takes the rest of the
        ' form width: a 1000-wide form gives 615. The width is only recomputed when this method
        ' runs again.
        c1.Width = (Me.Width - 385)
        tb.GridColumnStyles.Add(c1)


        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Cantidad"
        c1.HeaderText = "Cantidad"
        c1.Width = 70
        tb.GridColumnStyles.Add(c1)


        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Precio Unitario"
        c1.HeaderText = "Costo"
        c1.Width = 70
        tb.GridColumnStyles.Add(c1)

        c1 = New DataGridTextBoxColumn
        c1.MappingName = "IVA"
        c1.HeaderText = "IVA"
        c1.Width = 75
        tb.GridColumnStyles.Add(c1)

        c1 = New DataGridTextBoxColumn
        c1.MappingName = "Total"
        c1.HeaderText = "Total"
        c1.Width = 80
        tb.GridColumnStyles.Add(c1)

        tb.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' Clear comes first because adding a second style with the same MappingName makes the
        ' DataGrid throw.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tb)

    End Sub

#End Region

#Region "DATABIND"
    ''' <summary>
    ''' Fetches the image list only when CargarDatos is set, then binds and shows the record at the
    ''' current position.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            dtCodigo = SentCompras.DsRecorrerImagen_Asignar(EmpCodigo, UsuCodigo)
            AsignarDataBinds()
            CargarDatos = False

        End If
    End Sub
    ''' <summary>
    ''' Binding TextBox9 to COD copies the COD of the row at dtCodigo's current BindingContext
    ''' position into the text. cargar_imagen then loads that code's image before the binding is
    ''' removed. The position lives in the form's BindingContext, so it survives the unbinding.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox9.DataBindings.Clear()
        ' Emptying dtImagen first stops the previous record's image row from being shown if the
        ' next fetch fails.
        dtImagen.Rows.Clear()


        TextBox9.DataBindings.Add(New Binding("Text", dtCodigo, "COD"))

        cargar_imagen()
        TextBox9.DataBindings.Clear()
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Anterior()
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Siguiente()
    End Sub
    ''' <summary>
    ''' Position is clamped by the binding manager, so Anterior on the first row stays on the first
    ''' row.
    ''' </summary>
    Private Sub Anterior()
        VerificarDatos()
        Dim administrador As BindingManagerBase = Me.BindingContext.Item(dtCodigo)
        administrador.Position = administrador.Position - 1
        AsignarDataBinds()
    End Sub
    Private Sub Siguiente()
        VerificarDatos()
        Dim administrador As BindingManagerBase = Me.BindingContext.Item(dtCodigo)
        ' Likewise, Siguiente on the last row leaves the position unchanged and reloads the same
        ' record.
        administrador.Position = administrador.Position + 1
        AsignarDataBinds()
    End Sub
#End Region

    ''' <summary>
    ''' Order-number path. The first test finds the order in ORDENPAGO or COMPRAS among purchases
    ''' not yet in MOVIIMAGENMOVI, and then the form is filled. Empty text does nothing. An order
    ''' found nowhere shows "no Existe"; an order that exists but failed the first test shows the
    ''' already-digitized message.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If funcion.Validar_Tabla("NROORDEN", "ORDENPAGO", "CODCOMPRA NOT IN (SELECT CODCOMPRA FROM IMAGEN.DBO.MOVIIMAGENMOVI) AND NROORDEN", TextBox10.Text, EmpCodigo) <> 0 Or funcion.Validar_Tabla("NROORDEN", "COMPRAS", "CODCOMPRA NOT IN (SELECT CODCOMPRA FROM IMAGEN.DBO.MOVIIMAGENMOVI) AND NROORDEN", TextBox10.Text, EmpCodigo) <> 0 Then
            Try
                Me.TextBox1.Tag = funcion.Descripcion_Tabla("CODPROVEEDOR", "ORDENPAGO", "NROORDEN", TextBox10.Text, EmpCodigo)
                Me.TextBox1.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
                Me.TextBox2.Text = funcion.Descripcion_Tabla("APELLIDO) + ' ' + RTRIM(NOMBRE", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
                TextBox3.Text = funcion.Descripcion_Tabla("RUC", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
                ' CODCOMPRA is looked up by order number without any company key.
                Me.TextBox5.Tag = funcion.Descripcion_Tabla_sin_Empresa("CODCOMPRA", "COMPRAS", "NROORDEN", TextBox10.Text)
                ' The key-column text ends in CODEMPRESA, so EmpCodigo is passed as the key value
                ' as well as the company.
                Me.TextBox5.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM COMPRAS WHERE CODCOMPRA = " & TextBox5.Tag & ") AND CODEMPRESA", EmpCodigo, EmpCodigo)
                TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
                Me.TextBox6.Text = funcion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)
                If Val(Me.TextBox5.Tag) <> 0 Then
                    ' SQL Server CONVERT style 103 yields dd/mm/yyyy text; a zero purchase key
                    ' shows "0" instead.
                    TextBox7.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)
                Else
                    Me.TextBox7.Text = "0"
                End If
                Me.TextBox4.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)
                Me.TxtMoneda1.Text = funcion.Descripcion_Tabla("TOTALCOMPRA", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)
                TxtMoneda1.TextoSQL(TxtMoneda1.Text)

                Cargar_Grilla()
            Catch ex As Exception
                ' Any lookup error zeroes both keys, so Button2 refuses to save a half-filled
                ' form.
                Me.TextBox1.Tag = 0
                Me.TextBox5.Tag = 0
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Digitalización")
            End Try
        ElseIf TextBox10.Text.Trim = "" Then
        ElseIf funcion.Validar_Tabla("NROORDEN", "ORDENPAGO", "NROORDEN", TextBox10.Text, EmpCodigo) = 0 And funcion.Validar_Tabla("NROORDEN", "COMPRAS", "NROORDEN", TextBox10.Text, EmpCodigo) = 0 Then
            MsgBox("Orden de Pago no Existe!!", MsgBoxStyle.Exclamation, "Digitalización")
            TextBox10.Focus()
        Else
            MsgBox("Comprobante DIGITALIZADO!!", MsgBoxStyle.Exclamation, "Digitalización")
            TextBox10.Focus()
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Caracter As Int16 = Asc(e.KeyChar)
        ' Characters not in StringCadena become 0 only for the Enter test below; the keystroke is
        ' not suppressed.
        If InStr(StringCadena, Chr(Caracter)) = 0 Then Caracter = 0
        ' Enter (13) moves focus on to the receipt-type field.
        If Caracter = Keys.Enter Then TextBox5.Focus()
    End Sub

    ''' <summary>
    ''' Resolves the typed receipt-type number to CODCOMPROBANTE. On a match, it rewrites the text
    ''' with the stored number and fills the description from it.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        _CodComprobante = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
        If _CodComprobante = 0 Then
            Mensaje("Comprobante no Existe!!", Nothing)
            TextBox5.Focus()
        Else
            TextBox5.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE = " & _CodComprobante & " AND CODEMPRESA", EmpCodigo, EmpCodigo)
            TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
        End If
    End Sub
    ''' <summary>
    ''' Receipt-number path. The supplier comes from ORDENPAGO by the order number in TextBox10. The
    ''' purchase is found by that supplier, the timbrado currently in TextBox4 and the receipt
    ''' number. The remaining fields are refilled from that purchase, and errors zero both keys.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Try

            Me.TextBox1.Tag = funcion.Descripcion_Tabla("CODPROVEEDOR", "ORDENPAGO", "NROORDEN", TextBox10.Text, EmpCodigo)
            Me.TextBox1.Text = funcion.Descripcion_Tabla("NUMPROVEEDOR", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
            Me.TextBox2.Text = funcion.Descripcion_Tabla("APELLIDO) + ' ' + RTRIM(NOMBRE", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
            TextBox3.Text = funcion.Descripcion_Tabla("RUC", "PROVEEDOR", "CODPROVEEDOR", TextBox1.Tag, EmpCodigo)
            ' The timbrado comes from the field as it stands, with quotes doubled; if TextBox4 is
            ' blank or stale, no purchase matches.
            Me.TextBox5.Tag = funcion.Descripcion_Tabla_sin_Empresa("CODCOMPRA", "COMPRAS", "CODPROVEEDOR = " & TextBox1.Tag & " AND NROTIMBRADO = '" & Replace(TextBox4.Text, "'", "''") & "' AND NUMCOMPRA", TextBox6.Text)
            Me.TextBox5.Text = funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE = (SELECT CODCOMPROBANTE FROM COMPRAS WHERE CODCOMPRA = " & TextBox5.Tag & ") AND CODEMPRESA", EmpCodigo, EmpCodigo)
            TextBox8.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
            Me.TextBox6.Text = funcion.Descripcion_Tabla("NUMCOMPRA", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)
            If Val(Me.TextBox5.Tag) <> 0 Then
                Me.TextBox7.Text = funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),FECHACOMPRA,103)", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)
            Else
                Me.TextBox7.Text = "0"
            End If
            Me.TextBox4.Text = funcion.Descripcion_Tabla("NROTIMBRADO", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)
            Me.TxtMoneda1.Text = funcion.Descripcion_Tabla("TOTALCOMPRA", "COMPRAS", "CODCOMPRA", Me.TextBox5.Tag, EmpCodigo)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

            Cargar_Grilla()
            MakeDataStyle()
        Catch ex As Exception
            Me.TextBox1.Tag = 0
            Me.TextBox5.Tag = 0
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Digitalización")
        End Try

    End Sub


    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Caracter As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Caracter)) = 0 Then Caracter = 0
        ' The Enter chain runs from receipt type to receipt number.
        If Caracter = Keys.Enter Then TextBox6.Focus()
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Caracter As Int16 = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Caracter)) = 0 Then Caracter = 0
        ' Enter on the receipt number jumps to the save button.
        If Caracter = Keys.Enter Then Button2.Focus()
    End Sub


    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub
End Class
