Imports System.Xml
''' <summary>
''' Windows Forms screen for acopio sheets. It filters pending pedidos by date range, branch and
''' optional client into a grid and lets the user mark which ones enter the sheet. When a pedido is
''' marked by clicking, its products are checked against branch stock. The sheet is then saved or
''' modified through SentAcopio, together with the list of products that stock does not cover. Saved
''' sheets are browsed with first/previous/next/last buttons over dtCodigo. The caption of Button1
''' ("&amp;Grabar" or "&amp;GrabarMod.") is the mode flag that the validators and both save paths
''' test.
''' </summary>
Public Class PlanillaAcopio
    Dim sentFuncion As New Funcion.Funcion
    Dim sentcadena As New Funcion.Cadenas
    Dim SentAcopio As New SentAcopio.Acopio
    Dim SentPedidos As New SentPedidos.Pedidos
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' Raw rows returned by SentAcopio for the current query or saved sheet. Each load replaces it
    ''' completely, and its row count decides whether the grid is shown. Eliminar passes it to
    ''' SentAcopio.Eliminar, so it must hold the loaded sheet's detail at that point.
    ''' </summary>
    Dim dtDetalle As New DataTable
    ''' <summary>
    ''' Form-level index shared by makedataset, dgDetalle_MouseUp, FlatCheckBox2_Click and
    ''' Button1_Click; makedataset overwrites it with the row count plus one. The two load loops
    ''' declare their own local i, so calling makedataset inside them does not disturb their
    ''' counters.
    ''' </summary>
    Dim i As Integer
    Dim cantidad As Decimal
    ''' <summary>
    ''' SQL fragment built by ArmarCondicion and handed to SentAcopio.DsConciliar. It keeps its last
    ''' value, so after a save AsignarDataBindsGrilla reruns the most recent filter unless
    ''' cmdFiltrar_Click rebuilds it first.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Grid source with one row per pedido and a Boolean ACOPIO mark. MakeTable creates it and
    ''' makedataset fills it one row at a time. Its DefaultView is filtered by vendor or by mark,
    ''' and the whole table, marked and unmarked rows alike, goes to InsertarAcopio or
    ''' ModificarAcopio.
    ''' </summary>
    Dim detConci As datatable
    ''' <summary>
    ''' Boleta through desvendedor are a staging area: each load loop copies one source row into
    ''' these fields, then makedataset writes them into a new detConci row. CargarDetalle sets only
    ''' desvendedor of the three vendor fields.
    ''' </summary>
    Dim Boleta As String
    Dim CodExp As String
    Dim FechaEmision As String
    Dim FecControl As String
    Dim NumExp As String
    Dim FechaVencimiento As String
    Dim TipoCheque As String
    Dim Importe As String
    Dim TotLinea As String
    Dim Producto As String
    Dim Cliente As String
    Dim moneda As String
    ''' <summary>
    ''' ACOPIO value of the row being copied. The load loops use it to set the hidden CheckBox5, and
    ''' makedataset stores CheckBox5.Checked, not this field.
    ''' </summary>
    Dim controlar As Boolean = False
    Dim TipoDebito As String
    Dim Coddebito As String
    Dim codvendedor As String
    Dim numvendedor As String
    Dim desvendedor As String
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' Gate for VerificarDatos. When True, the next call reloads dtCodigo from the database and
    ''' then resets the flag to False, so navigation reuses the cached list. A save, delete, cancel
    ''' or search sets it back to True.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of saved sheets used for navigation; the form's BindingContext position on this table
    ''' is the current record and supplies CODACOPIO. dtDescripcion holds the header of the sheet
    ''' whose code is in Label10.Tag and serves only as a binding source.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Reader shared by CargarVendedores and verificarStockPedidos; each closes it after reading,
    ''' so only one can be open at a time.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Products of marked pedidos that stock does not cover, one row per product and pedido pair,
    ''' built by MakeDataSetNoCubierto and sent with every save. texto and Limpiar replace this
    ''' instance with a fresh table from MakeTableNoCubierto.
    ''' </summary>
    Dim detNoCubierto As New DataTable("detNoCubierto")
    Dim newRow1 As DataRow
    Dim FechaConcilia As String
    ''' <summary>
    ''' Last number used for the chosen voucher type, branch and machine IP, read from DETPC.
    ''' TextBox4_Validated1 compares it with the upper limit held in rango2 and shows maximo + 1 as
    ''' the next sheet number.
    ''' </summary>
    Dim maximo As Long
    Dim rango2 As String

    ''' <summary>
    ''' The order matters. InitializeComponent must create the controls before MakeTable and Limpiar
    ''' touch them. AsignarEventos runs separately on the form and on Panel2 because it visits only
    ''' direct children. Configuraciones runs last so the saved colors and window state override
    ''' designer values.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'Llamada necesaria para el Diseñador de Windows Forms
        InitializeComponent()
        MakeTable()
        Limpiar()
        AsignarEventos(Me)
        AsignarEventos(Me.Panel2)
        Configuraciones()
    End Sub

#Region "  CodeJock  "
    ''' <summary>
    ''' Reads the XML settings file beside the executing assembly and scans the "add" entries under
    ''' configuration/Usuario. Any "Control de Vales" key maximizes the window whatever its value.
    ''' The two color keys are converted by ColorGuardado into the gradient endpoints that
    ''' OnPaintBackground uses. The file must exist: Load raises an exception otherwise, and nothing
    ''' in this method catches it.
    ''' </summary>
    Public Sub Configuraciones()
        'Sentencia para acceder al archivo de configuracion
        Dim sentClim As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strLoc As String = sentClim.Location
        Dim objFileInfo As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(strLoc) + "\ElriVo.xml")
        Dim sentDocument As New XmlDocument
        sentDocument.Load(objFileInfo.FullName)
        Dim selectNodes As XmlNodeList


        Dim sentNode As XmlNode
        ' Indexing configuration and then Usuario returns the first child element with each name,
        ' so only the first Usuario section is read.
        selectNodes = sentDocument("configuration")("Usuario").ChildNodes
        For Each sentNode In selectNodes
            If sentNode.Name = "add" Then
                If sentNode.Attributes.GetNamedItem("key").Value = "Control de Vales" Then
                    Me.WindowState = FormWindowState.Maximized
                End If
                If sentNode.Attributes.GetNamedItem("key").Value = "Control de ValesColor1" Then
                    Me.TopLeftColor.Color = ColorGuardado(sentNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If sentNode.Attributes.GetNamedItem("key").Value = "Control de ValesColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(sentNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the plain background. Any exception while creating the brush or filling is
    ''' swallowed, which leaves the area unpainted. Finally disposes the brush only when it was
    ''' created, because brushes hold GDI resources.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgBrush As System.Drawing.Drawing2D.LinearGradientBrush
        Try
            lgBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, ClientRectangle)
        Catch
        Finally
            If lgBrush IsNot Nothing Then
                lgBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Applies the shared font sizes and colors, chosen by exact runtime type name, and hooks Salir
    ''' to every child's KeyPress so Escape closes the form from any control. Only direct children
    ''' of elControl are visited, so controls nested in other containers keep their designer look. A
    ''' control whose type name matches none of the listed names still gets the Escape hook.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentClases As New Funcion.Funcion
        Dim sentControl As Control
        ' Each size is the matching TAMANO setting plus a quarter point; for example, a TAMANO1 of
        ' 8 gives 8.25 for text boxes, combos and grids.
        Dim nFont As Single = TAMANO1 + 0.25
        Dim nFontC As Single = TAMANO2 + 0.25
        Dim nFontB As Single = TAMANO3 + 0.25
        Dim nFontL As Single = TAMANO4 + 0.25
        For Each sentControl In elControl.Controls
            AddHandler sentControl.KeyPress, AddressOf Salir
            If sentControl.GetType().Name = "TextBox" Or _
            sentControl.GetType().Name = "RadioButton" Or _
            sentControl.GetType().Name = "TxtConta" Or _
            sentControl.GetType().Name = "ComboBox" Or _
            sentControl.GetType().Name = "TxtMoneda" Or _
            sentControl.GetType().Name = "DataGrid" Then
                sentControl.Font = New System.Drawing.Font("Microsoft Sans Serif", nFont, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                sentControl.ForeColor = Color.FromArgb(sentClases.ColorRed(CONCOLOR1), sentClases.ColorGreen(CONCOLOR1), sentClases.ColorBlue(CONCOLOR1))
            End If
            If sentControl.GetType().Name = "Label" Or _
            sentControl.GetType().Name = "GroupBox" Then
                sentControl.Font = New System.Drawing.Font("Microsoft Sans Serif", nFontC, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                sentControl.ForeColor = Color.FromArgb(sentClases.ColorRed(CONCOLOR2), sentClases.ColorGreen(CONCOLOR2), sentClases.ColorBlue(CONCOLOR2))
            End If
            If sentControl.GetType().Name = "CheckBox" Then
                sentControl.Font = New System.Drawing.Font("Microsoft Sans Serif", nFont, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                sentControl.ForeColor = Color.FromArgb(sentClases.ColorRed(CONCOLOR4), sentClases.ColorGreen(CONCOLOR4), sentClases.ColorBlue(CONCOLOR4))
            End If
            If sentControl.GetType().Name = "Button" Then
                sentControl.Font = New System.Drawing.Font("Microsoft Sans Serif", nFontB, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                sentControl.ForeColor = Color.FromArgb(sentClases.ColorRed(CONCOLOR3), sentClases.ColorGreen(CONCOLOR3), sentClases.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' ASCII 27 is Escape. Closing raises Closed, whose handler disposes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        If nKeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region

#Region "ConciliacionDebitos"
    ''' <summary>
    ''' texto rebuilds the working tables and captions before Nuevo puts the form in new-sheet mode.
    ''' Because texto calls MakeTable again, detConci is a fresh instance from load onward.
    ''' </summary>
    Private Sub PlanillaAcopio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        Nuevo()
    End Sub
    ''' <summary>
    ''' Fills CheckedListBox1 with vendor names for the parent branch (CODSUCURSALPERTENECE) of the
    ''' branch in TextBox2.Tag. All items start unchecked. Any failure is swallowed, leaving the
    ''' list empty or partial, and the inner Finally closes the reader even when a read fails.
    ''' </summary>
    Public Sub CargarVendedores()
        Dim sucursalPertenece As Long
        'NUEVO PARA QUE CARGE SOLO LOS VENDEDORES DE LA SUCURSAL SELECCIONADA    
        sucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", Me.TextBox2.Tag, EmpCodigo)
        ' Clearing first makes a second call replace the list instead of appending to it.
        CheckedListBox1.Items.Clear()
        Try
            dr = SentAcopio.CargarVendedores(EmpCodigo, sucursalPertenece)
            Try
                Do While dr.Read
                    CheckedListBox1.Items.Add(dr.Item("desvendedor"), False)
                Loop
            Catch
            Finally
                dr.Close()
            End Try

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Dispose(True) releases the form's controls and components once the window has closed.
    ''' </summary>
    Private Sub PlanillaAcopio_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Me.Dispose(True)
    End Sub
    ''' <summary>
    ''' Shows the text in WinPopup1 as a popup that appears and fades out on its own. The string "0"
    ''' means nothing to report, so callers can pass a helper's result straight in, and a result of
    ''' "0" shows no popup.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo Stock"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Creates empty dtCodigo and dtDescripcion and fresh detConci and detNoCubierto tables, then
    ''' sets the captions; Label10 is the bold red sheet-number label next to Label9. It must run
    ''' before any navigation, because VerificarDatos and AsignarDataBinds use dtCodigo without
    ''' checking it for Nothing.
    ''' </summary>
    Public Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        MakeTable()
        MakeTableNoCubierto()
        Me.Label28.Text = "Repartidor*"
        Me.Label1.Text = "Cliente*"
        Me.Label5.Text = "Hasta Fecha"
        Me.Label8.Text = "Desde Fecha"
        Me.Label6.Text = "Tipo de Comprobante"
        Me.Label7.Text = "Búsqueda de Nro. Pedido"
        Me.Label11.Text = "Fecha"
        Me.Label9.Text = "Número"
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.IndianRed
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.IndianRed
    End Sub
    ''' <summary>
    ''' Defines the detConci schema. Every column is a string except ACOPIO, which is Boolean
    ''' because the grid draws it as a checkbox and every mark test compares it with True or False.
    ''' The table name "detConci" must equal the MappingName in MakeStyleDetalle, or the grid
    ''' ignores the style. CODPEDIDO and the vendor codes are kept for saving but are not displayed.
    ''' </summary>
    Private Sub MakeTable()
        'tabla de detalle 1
        Dim newCampo As DataColumn
        detConci = New DataTable("detConci")
        detConci.Clear()
        Dim column As DataColumn = _
        New DataColumn("CODPEDIDO", GetType(System.String))
        Dim column15 As DataColumn = _
        New DataColumn("NUMPEDIDO", GetType(System.String))
        Dim column10 As DataColumn = _
        New DataColumn("FECHAPEDIDO", GetType(System.String))
        Dim column11 As DataColumn = _
        New DataColumn("TOTALPEDIDO", GetType(System.String))
        newCampo = _
        New DataColumn("CLIENTE", GetType(System.String))
        Dim column13 As DataColumn = _
         New DataColumn("ACOPIO", GetType(System.Boolean))
        Dim column2 As DataColumn = _
                 New DataColumn("VENDEDOR", GetType(System.String))
        Dim column3 As DataColumn = _
                 New DataColumn("NUMVENDEDOR", GetType(System.String))
        Dim column9 As DataColumn = _
                New DataColumn("CODVENDEDOR", GetType(System.String))
        ' Add the columns  to the columns collection.
        detConci.Columns.Add(column)
        detConci.Columns.Add(column15)
        detConci.Columns.Add(column10)
        detConci.Columns.Add(column11)
        detConci.Columns.Add(newCampo)
        detConci.Columns.Add(column13)
        detConci.Columns.Add(column2)
        detConci.Columns.Add(column3)
        detConci.Columns.Add(column9)
    End Sub
    ''' <summary>
    ''' Resets the header to a blank new sheet: both date filters and the sheet date become today,
    ''' lookup labels are blanked and the grid is detached. Fields locked by Modificar become
    ''' editable again. Button1's caption is blanked, so neither save mode applies until Nuevo sets
    ''' "&amp;Grabar". detConci keeps its rows until the next query or saved sheet is loaded.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox3.Text = Today.ToShortDateString
        Me.TextBox6.Text = Today.ToShortDateString
        Me.Fecha1.Text = Today.ToShortDateString
        Me.Label2.Text = ""
        Me.Label7.Text = ""
        Me.Label29.Text = ""
        Me.Label20.Text = ""
        dtDetalle.Rows.Clear()
        Me.TxtMoneda2.Visible = False
        Me.CheckBox5.Visible = False
        Me.dgDetalle.DataSource = Nothing
        Me.Label10.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox8.Text = ""
        Me.Label15.Text = ""
        Me.TextBox2.Text = ""
        Me.Label12.Text = ""
        Me.Button1.Text = ""
        Me.TextBox7.ReadOnly = False
        Me.TextBox2.ReadOnly = False
        Me.TextBox4.ReadOnly = False
        ' Replacing detNoCubierto with a new empty table keeps the stock shortfalls of one sheet
        ' out of the next save.
        Me.detNoCubierto.Rows.Clear()
        Me.MakeTableNoCubierto()
    End Sub
    Private Sub MakeTableDetalle()
        ' Create new DataTable instance.
        dtDetalle = New DataTable
        dtDetalle.Clear()
        Dim Column1 As DataColumn = _
        New DataColumn("NROTICKET", GetType(System.String))
        Dim Column2 As DataColumn = _
        New DataColumn("FECHAEXPEDICION", GetType(System.String))
        Dim Column3 As DataColumn = _
        New DataColumn("IMPORTE", GetType(System.String))
        Dim Column4 As DataColumn = _
         New DataColumn("MONEDA", GetType(System.String))
        ' Add the columns  to the columns collection.
        dtDetalle.Columns.Add(Column1)
        dtDetalle.Columns.Add(Column2)
        dtDetalle.Columns.Add(Column3)
        dtDetalle.Columns.Add(Column4)
    End Sub
    ' estilo de la grilla detalle
    Private Sub MakeStyleDetalle()
        ' Create new DataGridTableStyle and GridColumnStyles.
        Dim myTableStyle As New DataGridTableStyle
        ' Builds the grid style for detConci: five text columns plus the ACOPIO checkbox column.
        ' The grid itself is read-only, so marks change only through dgDetalle_MouseUp,
        ' buscar_cheque and FlatCheckBox2_Click. Sorting by header is turned off so grid row
        ' numbers stay equal to DefaultView positions, which the mark handlers depend on.
        Dim boolCol As DataGridBoolColumn
        ' Set Grid table style.
        myTableStyle.MappingName = "detConci"
        myTableStyle.AlternatingBackColor = Color.LightGray
        ' Set Column Style 1 properties.
        Dim myTextCol As New DataGridTextBoxColumn
        myTextCol.MappingName = "NUMPEDIDO"
        myTextCol.HeaderText = "Nro. Pedido"
        myTextCol.Width = 70
        myTextCol.ReadOnly = False
        ' Add Column Style 1 to the TableStyle.
        myTableStyle.GridColumnStyles.Add(myTextCol)
        ' Set Column Style 2 properties.
        myTextCol = New DataGridTextBoxColumn
        myTextCol.MappingName = "CLIENTE"
        myTextCol.HeaderText = "Cliente"
        myTextCol.Width = 200
        myTextCol.ReadOnly = False
        ' Add Column Style 2 to the TableStyle.
        myTableStyle.GridColumnStyles.Add(myTextCol)
        ' Set Column Style 3 properties.
        myTextCol = New DataGridTextBoxColumn
        myTextCol.MappingName = "VENDEDOR"
        myTextCol.HeaderText = "Vendedor"
        myTextCol.Width = 180
        myTextCol.ReadOnly = False
        ' Add Column Style 3 to the TableStyle.
        myTableStyle.GridColumnStyles.Add(myTextCol)
        ' Set Column Style 4 properties.
        myTextCol = New DataGridTextBoxColumn
        myTextCol.MappingName = "FECHAPEDIDO"
        myTextCol.HeaderText = "Fecha Pedido"
        myTextCol.Width = 85
        myTextCol.ReadOnly = False
        ' Add Column Style 4 to the TableStyle.
        myTableStyle.GridColumnStyles.Add(myTextCol)
        ' Set Column Style 5 properties.
        myTextCol = New DataGridTextBoxColumn
        myTextCol.MappingName = "TOTALPEDIDO"
        myTextCol.HeaderText = "Total Pedido"
        myTextCol.Width = 80
        myTextCol.ReadOnly = False
        ' Add Column Style 5 to the TableStyle.
        myTableStyle.GridColumnStyles.Add(myTextCol)
        boolCol = New DataGridBoolColumn
        boolCol.MappingName = "ACOPIO"
        boolCol.HeaderText = "ACOPIO"
        boolCol.Width = 60
        boolCol.Alignment = HorizontalAlignment.Center
        boolCol.ReadOnly = True
        ' BoolColumn
        myTableStyle.GridColumnStyles.Add(boolCol)
        ' Set Grid Header And Selection Colors.
        myTableStyle.SelectionBackColor = Color.SteelBlue
        myTableStyle.HeaderFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        'ESTA LINEA ORDENA LA GRILLA SEGUN EL HEADER CLIQUEADO
        myTableStyle.AllowSorting = False
        ' Add Style to Table Styles Collection.
        Me.dgDetalle.TableStyles.Clear()
        ' This method runs on every load. The styles collection is cleared just before this Add
        ' because it rejects a second style with the same mapping name.
        Me.dgDetalle.TableStyles.Add(myTableStyle)
        'ESTA LINEA ES IMPORTANTE!!
        Me.dgDetalle.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Client field. Only letters, accented vowels, digits, a few symbols, space, backspace and
    ''' Enter are accepted; any other key is zeroed and swallowed. Enter moves focus to cmdFiltrar.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        Dim sentence As Object
        sentence = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789*" & Chr(8) & Chr(13) & " "
        If InStr(sentence, Chr(nKeyAscii)) = 0 Then
            nKeyAscii = 0
        Else
            If nKeyAscii = 13 Then
                Me.cmdFiltrar.Focus()
            End If
        End If
        ' '*' (42) opens the client lookup. When a key other than "0" comes back, Tag takes the
        ' numeric key, Text the client number and Label2 the name. The '*' itself is never typed
        ' into the box.
        If nKeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                Me.TextBox1.Tag = Val(Campo_clave_tablas)
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Date mask for the Hasta field: digits, '/', backspace and Enter pass. Any other key replaces
    ''' the whole text with today's date from funFecha and is swallowed. Enter moves focus to
    ''' TextBox1.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        Dim sentence As Object
        sentence = "/0123456789" & Chr(8) & Chr(13)
        If InStr(sentence, Chr(nKeyAscii)) = 0 Then
            nKeyAscii = 0
        Else
            If nKeyAscii = 13 Then
                TextBox1.Focus()
            End If
        End If
        If nKeyAscii = 0 Then
            nKeyAscii = 0
            TextBox3.Text = funFecha()
        End If
        ' KeyPress fires before the character is inserted, so a slash is appended when the text
        ' already has the day or the month. For example, with "12" present, typing 0 gives "12/0".
        ' After a rejected key the text is ten characters long, so no slash is added.
        If nKeyAscii <> 8 And e.KeyChar <> "/" And (TextBox3.Text.Trim.Length = 2 Or TextBox3.Text.Trim.Length = 5) Then
            TextBox3.AppendText("/")
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        Dim sentence As Object
        sentence = "/0123456789" & Chr(8) & Chr(13)
        If InStr(sentence, Chr(nKeyAscii)) = 0 Then
            nKeyAscii = 0
        Else
            If nKeyAscii = 13 Then
                Me.cmdFiltrar.Focus()
            End If
        End If
        If nKeyAscii = 0 Then
            nKeyAscii = 0
            TextBox4.Text = funFecha()
        End If
        If nKeyAscii <> 8 And e.KeyChar <> "/" And (TextBox4.Text.Trim.Length = 2 Or TextBox4.Text.Trim.Length = 5) Then
            TextBox4.AppendText("/")
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        Dim sentence As Object
        sentence = "/0123456789" & Chr(8) & Chr(13)
        If InStr(sentence, Chr(nKeyAscii)) = 0 Then
            nKeyAscii = 0
        Else
            If nKeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If nKeyAscii = 0 Then
            nKeyAscii = 0
            TextBox6.Text = funFecha()
        End If
        If nKeyAscii <> 8 And e.KeyChar <> "/" And (TextBox6.Text.Trim.Length = 2 Or TextBox6.Text.Trim.Length = 5) Then
            TextBox6.AppendText("/")
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows move focus around a fixed ring: TextBox7, TextBox2, TextBox4, Fecha1,
    ''' TextBox6, TextBox3, TextBox1 going down. The other KeyDown handlers hold the matching links,
    ''' and Fecha1 and TextBox8 link to each other on Up.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
            Case Else
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
            Case Else
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
            Case Else
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' The shared helper looks up the typed client number and fills the Tag and Label2. Button1 is
    ''' passed along with them, and a result other than "0" pops up as a message.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(Funcion.validacion_codigo_tabla_dependiente(Button1, TextBox1, Label2, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo))
    End Sub
    ''' <summary>
    ''' An empty Hasta date becomes today. An invalid one shows a message and pulls focus back,
    ''' which keeps cmdFiltrar_Click from receiving a bad upper bound.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If RTrim(TextBox3.Text) = "" Then
            TextBox3.Text = funFecha()
        Else
            If Not IsDate(TextBox3.Text) Then
                Me.Mensaje("Ingrese una fecha válida")
                TextBox3.Focus()
            End If
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        If RTrim(TextBox4.Text) = "" Then
            TextBox4.Text = funFecha()
        Else
            If Not IsDate(TextBox4.Text) Then
                Me.Mensaje("Ingrese una fecha válida")
                TextBox4.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike Hasta, an empty Desde date is left empty here and in cmdFiltrar_Click, and
    ''' ArmarCondicion inserts the empty text into the query as is.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If RTrim(TextBox6.Text) = "" Then
        Else
            If Not IsDate(TextBox6.Text) Then

                Me.Mensaje("Ingrese una fecha válida")
                TextBox6.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds today's date as day/month/four-digit year; for example, day 5 of month 3 gives
    ''' "05/03/" plus the year. The slashes are concatenated literally, so the separator does not
    ''' depend on locale settings.
    ''' </summary>
    Private Function funFecha() As String
        Dim FechaProc As String
        FechaProc = Format$(Now, "dd")
        FechaProc = FechaProc & "/" & Format$(Now, "MM")
        FechaProc = FechaProc & "/" & Format$(Now, "yyyy")
        funFecha = FechaProc
    End Function
    ''' <summary>
    ''' Builds the filter appended by DsConciliar. It drops pedidos that already have a VENTAS row,
    ''' keeps FECHAPEDIDO between the two typed date texts inclusive, limits rows to the parent
    ''' branch of TextBox2's branch, and adds a client clause when TextBox1.Tag is positive. For
    ''' example, TextBox2.Tag 4 with a parent branch of 1 yields " AND P.CODSUCURSAL = 1".
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = " AND P.CODPEDIDO NOT IN (SELECT ISNULL(V.CODPEDIDO,0) FROM VENTAS V WHERE V.CODPEDIDO = P.CODPEDIDO) " & vbCrLf
        condicion = condicion & " AND P.FECHAPEDIDO >= '" & Me.TextBox6.Text & "'" & " AND P.FECHAPEDIDO <= '" & Me.TextBox3.Text & "'" & vbCrLf
        Dim sucursalPertenece As Long
        'NUEVO PARA QUE CARGE SOLO LOS PEDIDOS DE LOS VENDEDORES ASIGNADOS A LA SUCURSAL SELECCIONADA    
        sucursalPertenece = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "SUCURSAL", "CODSUCURSAL", Me.TextBox2.Tag, EmpCodigo)

        condicion = condicion & " AND P.CODSUCURSAL = " & sucursalPertenece & " " & vbCrLf

        ' A Tag of Nothing or 0 means no client was chosen, so pedidos of every client in the
        ' branch are returned.
        If Me.TextBox1.Tag > 0 Then
            condicion = condicion & " AND P.CODCLIENTE = " & Me.TextBox1.Tag & " " & vbCrLf
        End If
    End Sub
    ''' <summary>
    ''' Reloads the grid from DsConciliar using condicion. New mode passes 0 as the sheet code and
    ''' modify mode passes the loaded sheet's code. With any other caption, such as the blank one
    ''' Limpiar leaves, no query runs, dtDetalle stays empty and the Finally shows "No existen
    ''' Pedidos".
    ''' </summary>
    Private Sub AsignarDataBindsGrilla()
        dtDetalle.Rows.Clear()
        Me.CheckBox5.Checked = False
        Dim i As Integer
        Try
            ' The RowFilter is reset before Rows.Clear so a vendor filter left from
            ' CheckedListBox1 does not hide the new rows.
            If Me.Button1.Text = "&Grabar" Then
                dtDetalle = SentAcopio.DsConciliar(condicion, EmpCodigo, 0)
                Me.detConci.DefaultView.RowFilter = ""
                detConci.Rows.Clear()
            ElseIf Me.Button1.Text = "&GrabarMod." Then
                dtDetalle = SentAcopio.DsConciliar(condicion, EmpCodigo, Me.Label10.Tag)
                Me.detConci.DefaultView.RowFilter = ""
                detConci.Rows.Clear()
            End If
            ' Each source row goes through the staging fields into makedataset. A DBNull in any
            ' copied column throws; the Catch shows the error and stops copying, but the Finally
            ' still displays the rows copied so far.
            For i = 0 To Me.dtDetalle.Rows.Count - 1
                Me.CodExp = dtDetalle.Rows(i).Item("CODPEDIDO")
                Me.Boleta = dtDetalle.Rows(i).Item("NUMPEDIDO")
                Me.FechaEmision = dtDetalle.Rows(i).Item("FECHAPEDIDO")
                Me.Importe = dtDetalle.Rows(i).Item("TOTALPEDIDO")
                Me.Cliente = dtDetalle.Rows(i).Item("CLIENTE")
                Me.codvendedor = dtDetalle.Rows(i).Item("codvendedor")
                Me.numvendedor = dtDetalle.Rows(i).Item("numvendedor")
                Me.desvendedor = dtDetalle.Rows(i).Item("desvendedor")
                ' The total passes through the hidden TxtMoneda2 control, and its Text after
                ' TextoSQL is what makedataset stores in TOTALPEDIDO.
                Me.TxtMoneda2.Text = dtDetalle.Rows(i).Item("TOTALPEDIDO")
                Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
                Me.FechaConcilia = ""
                ' The mark travels through controlar into CheckBox5, because makedataset reads
                ' CheckBox5.Checked.
                controlar = dtDetalle.Rows(i).Item("ACOPIO")
                Me.CheckBox5.Checked = dtDetalle.Rows(i).Item("ACOPIO")
                If controlar = False Then
                    Me.CheckBox5.Checked = False
                Else
                    Me.CheckBox5.Checked = True
                End If
                makedataset()
            Next i
        Catch e As Exception
            MsgBox(e.ToString)
        Finally
            'hace visible el detalle de la consulta
            Me.MakeStyleDetalle()

            ' Sorting by VENDEDOR groups each vendor's pedidos. Grid row numbers then follow this
            ' sorted view, which is why the mark handlers index DefaultView rather than Rows.
            Me.detConci.DefaultView.Sort = "VENDEDOR"

            ' Checking dtDetalle instead of detConci means a failed query with stale detConci rows
            ' still shows the "no pedidos" message. When rows exist, the cell at row 0, column 0
            ' becomes current and focus goes to Button1.
            If dtDetalle.Rows.Count <> 0 Then
                Me.dgDetalle.DataSource = Me.detConci
                Dim fila As Integer = Me.detConci.Rows.Count - 1
                Dim celda As New DataGridCell(0, 0)
                Me.dgDetalle.CurrentCell = celda
                Me.Button1.Focus()
            Else
                Me.dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
                Mensaje("No existen Pedidos para procesar")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the pedidos of the saved sheet in Label10.Tag through RecorrerDetalle, following the
    ''' same staging pattern. The vendor name comes from the VENDEDOR column here, and no sort is
    ''' applied. The grid is detached before detConci is cleared.
    ''' </summary>
    Private Sub CargarDetalle()
        dtDetalle.Rows.Clear()
        Me.CheckBox5.Checked = False
        Dim i As Integer
        Try
            ' Val turns a Tag of Nothing into 0.
            dtDetalle = SentAcopio.RecorrerDetalle(Val(Me.Label10.Tag))
            Me.dgDetalle.DataSource = Nothing
            detConci.Rows.Clear()
            For i = 0 To Me.dtDetalle.Rows.Count - 1
                Me.CodExp = dtDetalle.Rows(i).Item("CODPEDIDO")
                Me.Boleta = dtDetalle.Rows(i).Item("NUMPEDIDO")
                Me.FechaEmision = dtDetalle.Rows(i).Item("FECHAPEDIDO")
                Me.Importe = dtDetalle.Rows(i).Item("TOTALPEDIDO")
                Me.Cliente = dtDetalle.Rows(i).Item("CLIENTE")
                Me.desvendedor = dtDetalle.Rows(i).Item("VENDEDOR")
                Me.TxtMoneda2.Text = dtDetalle.Rows(i).Item("TOTALPEDIDO")
                Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

                Me.FechaConcilia = ""

                controlar = dtDetalle.Rows(i).Item("ACOPIO")
                Me.CheckBox5.Checked = dtDetalle.Rows(i).Item("ACOPIO")

                If controlar = False Then
                    Me.CheckBox5.Checked = False
                Else
                    Me.CheckBox5.Checked = True
                End If

                makedataset()

            Next i

        Catch e As Exception
            MsgBox(e.ToString)
        Finally
            'hace visible el detalle de la consulta
            Me.MakeStyleDetalle()

            If dtDetalle.Rows.Count <> 0 Then
                Me.dgDetalle.DataSource = Me.detConci
                Dim fila As Integer = Me.detConci.Rows.Count - 1
                Dim celda As New DataGridCell(0, 0)
                Me.dgDetalle.CurrentCell = celda
                Me.Button1.Focus()
            Else
                Me.dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
                Mensaje("No existen Pedidos para procesar")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Appends one detConci row filled from the staging fields and hidden controls. i is taken as
    ''' the count plus one before the Add, so i - 1 is the index of the row just added; for example,
    ''' with 3 existing rows i becomes 4 and the new row is index 3.
    ''' </summary>
    Private Sub makedataset()
        'columnas
        i = detConci.Rows.Count + 1
        newRow1 = detConci.NewRow()
        detConci.Rows.Add(newRow1)
        detConci.Rows.Item(i - 1).Item("CODPEDIDO") = Me.CodExp
        detConci.Rows.Item(i - 1).Item("NUMPEDIDO") = Me.Boleta
        detConci.Rows.Item(i - 1).Item("FECHAPEDIDO") = Me.FechaEmision
        detConci.Rows.Item(i - 1).Item("CLIENTE") = Me.Cliente
        detConci.Rows.Item(i - 1).Item("TOTALPEDIDO") = Me.TxtMoneda2.Text
        detConci.Rows.Item(i - 1).Item("ACOPIO") = Me.CheckBox5.Checked
        detConci.Rows.Item(i - 1).Item("CODVENDEDOR") = Me.codvendedor
        detConci.Rows.Item(i - 1).Item("NUMVENDEDOR") = Me.numvendedor
        detConci.Rows.Item(i - 1).Item("VENDEDOR") = Me.desvendedor
    End Sub
    ''' <summary>
    ''' Toggles the ACOPIO mark of the clicked row. The grid shows detConci's DefaultView, so the
    ''' hit-test row equals the view index. Marking also runs verificarStockPedidos for that pedido;
    ''' unmarking leaves existing detNoCubierto rows in place. A click on the header or empty space
    ''' gives row -1, the view index throws, and the empty Catch ignores the click.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim grid As DataGrid
        Try
            grid = CType(sender, DataGrid)
            Dim myHitTestInfo As DataGrid.HitTestInfo = grid.HitTest(e.X, e.Y)
            ' CODPEDIDO is stored as text and is converted to Long when passed to
            ' verificarStockPedidos; a non-numeric value throws and the click is ignored.
            If detConci.DefaultView.Item(myHitTestInfo.Row)("ACOPIO") = False Then
                detConci.DefaultView.Item(myHitTestInfo.Row)("ACOPIO") = True
                verificarStockPedidos(detConci.DefaultView.Item(myHitTestInfo.Row)("CODPEDIDO"))
            Else
                detConci.DefaultView.Item(myHitTestInfo.Row)("ACOPIO") = False
            End If
            ' Re-syncs the grid's selection highlight with the marks across all visible rows, so
            ' selected rows are exactly the marked ones.
            For i = 0 To detConci.DefaultView.Count - 1
                If detConci.DefaultView.Item(i)("ACOPIO") = True Then
                    dgDetalle.Select(i)
                Else
                    detConci.DefaultView.Item(i)("ACOPIO") = False
                    dgDetalle.UnSelect(i)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        buscar_cheque()
    End Sub
    ''' <summary>
    ''' Finds the first visible row whose trimmed NUMPEDIDO equals TextBox5's text, then selects,
    ''' focuses and marks it; if no row matches, a message says so. This path does not call
    ''' verificarStockPedidos. The box is cleared afterwards, so when Enter has already run a
    ''' search, the following Validated call finds empty text and does nothing.
    ''' </summary>
    Private Sub buscar_cheque()
        Dim seguir As Integer = 0
        Dim i As Integer
        If TextBox5.Text.Trim <> "" Then
            If detConci.DefaultView.Count > 0 Then
                For i = 1 To detConci.DefaultView.Count
                    Dim dato As String = Global.Funcion.Cadenas.AllTrim(detConci.DefaultView.Item(i - 1)("NUMPEDIDO"))
                    If dato = TextBox5.Text Then
                        seguir = 1
                        Exit For
                    End If
                Next
            End If
            If seguir = 0 Then
                MsgBox("Nro. de Ticket Inexistente!")
            Else
                ' After Exit For, i still holds the 1-based position, so fila - 1 is the view
                ' index; for example, a match on the third row gives i = 3 and selects row 2.
                ' Column 1 of the current cell is Cliente.
                Dim fila As Integer = i
                Dim celda As New DataGridCell(fila - 1, 1)
                dgDetalle.Select(fila - 1)
                dgDetalle.CurrentCell = celda
                detConci.DefaultView.Item(i - 1)("ACOPIO") = True
            End If
            TextBox5.Text = ""
            TextBox5.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter (13) runs the pedido-number search; other keys type normally.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        If nKeyAscii = 13 Then
            buscar_cheque()
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The Desde date is optional but must parse when present; the Hasta date is required and must
    ''' parse. Every failure refocuses the field and stops before querying.
    ''' </summary>
    Private Sub cmdFiltrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFiltrar.Click
        If TextBox6.Text.Trim.Length > 0 And Not IsDate(TextBox6.Text) Then
            Me.Mensaje("Ingrese una fecha válida")
            TextBox6.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Me.Mensaje("Ingrese el valor 'Hasta Fecha'")
            TextBox3.Focus()
            Exit Sub
        End If
        If Not IsDate(TextBox3.Text) Then
            Me.Mensaje("Ingrese una fecha válida")
            TextBox3.Focus()
            Exit Sub
        End If
        ' ArmarCondicion must run first because AsignarDataBindsGrilla reads the condicion it
        ' builds.
        Me.ArmarCondicion()
        Me.AsignarDataBindsGrilla()
    End Sub
    ''' <summary>
    ''' Each time the form is activated, including after another window closes, focus returns to the
    ''' repartidor field.
    ''' </summary>
    Private Sub ConciliacionDebitos_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.TextBox7.Focus()
    End Sub
    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate
    End Sub
    ''' <summary>
    ''' Marks or unmarks every row visible in the DefaultView, so with a vendor filter active only
    ''' that vendor's pedidos change. Unlike a mouse click, marking here does not run
    ''' verificarStockPedidos.
    ''' </summary>
    Private Sub FlatCheckBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox2.Click
        Try
            If Me.FlatCheckBox2.Checked = True Then
                For i = 0 To detConci.DefaultView.Count - 1
                    If detConci.DefaultView.Item(i)("ACOPIO") = False Then
                        detConci.DefaultView.Item(i)("ACOPIO") = True
                        dgDetalle.Select(i)
                    End If
                Next i
            End If
            If Me.FlatCheckBox2.Checked = False Then
                For i = 0 To detConci.DefaultView.Count - 1
                    If detConci.DefaultView.Item(i)("ACOPIO") = True Then
                        detConci.DefaultView.Item(i)("ACOPIO") = False
                        dgDetalle.UnSelect(i)
                    End If
                Next i
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Repartidor field. Enter steps to TextBox2, and the Enter chain continues TextBox4, TextBox8,
    ''' TextBox6, TextBox3, TextBox1, cmdFiltrar. '*' opens the vendor lookup and fills Tag, number
    ''' and name, and the '*' is swallowed. Other keys are not filtered.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)

        If nKeyAscii = 13 Then

            Me.TextBox2.Focus()
        End If

        If nKeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Repartidor", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then

                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label29.Text = Funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)

            End If
            nKeyAscii = 0
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    ''' <summary>
    ''' An empty repartidor is refused. In new mode, the typed number is resolved to CODVENDEDOR,
    ''' where 0 means not found. In modify mode the field is read-only and the loaded values stay.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length = 0 Then
            Mensaje("Especifique Repartidor...")
            TextBox7.Focus()
            Me.Label29.Text = ""
        Else
            If Me.Button1.Text = "&Grabar" Then
                TextBox7.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                If TextBox7.Tag = 0 Then
                    Mensaje("Codigo no existe...")
                    TextBox7.Text = ""
                    TextBox7.Focus()
                    Me.Label29.Text = ""
                Else
                    Me.Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text, EmpCodigo)
                    ' The vendor's CODSUCURSALPERTENECE becomes the sheet branch. Choosing a
                    ' repartidor therefore also sets TextBox2, which drives ArmarCondicion,
                    ' CargarVendedores, stock checks and the DETPC numbering lookup.
                    Me.TextBox2.Tag = sentFuncion.Validar_Tabla("CODSUCURSALPERTENECE", "VENDEDOR", "CODVENDEDOR", Me.TextBox7.Tag, EmpCodigo)
                    Me.TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.TextBox2.Tag, EmpCodigo)
                    Me.Label12.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Me.TextBox2.Tag, EmpCodigo)
                End If
            End If
        End If
    End Sub

    Private Sub TextBox4_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.Fecha1.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Voucher type field. Enter jumps to TextBox8 and '*' opens the voucher type lookup.
    ''' Descripcion_Tabla returns "0" when nothing matches, and that value is blanked from Label20.
    ''' </summary>
    Private Sub TextBox4_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)


        If nKeyAscii = 13 Then

            Me.TextBox8.Focus()
        End If

        If nKeyAscii = 42 Then
            Dim DSConsulta As New DataSet
            DSConsulta.Clear()
            DSConsulta.Dispose()
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar TipoComprobante", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then

                Me.TextBox4.Tag = Campo_clave_tablas
                Me.TextBox4.Text = Campo_numero_tablas
                Me.Label20.Text = Funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                ' "0" is the not-found result of Descripcion_Tabla, so it is not shown as a
                ' description.
                If Me.Label20.Text = "0" Then
                    Me.Label20.Text = ""
                End If
                e.Handled = True
            End If
            nKeyAscii = 0
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    ''' <summary>
    ''' An empty voucher type is refused. In new mode, the typed number is resolved to
    ''' CODCOMPROBANTE, and then the numbering range for this type, company, branch and machine IP
    ''' is checked. TextBox2.Tag must already hold the branch, which the focus order TextBox7,
    ''' TextBox2, TextBox4 ensures.
    ''' </summary>
    Private Sub TextBox4_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length = 0 Then
            Mensaje("Especifique Comprobante...")
            TextBox4.Focus()
            Me.Label20.Text = ""
        Else
            If Me.Button1.Text = "&Grabar" Then
                TextBox4.Tag = sentFuncion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox4.Text, EmpCodigo)
                If TextBox4.Tag = 0 Then
                    Mensaje("Codigo no existe...")
                    Me.TextBox4.Text = ""
                    Me.TextBox4.Text = ""
                Else
                    Me.Label20.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox4.Text, EmpCodigo)
                    ' maximo is the last used number (ULTIMO) and rango2 the upper limit (RANGO2)
                    ' in DETPC. A non-numeric rango2 counts as 0 through Val.
                    Me.maximo = sentFuncion.Maximo("ULTIMO", "DETPC WHERE CODCOMPROBANTE =" & Me.TextBox4.Tag & " AND CODEMPRESA =" & EmpCodigo & " AND CODSUCURSAL =" & Me.TextBox2.Tag & " AND IP = '" & Principal.IpMaquina & "'")
                    Me.rango2 = Me.SentAcopio.rango2("RANGO2", "DETPC", "CODCOMPROBANTE", Me.TextBox4.Tag, Principal.EmpCodigo, " AND CODSUCURSAL = " & Me.TextBox2.Tag & " AND IP ='" & Principal.IpMaquina & "'")
                    ' 0 means no range row exists. A last number above the limit means the range
                    ' is used up. Otherwise the next number is shown; for example, ULTIMO 120 with
                    ' RANGO2 150 shows 121, while ULTIMO 151 is rejected.
                    If maximo = 0 Then
                        Mensaje("Rango no establecido...Verifique!!!! ")
                        TextBox4.Text = ""

                    ElseIf maximo > Val(Me.rango2) Then
                        Mensaje("Tipo de Comprobante no disponible...Verifique!!!")
                        TextBox4.Text = ""
                        Me.Label20.Text = ""
                    Else
                        maximo = maximo + 1
                        Me.Label10.Text = maximo
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
            Case Else
        End Select
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)

        If nKeyAscii = 13 Then
            Me.TextBox8.Focus()
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    ''' <summary>
    ''' Clears the form, enters editing mode and sets the "&amp;Grabar" caption, which the
    ''' validators check before resolving codes and numbering.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        Me.Fecha1.Text = Now.ToShortDateString
        DeshabilitarBotones()
        Me.Button1.Text = "&Grabar"
        Me.TextBox7.Focus()
    End Sub
    ''' <summary>
    ''' After confirmation, clears the form, returns to browse mode and forces VerificarDatos to
    ''' reload the sheet list and redisplay the current record.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación actual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Acopio") = MsgBoxResult.No Then
            Exit Sub
        End If
        Limpiar()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Works only on a loaded sheet, since a Label10 text that evaluates to 0 means none is loaded.
    ''' </summary>
    Private Sub Eliminar()
        If Val(Me.Label10.Text) = 0 Then Exit Sub

        ' A TRANFERENCIA row that references this CODACOPIO means the sheet is already in a
        ' remission, so deletion is refused.
        If Funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODACOPIO", Val(Me.Label10.Tag), EmpCodigo) > 0 Then
            Mensaje("Este Acopio ya ingresó a una Remisión, no se puede eliminar...")

            Exit Sub
        End If

        If MsgBox("¿Desea eliminar el comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Acopio") = MsgBoxResult.No Then
            Exit Sub
        End If

        ' dtDetalle holds the saved sheet's detail from CargarDetalle at this point and is passed
        ' with the code, user, number, voucher type and date. On success the list is reloaded.
        If Me.SentAcopio.Eliminar(Val(Me.Label10.Tag), Me.dtDetalle, UsuCodigo, EmpCodigo, Me.Label10.Text, Me.TextBox4.Tag, Me.Fecha1.FechaCadena) Then
            Mensaje("Registro eliminado correctamente")
            Limpiar()
            CargarDatos = True
            VerificarDatos()
        Else
            Mensaje("El registro no se ha eliminado")
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation step first calls VerificarDatos, which reloads the list only when
    ''' CargarDatos is set. It then moves the position on dtCodigo and shows that record.
    ''' </summary>
    Public Sub Primero()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The currency manager keeps the position within the list, so moving past the last record,
        ' or before the first in Anterior, leaves the position where it is.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Reloads dtCodigo with the sheets of the company and SucCodigo while keeping the same index,
    ''' so after a save or delete the form shows the record at the same position.
    ''' </summary>
    Public Sub VerificarDatos()
        'Si es un nuevo dato, no se hace nada
        If Not CargarDatos Then Exit Sub
        ' The position is read before the reload and set again afterwards. If the new list is
        ' shorter, the currency manager keeps the index inside the list.
        Dim posicion As Integer = BindingContext(dtCodigo).Position
        dtCodigo.Clear()
        dtCodigo = SentAcopio.RecorrerCodigo(EmpCodigo, SucCodigo)
        BindingContext(dtCodigo).Position = posicion
        AsignarDataBinds()
        CargarDatos = False
    End Sub
    ''' <summary>
    ''' Shows the current record. Binding Label10.Tag to CODACOPIO pushes the current code into Tag,
    ''' and that code loads the header into dtDescripcion. Each header control is then bound to copy
    ''' its value. When the list is empty, nothing changes.
    ''' </summary>
    Private Sub AsignarDataBinds()
        If dtCodigo.Rows.Count = 0 Then
            Exit Sub
        Else
            LimpiarDatabinds()
            ' LimpiarDatabinds runs first because adding a second binding to the same property
            ' throws.
            Me.Label10.DataBindings.Add(New Binding("Tag", dtCodigo, "CODACOPIO"))
            dtDescripcion.Clear()
            ' This reads the Tag that the binding above has just set, so the order of these two
            ' lines matters.
            dtDescripcion = SentAcopio.RecorrerDescripcion(Val(Me.Label10.Tag))

            Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Me.TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Me.Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            Me.TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            Me.Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
            Me.Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMACOPIO"))
            Me.Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAACOPIO"))
            Me.TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
            Me.TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
            Me.Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
            Me.TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCHOFER"))
            Me.TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHOFER"))
            Me.Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHOFER"))
            ' Removing the bindings keeps the copied values as plain Text and Tag. Later typing
            ' then does not write back into the tables, and the next record can bind again.
            ' CargarDetalle then loads the grid for this sheet.
            LimpiarDatabinds()
            CargarDetalle()
        End If
    End Sub
    ''' <summary>
    ''' Same header load as AsignarDataBinds, but the code comes from Label10.Tag set by Buscar
    ''' instead of the list position. The guard still tests dtCodigo, so a search result is ignored
    ''' while the list is empty.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        If dtCodigo.Rows.Count = 0 Then
            Exit Sub
        Else
            LimpiarDatabinds()
            dtDescripcion.Clear()
            dtDescripcion = SentAcopio.RecorrerDescripcion(Val(Me.Label10.Tag))

            Me.TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
            Me.TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
            Me.Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
            Me.TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
            Me.TextBox4.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
            Me.Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
            Me.Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMACOPIO"))
            Me.Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAACOPIO"))
            Me.TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
            Me.TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
            Me.Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
            Me.TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCHOFER"))
            Me.TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHOFER"))
            Me.Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHOFER"))
            LimpiarDatabinds()
            CargarDetalle()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: new, modify, delete, search and navigation are on; save, cancel and filter are
    ''' off. DeshabilitarBotones below sets the exact opposite for editing.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.Button1.Enabled = False
        Me.Button2.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.cmdFiltrar.Enabled = False
    End Sub
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.Button1.Enabled = True
        Me.Button2.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.cmdFiltrar.Enabled = True
    End Sub
    ''' <summary>
    ''' Saves the sheet. It refuses when the grid is empty, nothing is marked, or the repartidor,
    ''' branch or chofer is missing. It warns about stock shortfalls, asks for a final confirmation,
    ''' then inserts or modifies according to Button1's caption.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim OK As Boolean
        cantidad = 0
        ' The filter is removed so the count and the save see every row, not only the visible
        ' vendor's pedidos.
        Me.detConci.DefaultView.RowFilter = ""
        ''[ESTO CONTROLA QUE NO CARGEN SIN COMPLETAR LA GRILLA]
        If detConci.Rows.Count = 0 Then
            Mensaje("No existen Pedidos para procesar")
            Exit Sub
        Else
            'cuenta los pedidos marcados
            For i = 0 To Me.detConci.Rows.Count - 1
                ' ACOPIO is the mark, and only marked rows count toward the minimum of one.
                If Me.detConci.Rows(i)("ACOPIO") = True Then
                    cantidad = cantidad + 1
                End If
            Next i
            If cantidad = 0 Then
                Mensaje("No ha seleccionado ningun Pedido")
                Exit Sub
            End If

            If Me.TextBox7.Text = "" Then
                Mensaje("No ha seleccionado ningun Repartidor")
                Exit Sub
            End If

            If Me.TextBox2.Text = "" Then
                Mensaje("No ha seleccionado Sucursal de Origen del Acopio")
                Exit Sub
            End If

            If Me.TextBox8.Text = "" Then
                Mensaje("No ha seleccionado ningun Chofer")
                Exit Sub
            End If

            ' A single frmMensaje instance serves both prompts; its label text is replaced between
            ' them, and it is disposed on every exit path below.
            Dim msg As New frmMensaje
            If Me.Button1.Text = "&GrabarMod." Then
                ' In modify mode, the shortfall check asks the database whether PEDIDONOCUBIERTO
                ' already has rows for this sheet. Any positive code found triggers the warning.
                If Funcion.Maximo("CODACOPIO", "PEDIDONOCUBIERTO WHERE CODACOPIO = " & Me.Label10.Tag & " ") > 0 Then
                    msg.lblMensaje.Text = "Esta Planilla de Acopio contiene productos no cubiertos con el stock, desea continuar ?"
                    msg.ShowDialog()
                    If msg.DialogResult = DialogResult.No Then
                        msg.Dispose()
                        Exit Sub
                    End If

                End If
            Else
                ' In new mode, the shortfall check uses the in-memory rows collected by
                ' verificarStockPedidos while pedidos were being marked.
                If Me.detNoCubierto.Rows.Count > 0 Then
                    msg.lblMensaje.Text = "Esta Planilla de Acopio contiene productos no cubiertos con el stock, desea continuar ?"
                    msg.ShowDialog()
                    If msg.DialogResult = DialogResult.No Then
                        msg.Dispose()
                        Exit Sub
                    End If

                End If
            End If

            msg.lblMensaje.Text = "Está seguro de realizar este proceso?"
            msg.ShowDialog()

            If msg.DialogResult = DialogResult.Yes Then

                If Me.Button1.Text = "&Grabar" Then
                    OK = False
                    ' All of detConci is sent, marks included, along with the voucher type,
                    ' branch, machine IP, vendor, date, voucher number text, user, company, chofer
                    ' and the shortfall table.
                    OK = Me.SentAcopio.InsertarAcopio(Me.TextBox4.Tag, Me.TextBox2.Tag, Principal.IpMaquina, Me.TextBox7.Tag, Me.Fecha1.Text, Me.detConci, RTrim(Me.TextBox4.Text), UsuCodigo, EmpCodigo, Me.TextBox8.Tag, Me.detNoCubierto)
                    If OK = True Then
                        Mensaje("Proceso realizado correctamente")
                        ' After a successful save, the grid is refreshed with the last condicion.
                        AsignarDataBindsGrilla()
                    Else
                        Mensaje("El proceso no se ha realizado")

                    End If
                End If

                If Me.Button1.Text = "&GrabarMod." Then
                    OK = False
                    OK = Me.SentAcopio.ModificarAcopio(Me.Label10.Tag, Me.detConci, UsuCodigo, EmpCodigo, Me.Label10.Text, Me.TextBox4.Tag, Me.Fecha1.Text, Me.detNoCubierto)
                    If OK = True Then
                        Mensaje("Proceso realizado correctamente")
                        AsignarDataBindsGrilla()
                    Else
                        Mensaje("El proceso no se ha realizado")
                    End If
                End If
            Else
                Me.Button1.Focus()
            End If
            msg.Dispose()

        End If

        ' This tail runs after the final prompt whatever the answer. Nuevo's Limpiar detaches the
        ' grid and DeshabilitarBotones follows HabilitarBotones, so the net result is an empty new
        ' sheet with "&Grabar". CargarDatos makes the next navigation reload the list.
        Me.HabilitarBotones()
        Me.cmdNuevo.Focus()
        Me.CargarDatos = True
        Me.Nuevo()

    End Sub

    ''' <summary>
    ''' Same as Cancelar: after confirmation, clears the form, returns to browse mode and reloads
    ''' the current record.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If MsgBox("¿Desea cancelar la operación actual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Acopio") = MsgBoxResult.No Then
            Exit Sub
        End If
        Limpiar()
        HabilitarBotones()
        CargarDatos = True
        VerificarDatos()
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Drops every binding that AsignarDataBinds adds. It must run before binding again, and
    ''' afterwards so the controls hold plain values.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.Label10.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.Label12.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.Label15.DataBindings.Clear()
    End Sub
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Opens the shared lookup over sheets joined with voucher type, vendor and branch. Each entry
    ''' shows "type - number", with the vendor and the date formatted by SQL style 103. On a pick,
    ''' the chosen code drives the header and grid load, and CargarDatos forces the next navigation
    ''' to reload the list.
    ''' </summary>
    Public Sub Buscar()
        Dim tabla, columnad, columnac, columnax, columnam, condicion, orden, titulo As String
        Dim sucursal As String
        sucursal = ""


        tabla = "ACOPIO A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
                     " INNER JOIN VENDEDOR V ON V.CODVENDEDOR = A.CODVENDEDOR JOIN SUCURSAL S " & _
                " ON S.CODSUCURSAL = A.CODSUCURSAL"

        columnad = "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(A.NUMACOPIO)"

        columnac = "A.CODACOPIO"

        columnax = "A.NUMACOPIO"

        titulo = "Buscar Acopio"

        ' The filter admits sheets of the current branch or of branches that belong to it. It ends
        ' with an open A.CODEMPRESA comparison, passed as is to Buscar_Tabla.
        sucursal = "(A.CODSUCURSAL = " & SucCodigo & " OR S.CODSUCURSALPERTENECE" & _
        " = " & SucCodigo & " ) AND A.CODEMPRESA = "

        columnam = "V.DESVENDEDOR"

        Dim columnag As String
        columnag = "CONVERT(VARCHAR(10), A.FECHAACOPIO, 103)"

        MdBuscador.Buscar_Tabla(tabla, columnad, columnac, columnax, titulo, sucursal, "", "", columnam, "Repartidor", columnag, "Fecha", "", "", "", "", "")
        ' A key of 0 means the lookup was closed without a choice.
        If Campo_clave_tablas = 0 Then Exit Sub
        Me.Label10.Tag = Campo_clave_tablas
        Me.AsignarDataBindsBuscar()
        CargarDatos = True
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub
    ''' <summary>
    ''' Works only on a loaded sheet that is not yet in a remission, after confirmation.
    ''' </summary>
    Private Sub Modificar()

        If Val(Me.Label10.Text) = 0 Then Exit Sub

        If Funcion.Validar_Tabla("CODTRANSFERENCIA", "TRANFERENCIA", "CODACOPIO", Val(Me.Label10.Tag), EmpCodigo) > 0 Then
            Mensaje("Este Acopio ya ingresó a una Remisión, no se puede modificar...")
            Exit Sub
        End If

        If MsgBox("¿Desea modificar este Acopio?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Acopio") = MsgBoxResult.No Then
            Exit Sub
        End If

        DeshabilitarBotones()
        ' The "&GrabarMod." caption switches the validators off and routes saving to
        ' ModificarAcopio. Repartidor, branch and voucher type are locked because the sheet number
        ' and range are already fixed.
        Me.Button1.Text = "&GrabarMod."
        Me.TextBox7.ReadOnly = True
        Me.TextBox2.ReadOnly = True
        Me.TextBox4.ReadOnly = True
        ' The vendor list is loaded for the loaded branch so the grid can be filtered by vendor.
        ' Focus then goes to the Desde date to start a query.
        CargarVendedores()
        Me.TextBox6.Focus()

    End Sub
    Private Sub Label29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label29.Click

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Branch field. Keys are filtered against Principal.StringCadena, so '*' opens the branch
    ''' lookup only if that string contains it. Enter moves to TextBox4.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim nKeyAscii As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(nKeyAscii)) = 0 Then
            nKeyAscii = 0
        Else
            If nKeyAscii = 13 Then
                Me.TextBox4.Focus()
            End If
            If nKeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    Me.TextBox2.Tag = Campo_clave_tablas
                    Me.TextBox2.Text = Campo_numero_tablas
                    Me.Label12.Text = Campo_descripcion_tablas

                End If
                e.Handled = True
            End If
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The shared helper validates the typed branch number. In new mode a non-empty branch then
    ''' refreshes the vendor list.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(Funcion.validacion_codigo_tabla_dependiente(Button1, TextBox2, Label12, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))
        If Me.TextBox2.Text <> "" And Me.Button1.Text = "&Grabar" Then
            CargarVendedores()
        End If
    End Sub


    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Filters the grid to the vendor now selected in the list. Single quotes are doubled for the
    ''' RowFilter literal, so O'Neil becomes 'O''Neil'. SelectedItem is used rather than the item
    ''' being checked, which matches because SelectedIndexChanged checks only the selected item.
    ''' </summary>
    Private Sub CheckedListBox1_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        Dim vendedor As String
        vendedor = CheckedListBox1.SelectedItem
        detConci.DefaultView.RowFilter = "VENDEDOR = '" & Replace(vendedor, "'", "''") & "'"

    End Sub

    ''' <summary>
    ''' Makes the list single-choice by unchecking every item, then checking the selected one. Each
    ''' SetItemChecked raises ItemCheck, which reapplies the vendor filter.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        Dim i As Integer
        Dim index As Integer

        index = CheckedListBox1.SelectedIndex
        For i = 0 To CheckedListBox1.Items.Count - 1
            CheckedListBox1.SetItemChecked(i, False)
        Next i

        If index >= 0 Then CheckedListBox1.SetItemChecked(index, True)

    End Sub

    Private Sub FlatCheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox2.CheckedChanged

    End Sub

    Private Sub FlatCheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox1.CheckedChanged
    End Sub

    ''' <summary>
    ''' Shows only marked rows, replacing any vendor filter; unchecking shows all rows again.
    ''' </summary>
    Private Sub FlatCheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatCheckBox1.Click
        If FlatCheckBox1.Checked = True Then
            detConci.DefaultView.RowFilter = "ACOPIO = True "
        Else
            detConci.DefaultView.RowFilter = ""
        End If
    End Sub


    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Chofer field. Enter moves to TextBox6, and '*' opens the chofer lookup and fills Tag, number
    ''' and name.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim nKeyAscii As Short = Asc(e.KeyChar)

        If nKeyAscii = 13 Then

            Me.TextBox6.Focus()
        End If
        If nKeyAscii = 42 Then

            MdBuscador.Buscar_Tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Chofer", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then

                Me.TextBox8.Tag = Campo_clave_tablas
                Me.TextBox8.Text = Campo_numero_tablas
                Me.Label15.Text = Funcion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", Campo_clave_tablas, EmpCodigo)

            End If
            nKeyAscii = 0
        End If
        If nKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    ''' <summary>
    ''' An empty chofer is refused. In new mode the typed number is resolved to CODCHOFER, where 0
    ''' means not found and clears the field.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If TextBox8.Text.Trim.Length = 0 Then
            Mensaje("Especifique Chofer...")
            TextBox8.Focus()
            Me.Label15.Text = ""
        Else
            If Me.Button1.Text = "&Grabar" Then
                TextBox8.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox8.Text, EmpCodigo)
                If TextBox8.Tag = 0 Then
                    Mensaje("Codigo no existe...")
                    TextBox8.Text = ""
                    TextBox8.Focus()
                    Me.Label15.Text = ""
                Else
                    Me.Label15.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox8.Text, EmpCodigo)

                End If
            End If
        End If
    End Sub
    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Checks every product line of a pedido against stock in the sheet's branch and records
    ''' shortfalls in detNoCubierto. Checks apply only when STOCKNEGATIVO is 0. For an order of 10:
    ''' stock 0 gives "no existencia", stock 4 gives "no suficiente", and stock 12 records nothing.
    ''' </summary>
    Private Sub verificarStockPedidos(ByVal codpedido As Long)
        Dim cantidadsistema As Decimal
        Dim tabladetalle As DataTable
        Dim cantidadpedido As Decimal
        Dim codproducto As Long
        Dim i As Integer
        tabladetalle = Me.SentPedidos.RecorrerDetalle(codpedido)
        Dim observacion As String
        For i = 0 To tabladetalle.Rows.Count - 1
            codproducto = tabladetalle.Rows(i).Item("CODPRODUCTO")
            cantidadpedido = tabladetalle.Rows(i).Item("CANTIDADPEDIDO")
            ' The reader may return several rows; cantidadsistema keeps the last "cantidad" read,
            ' and stays 0 when no row exists.
            dr = Me.SentAcopio.Producto_Sucursal(codproducto, TextBox2.Tag)
            observacion = ""
            cantidadsistema = 0
            Do While dr.Read
                cantidadsistema = dr.Item("cantidad")
                If cantidadsistema = 0 And STOCKNEGATIVO = 0 Then
                    observacion = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                ElseIf (cantidadpedido > cantidadsistema) And STOCKNEGATIVO = 0 Then
                    observacion = "Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!"
                End If
            Loop
            dr.Close()
            ' Repeating the test after the loop covers a product with no stock row, which
            ' therefore counts as zero stock.
            If cantidadsistema = 0 And STOCKNEGATIVO = 0 Then
                observacion = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
            ElseIf (cantidadpedido > cantidadsistema) And STOCKNEGATIVO = 0 Then
                observacion = "Este producto no tiene suficiente existencia en esta Sucursal...Verifique!!!"
            End If
            If observacion.Trim.Length > 0 Then
                MakeDataSetNoCubierto(codpedido, observacion, cantidadsistema, codproducto, cantidadpedido)
            End If

        Next
    End Sub
    ''' <summary>
    ''' Records one shortfall row per product and pedido. Existing rows for the same pair are
    ''' deleted first, so marking a pedido again replaces them instead of duplicating. Lower-case
    ''' column names work because DataTable column lookup falls back to a case-insensitive match.
    ''' </summary>
    Private Sub MakeDataSetNoCubierto(ByVal campo_clave As String, ByVal observacion As String, ByVal cantidadStock As Decimal, ByVal codproducto As Long, ByVal cantidadpedido As Decimal)
        detNoCubierto.DefaultView.RowFilter = "CodProducto = " & codproducto & " and CodPedido = " & campo_clave & " "
        Dim cont As Long
        Dim i As Long
        cont = detNoCubierto.DefaultView.Count - 1
        ' Each Delete shrinks the filtered view, so i and cont are both stepped back and index 0
        ' is deleted repeatedly. With two matches: delete, cont 0, delete, cont -1, then i = 0
        ' exceeds cont and the loop exits.
        For i = 0 To cont
            If i <= cont Then
                detNoCubierto.DefaultView.Delete(i)
                cont -= 1
                i = i - 1

            Else
                Exit For
            End If
        Next i
        detNoCubierto.DefaultView.RowFilter = ""

        Dim fila As Long
        Dim newRow As DataRow
        ' fila is the count plus one taken before the Add, so fila - 1 addresses the new row.
        ' Pending quantity starts equal to the requested one, with none attended and the sheet
        ' code 0 until saved.
        fila = detNoCubierto.Rows.Count + 1
        newRow = detNoCubierto.NewRow()
        detNoCubierto.Rows.Add(newRow)
        detNoCubierto.Rows(fila - 1).Item("codproducto") = codproducto
        detNoCubierto.Rows(fila - 1).Item("codacopio") = 0
        detNoCubierto.Rows(fila - 1).Item("codpedido") = campo_clave
        detNoCubierto.Rows(fila - 1).Item("cantidadsolicitada") = cantidadpedido
        detNoCubierto.Rows(fila - 1).Item("cantidadsistema") = cantidadStock
        detNoCubierto.Rows(fila - 1).Item("cantidadatendida") = 0
        detNoCubierto.Rows(fila - 1).Item("cantidadpendiente") = cantidadpedido
        detNoCubierto.Rows(fila - 1).Item("fecha") = Me.Fecha1.Text
        detNoCubierto.Rows(fila - 1).Item("estado") = 0
        detNoCubierto.Rows(fila - 1).Item("observacion") = observacion
    End Sub
    ''' <summary>
    ''' Shortfall schema: identifiers are Int64, while quantities, date, state and note are strings,
    ''' so the Decimal quantities are stored as text.
    ''' </summary>
    Private Sub MakeTableNoCubierto()
        detNoCubierto = New DataTable("detnocubierto")
        Dim Column1 As DataColumn = _
        New DataColumn("Lin", GetType(System.Int64))
        Dim Column2 As DataColumn = _
        New DataColumn("CodProducto", GetType(System.Int64))
        Dim Column3 As DataColumn = _
       New DataColumn("CodAcopio", GetType(System.Int64))
        Dim Column4 As DataColumn = _
        New DataColumn("CodPedido", GetType(System.Int64))
        Dim Column5 As DataColumn = _
        New DataColumn("CantidadSolicitada", GetType(System.String))
        Dim Column6 As DataColumn = _
        New DataColumn("CantidadSistema", GetType(System.String))
        Dim Column7 As DataColumn = _
        New DataColumn("CantidadAtendida", GetType(System.String))
        Dim Column8 As DataColumn = _
        New DataColumn("CantidadPendiente", GetType(System.String))
        Dim Column9 As DataColumn = _
        New DataColumn("Fecha", GetType(System.String))
        Dim Column10 As DataColumn = _
        New DataColumn("Estado", GetType(System.String))
        Dim Column11 As DataColumn = _
        New DataColumn("Observacion", GetType(System.String))
        ' Add the columns  to the columns collection.

        detNoCubierto.Columns.Add(Column1)
        detNoCubierto.Columns.Add(Column2)
        detNoCubierto.Columns.Add(Column3)
        detNoCubierto.Columns.Add(Column4)
        detNoCubierto.Columns.Add(Column5)
        detNoCubierto.Columns.Add(Column6)
        detNoCubierto.Columns.Add(Column7)
        detNoCubierto.Columns.Add(Column8)
        detNoCubierto.Columns.Add(Column9)
        detNoCubierto.Columns.Add(Column10)
        detNoCubierto.Columns.Add(Column11)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ImprimePantallaNoCubiertos()
    End Sub
    ''' <summary>
    ''' Opens the shortfall report in a maximized viewer for the sheet code in Label10.Tag. The data
    ''' comes from informe.ImpNoCubiertos, not from the in-memory detNoCubierto.
    ''' </summary>
    Private Sub ImprimePantallaNoCubiertos()

        Ver = New VerInformes
        reporte = New Reportes.ImpNoCubiertos

        Dim impr As Integer
        impr = 1
        ' The viewer's group tree is hidden, so the report opens as a plain page view.
        reporte.SetDataSource(informe.ImpNoCubiertos(Me.Label10.Tag))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub


    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
#End Region
End Class
