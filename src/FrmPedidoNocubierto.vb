' Loads the detail lines of one order from the sales layer and shows them in a read-only grid,
' where each row can be marked with a status letter. cargardetalle2 rebuilds the table with
' MakeTable1, copies each fetched row into the form's fields and appends it with MakeDataSet, then
' applies MakeDataStyle1 and binds the grid. A mouse click on the grid stores the clicked row's
' line number in Linea, and the three buttons, or F3, F4 and F5, then write "A", "P" or "E" into
' that row's Estado. Window state and the two gradient colours are read from and written back to
' ElriVo.xml next to the assembly, and Escape closes the form.
Imports System.IO
Imports System.Reflection
Imports System.Data.SqlClient
Imports BD.Datos
Imports Funcion.Funciones
Imports SentVentas
Imports System.Xml
Imports System.ComponentModel

Public Class frmPedidoNoCubierto
    ''' <summary>
    ''' Colour names captured by ColorChanged so that the Closing handler can write them back to the
    ''' settings file.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    ''' <summary>
    ''' One-based line number of the grid row last clicked, taken from its Lin column; 0 means no
    ''' row has been picked, and the mark buttons then do nothing.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' Public grid source holding every fetched line together with the marks the user has set; it
    ''' is replaced by a new instance each time MakeTable1 runs.
    ''' </summary>
    Public detPedidoNo As New DataTable
    Dim dt As New DataTable
    Dim sentVentas As New SentVentas.Ventas
    ''' <summary>
    ''' These fields hold one fetched row at a time: cargardetalle2 fills them and MakeDataSet reads
    ''' them, so the two calls must stay paired inside the loop.
    ''' </summary>
    Private Lin As Integer
    Private CodPedido As Long
    Private CodProducto As Long
    Private CodigoBarra As String
    Private Desproducto As String
    Private CantidadPen As Decimal
    Private Estado As Char
    Private CantidadDis As Decimal
    Private CodMoneda As Long
    Private Iva As Decimal

    Public Sub New()
        MyBase.New()

        'Llamada requerida por el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Reads the same configuration/Usuario entries that the Closing handler writes: a value of "1"
    ''' under the form's own name maximises the window, and the Color1 and Color2 keys set the two
    ''' gradient colours through ColorGuardado.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim usr As System.Xml.XmlNode
        Dim filename As String = ensamblado.Location
        Dim filename2 As String = filename
        filename2 = Path.GetDirectoryName(filename)
        Dim fil As New FileInfo(filename2 & "\ElriVo.xml")
        Dim xdoc As New System.Xml.XmlDocument
        xdoc.Load(fil.FullName)
        ' Entries whose node name is not "add" are skipped, so comments and other elements in the
        ' section are ignored.
        For Each usr In xdoc.Item("configuration").Item("Usuario")
            If (usr.Name = "add") Then
                If (usr.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If (usr.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (usr.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    Me.TopLeftColor.Color = ColorGuardado(usr.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (usr.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    Me.BottomRightColor.Color = ColorGuardado(usr.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Settings are saved to ElriVo.xml in the assembly's folder, under configuration/Usuario.
    ''' Only existing add entries with keys equal to the form name, name &amp; "Color1" and name
    ''' &amp; "Color2" are updated; missing entries are not created.
    ''' </summary>
    Private Sub frmPedidoNoCubierto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim usr As System.Xml.XmlNode
        Dim filename As String = ensamblado.Location
        Dim filename2 As String = filename
        filename2 = Path.GetDirectoryName(filename)
        Dim fil As New FileInfo(filename2 & "\ElriVo.xml")
        Dim xdoc As New System.Xml.XmlDocument
        xdoc.Load(fil.FullName)
        For Each usr In xdoc.Item("configuration").Item("Usuario")
            If (usr.Name = "add") Then
                If (usr.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        usr.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        usr.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (usr.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    usr.Attributes.GetNamedItem("value").Value = color1
                End If
                If (usr.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    usr.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        xdoc.Save(fil.FullName)
    End Sub

    ''' <summary>
    ''' Repaints so the new gradient shows at once, and keeps each colour's Name, which is a known
    ''' colour name or a hex ARGB string, for saving when the form closes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour, so it runs from corner to corner at any window size.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gradientBrush As Brush = Nothing
        ' The empty Catch stops painting errors from escaping, for example a zero-size client area
        ' when the form is minimised, which LinearGradientBrush rejects; the Finally block still
        ' disposes the brush whenever it was created.
        Try
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not (gradientBrush Is Nothing) Then
                gradientBrush.Dispose()
            End If
        End Try
    End Sub

    Public Sub Limpiar()
        TextBox2.Visible = False
    End Sub

    ''' <summary>
    ''' The hook for Escape is added first, and the hidden TextBox2 keeps its Tag, which
    ''' cargardetalle2 passes to the data query.
    ''' </summary>
    Private Sub frmPedidoNoCubierto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        TextBox2.Visible = False
        cargardetalle2()
    End Sub

    Private Sub Texto()
        AddHandler KeyPress, AddressOf Salir

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim key As Short
        key = Asc(e.KeyChar)
        ' Asc of the Escape character is 27, the same value as Keys.Escape, so pressing Esc closes
        ' the form.
        If key = Keys.Escape Then Close()
    End Sub

    ''' <summary>
    ''' The gradient is sized to the client rectangle, so the whole form is repainted on every
    ''' resize.
    ''' </summary>
    Private Sub frmPedidoNocubierto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Lets through only digits, Enter (13) and Backspace (8); any other character sets key to 0
    ''' and is marked handled, so it never reaches the control.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short
        key = Asc(e.KeyChar)
        Dim PermitirNumerico As Object
        PermitirNumerico = "0123456789" & Chr(13) & Chr(8)
        If InStr(PermitirNumerico, Chr(key)) = 0 Then   'verifica las teclas presionadas
            key = 0
        ElseIf key = Keys.Enter Then
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btAceptarVe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    ''' <summary>
    ''' HitTest turns the click point into a grid row, and column 0 of the style holds Lin, so Linea
    ''' becomes the one-based line number. A click outside the rows gives row -1, the indexer
    ''' throws, the exception is caught, and Linea keeps its old value.
    ''' </summary>
    Private Sub dgCredito_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCredito.MouseUp
        Try
            Dim tgrd As System.Windows.Forms.DataGrid
            tgrd = CType(sender, System.Windows.Forms.DataGrid)
            Dim hti As System.Windows.Forms.DataGrid.HitTestInfo
            hti = tgrd.HitTest(e.X, e.Y)
            Me.Linea = dgCredito(hti.Row, 0)
            dgCredito.Select(hti.Row)
        Catch ex As Exception
        Finally
            ' Focus is always moved to the add button, so the grid does not keep it.
            cmdAgregar.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' F3, F4 and F5 run the same handlers as the three buttons and act on the row stored in Linea.
    ''' </summary>
    Private Sub frmPedidoNocubierto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F3 Then
            cmdAgregar_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F4 Then
            cmdDesmarca_Click(Me, Nothing)
        End If
        If e.KeyCode = Keys.F5 Then
            cmdEliminar_Click(Me, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Every column except Lin is typed String, so decimal and code values are kept as text
    ''' converted with the current culture, and readers of detPedidoNo must parse them back.
    ''' </summary>
    Public Sub MakeTable1()
        detPedidoNo = New DataTable("detPedidoNo")
        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim CodPedido As New DataColumn("CodPedido", GetType(System.String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(System.String))
        Dim CodigoBarra As New DataColumn("CodigoBarra", GetType(System.String))
        Dim Desproducto As New DataColumn("Desproducto", GetType(System.String))
        Dim Cantidadpen As New DataColumn("Cantidadpen", GetType(System.String))
        Dim Cantidaddis As New DataColumn("Cantidaddis", GetType(System.String))
        Dim Estado As New DataColumn("Estado", GetType(System.String))
        Dim Codmoneda As New DataColumn("Codmoneda", GetType(System.String))
        Dim Iva As New DataColumn("Iva", GetType(System.String))
        Dim Coheficiente As New DataColumn("Coheficiente", GetType(System.String))
        Dim PrecioVentaBruto As New DataColumn("PrecioVentaBruto", GetType(System.String))
        Dim CostoUltimo As New DataColumn("CostoUltimo", GetType(System.String))
        Dim Descuento As New DataColumn("Descuento", GetType(System.String))
        Dim Porcencomi As New DataColumn("Porcencomi", GetType(System.String))
        Dim PrecioVentaLista As New DataColumn("PrecioVentaLista", GetType(System.String))
        Dim CostoPromedio As New DataColumn("CostoPromedio", GetType(System.String))
        detPedidoNo.Columns.Add(Lin)
        detPedidoNo.Columns.Add(CodPedido)
        detPedidoNo.Columns.Add(CodProducto)
        detPedidoNo.Columns.Add(CodigoBarra)
        detPedidoNo.Columns.Add(Desproducto)
        detPedidoNo.Columns.Add(Cantidadpen)
        detPedidoNo.Columns.Add(Cantidaddis)
        detPedidoNo.Columns.Add(Estado)
        detPedidoNo.Columns.Add(Codmoneda)
        detPedidoNo.Columns.Add(Iva)
        detPedidoNo.Columns.Add(Coheficiente)
        detPedidoNo.Columns.Add(PrecioVentaBruto)
        detPedidoNo.Columns.Add(CostoUltimo)
        detPedidoNo.Columns.Add(Descuento)
        detPedidoNo.Columns.Add(Porcencomi)
        detPedidoNo.Columns.Add(PrecioVentaLista)
        detPedidoNo.Columns.Add(CostoPromedio)
    End Sub

    ''' <summary>
    ''' MappingName must equal the DataTable name "detPedidoNo" for this style to apply. Only six of
    ''' the table's columns are given styles, so the price, cost, tax and currency columns stay
    ''' hidden in the grid but remain in the table.
    ''' </summary>
    Public Sub MakeDataStyle1()
        'Declaramos el objeto GridTableStyle
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "detPedidoNo"            'nombre de la tabla
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        Dim colStyle As DataGridTextBoxColumn
        'Nro de Linea
        colStyle = New DataGridTextBoxColumn
        colStyle.MappingName = "Lin"
        colStyle.HeaderText = "N°"
        colStyle.Width = 50
        ts1.GridColumnStyles.Add(colStyle)
        'Codigo de producto
        colStyle = New DataGridTextBoxColumn
        colStyle.MappingName = "CodigoBarra"
        colStyle.HeaderText = "Producto"
        colStyle.Width = 80
        ts1.GridColumnStyles.Add(colStyle)
        'Despcription
        colStyle = New DataGridTextBoxColumn
        colStyle.MappingName = "Desproducto"
        colStyle.HeaderText = ""
        colStyle.Width = 145
        ts1.GridColumnStyles.Add(colStyle)
        'Cantidadpendiente
        colStyle = New DataGridTextBoxColumn
        colStyle.MappingName = "Cantidadpen"
        colStyle.HeaderText = "Cantidad"
        colStyle.Width = 50
        colStyle.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(colStyle)
        'Cantidad disponible Cantidaddis
        colStyle = New DataGridTextBoxColumn
        colStyle.MappingName = "Cantidaddis"
        colStyle.HeaderText = "Existencia"
        colStyle.Width = 50
        colStyle.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(colStyle)
        'Estado
        colStyle = New DataGridTextBoxColumn
        colStyle.MappingName = "Estado"
        colStyle.HeaderText = "Marca"
        colStyle.Width = 50
        colStyle.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(colStyle)

        ts1.SelectionBackColor = Color.LightBlue
        ' The grid is read-only, so Estado can be changed only through the buttons or function
        ' keys.
        dgCredito.ReadOnly = True
        dgCredito.TableStyles.Clear()
        dgCredito.TableStyles.Add(ts1)                'agrega el objeto GridTableStyle al DataGrid
    End Sub
    ''' <summary>
    ''' The first argument to DsDetallePedidoNoCubierto is the Tag of the hidden TextBox2, followed
    ''' by branch and company codes taken from Principal.
    ''' </summary>
    Private Sub cargardetalle2()
        MakeTable1()
        dt = sentVentas.DsDetallePedidoNoCubierto(TextBox2.Tag, Principal.SucCodigo, Principal.EmpCodigo)
        detPedidoNo.Rows.Clear()
        Try
            Dim i As Integer
            ' Each value is converted implicitly into a typed field. A null or unconvertible value
            ' throws, which ends the loop; the Finally block then still styles and binds the rows
            ' already added.
            For i = 0 To dt.Rows.Count - 1
                Lin = dt.Rows(i).Item("LIN")
                CodPedido = dt.Rows(i).Item("CODPEDIDO")
                CodProducto = dt.Rows(i).Item("CODPRODUCTO")
                CodigoBarra = dt.Rows(i).Item("CODIGOBARRA")
                Desproducto = dt.Rows(i).Item("DESPRODUCTO")
                CantidadPen = dt.Rows(i).Item("CANTIDADPEN")
                CantidadDis = dt.Rows(i).Item("CANTIDADDIS")
                Estado = dt.Rows(i).Item("ESTADO")
                CodMoneda = dt.Rows(i).Item("CODMONEDA")
                PrecioVentaBruto = dt.Rows(i).Item("PrecioVentaBruto")
                CostoUltimo = dt.Rows(i).Item("CostoUltimo")
                Descuento = dt.Rows(i).Item("descuento")
                PrecioVentaLista = dt.Rows(i).Item("PrecioVentaLista")
                CostoPromedio = dt.Rows(i).Item("CostoPP")
                Iva = dt.Rows(i).Item("IVA")
                Coheficiente = dt.Rows(i).Item("coheficiente")
                Porcencomi = dt.Rows(i).Item("PORCENCOMI")
                MakeDataSet()
            Next
        Finally
            Dim Row As Int32
            MakeDataStyle1()
            Dim cell As DataGridCell
            Try
                ' With no rows the styles are cleared and the grid is unbound, so an empty result
                ' shows a blank grid.
                If detPedidoNo.Rows.Count <> 0 Then
                    dgCredito.DataSource = detPedidoNo
                    Row = detPedidoNo.Rows.Count() - 1
                    cell = New DataGridCell(Row, 0)
                Else
                    dgCredito.TableStyles.Clear()
                    dgCredito.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub
    Dim Coheficiente As Decimal
    Dim PrecioVentaBruto As Decimal
    Dim CostoUltimo As Decimal
    Dim Descuento As Decimal
    Dim Porcencomi As Decimal
    Dim PrecioVentaLista As Decimal
    Dim CostoPromedio As Decimal
    ''' <summary>
    ''' Numbers each new row as count + 1, so the first row gets Lin 1; with three rows already
    ''' present, the new row gets Lin 4 and is filled at index 3. Column lookups such as
    ''' "CantidadPen" against "Cantidadpen" still match because DataTable names are compared without
    ''' case when no exact match exists.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim Row As Int32
        Row = detPedidoNo.Rows.Count + 1
        Dim drow As DataRow
        drow = detPedidoNo.NewRow()
        drow.Item("Lin") = Row
        detPedidoNo.Rows.Add(drow)
        detPedidoNo.Rows.Item(Row - 1).Item("CodPedido") = CodPedido
        detPedidoNo.Rows.Item(Row - 1).Item("CodProducto") = CodProducto
        detPedidoNo.Rows.Item(Row - 1).Item("CodigoBarra") = CodigoBarra
        detPedidoNo.Rows.Item(Row - 1).Item("Desproducto") = Desproducto
        detPedidoNo.Rows.Item(Row - 1).Item("CantidadPen") = CantidadPen
        detPedidoNo.Rows.Item(Row - 1).Item("CantidadDis") = CantidadDis
        detPedidoNo.Rows.Item(Row - 1).Item("Estado") = Estado
        detPedidoNo.Rows.Item(Row - 1).Item("Codmoneda") = CodMoneda
        detPedidoNo.Rows.Item(Row - 1).Item("Iva") = Iva
        detPedidoNo.Rows.Item(Row - 1).Item("Coheficiente") = Coheficiente
        detPedidoNo.Rows.Item(Row - 1).Item("PrecioVentaBruto") = PrecioVentaBruto
        detPedidoNo.Rows.Item(Row - 1).Item("CostoUltimo") = CostoUltimo
        detPedidoNo.Rows.Item(Row - 1).Item("Descuento") = Descuento
        detPedidoNo.Rows.Item(Row - 1).Item("PrecioVentaLista") = PrecioVentaLista
        detPedidoNo.Rows.Item(Row - 1).Item("CostoPromedio") = CostoPromedio
        detPedidoNo.Rows.Item(Row - 1).Item("PorcenComi") = Porcencomi
    End Sub

    ''' <summary>
    ''' Marks the selected line with "A". The loop only matches when Linea is between 1 and the row
    ''' count: Linea 3 matches i = 2 and changes Rows(2), while a Linea above the row count changes
    ''' nothing.
    ''' </summary>
    Private Sub cmdAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAgregar.Click
        If Me.Linea > 0 Then
            Dim i As Integer
            For i = 0 To detPedidoNo.Rows.Count - 1
                If Me.Linea = i + 1 Then
                    detPedidoNo.Rows(Me.Linea - 1).Item("Estado") = "A"
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same matching rule as the add button, but sets the mark back to "P".
    ''' </summary>
    Private Sub cmdDesmarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDesmarca.Click
        If Me.Linea > 0 Then
            Dim i As Integer
            For i = 0 To detPedidoNo.Rows.Count - 1
                If Me.Linea = i + 1 Then
                    detPedidoNo.Rows(Me.Linea - 1).Item("Estado") = "P"
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same matching rule, setting "E"; the row stays in the table and only its mark changes.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        If Me.Linea > 0 Then
            Dim i As Integer
            For i = 0 To detPedidoNo.Rows.Count - 1
                If Me.Linea = i + 1 Then
                    detPedidoNo.Rows(Me.Linea - 1).Item("Estado") = "E"
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Escape also closes the form while the grid has focus.
    ''' </summary>
    Private Sub dgCredito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgCredito.KeyPress
        Dim key As Short
        key = Asc(e.KeyChar)
        If key = Keys.Escape Then Close()
    End Sub


End Class
