''' <summary>
''' Lists, per branch, the product quantities returned by existenciasVencimientos for the key in
''' Tag. Window state and gradient colours are kept in ElriVo.xml next to the executing assembly.
''' </summary>
Public Class VerificarVencimientos

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub
    Dim estado As Integer = 0
    Dim campo_clave_tablas As Long
    Dim sentFuncion As New Funcion.Funcion
    Dim sentProducto As New SentProducto.Producto
    Dim sentClientes As New SentClientes.Clientes
    Private CargarDatos As Boolean = True
    Dim ds As New DataSet

    Dim DsMover As New DataSet
    Dim codPlanCuenta As String
    Dim codZona As String
    Dim codCobrador As String
    Dim codVendedor As String
    Dim codTipoCliente As String
    ''' <summary>
    ''' Assigned only in ColorChanged and written to ElriVo.xml by Clients_Closing, so they hold
    ''' colour names rather than Color values.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim codigo_contable As String
    Dim temp_Cuenta As String
    Dim TextoCuenta1 As String
    ''' <summary>
    ''' Starts as an empty table; VerificarDatos replaces it with the table returned by
    ''' existenciasVencimientos, and Limpiar clears its rows.
    ''' </summary>
    Dim detexistencia As New DataTable
    Dim myDataSet2 = New DataSet("myDataSet2")
    Dim CargarUltimo As Integer = 0
    Dim dtSucursales As New SentSucursal.Sucursal
    Dim dr As SqlClient.SqlDataReader

    ''' <summary>
    ''' Both pickers share this handler. Color.Name gives the known name for named colours, such as
    ''' "Red", and otherwise eight hex ARGB digits; that text is what Closing saves and
    ''' Configuraciones later passes to ColorGuardado.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' The base method is not called, so the default background is never drawn. The whole client
    ''' area is filled with a diagonal gradient from the top-left colour to the bottom-right colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush

        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch

        Finally
            ' b stays Nothing when the brush constructor threw, so there is nothing to dispose.
            If Not (b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Repaints the whole form so the gradient is recomputed for the new client size instead of
    ''' only the newly exposed strip.
    ''' </summary>
    Private Sub Cliente_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Loads ElriVo.xml from the executing assembly's folder and scans the children of
    ''' configuration/Usuario. Every "add" element there needs key and value attributes, or
    ''' GetNamedItem returns Nothing and .Value throws. A missing file also throws from Load.
    ''' </summary>
    Sub Configuraciones()
        Dim assem As System.Reflection.Assembly
        Dim rutaAp As System.IO.FileInfo
        assem = System.Reflection.Assembly.GetExecutingAssembly

        Dim dirAp As String
        dirAp = assem.Location

        Dim dirConfig As String

        dirConfig = dirAp
        dirConfig = System.IO.Path.GetDirectoryName(dirAp)

        rutaAp = New System.IO.FileInfo(dirConfig & "\ElriVo.xml")

        Dim xmldoc As New System.Xml.XmlDocument()
        xmldoc.Load(rutaAp.FullName)

        Dim childnode As System.Xml.XmlNode
        For Each childnode In xmldoc("configuration")("Usuario")
            If childnode.Name = "add" Then
                If childnode.Attributes.GetNamedItem("key").Value = "Existencias" Then
                    ' Only the exact text "1" maximizes; any other value, including "0", gives a
                    ' normal window.
                    If childnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If childnode.Attributes.GetNamedItem("key").Value = "ExistenciasColor1" Then
                    Me.TopLeftColor.Color = ColorGuardado(childnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If childnode.Attributes.GetNamedItem("key").Value = "ExistenciasColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(childnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: the same three keys are rewritten from the current state, and the
    ''' whole document is saved back over the file. A minimized window is stored as "0", because
    ''' only Maximized writes "1".
    ''' </summary>
    Private Sub Clientes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assem As System.Reflection.Assembly
        Dim rutaAp As System.IO.FileInfo
        assem = System.Reflection.Assembly.GetExecutingAssembly

        Dim dirAp As String
        dirAp = assem.Location

        Dim dirConfig As String

        dirConfig = dirAp
        dirConfig = System.IO.Path.GetDirectoryName(dirAp)

        rutaAp = New System.IO.FileInfo(dirConfig & "\ElriVo.xml")

        Dim xmldoc As New System.Xml.XmlDocument()
        xmldoc.Load(rutaAp.FullName)

        Dim childnode As System.Xml.XmlNode

        For Each childnode In xmldoc("configuration")("Usuario")
            If childnode.Name = "add" Then
                If childnode.Attributes.GetNamedItem("key").Value = "Existencias" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        childnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        childnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If childnode.Attributes.GetNamedItem("key").Value = "ExistenciasColor1" Then
                    childnode.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If childnode.Attributes.GetNamedItem("key").Value = "ExistenciasColor2" Then
                    childnode.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        xmldoc.Save(rutaAp.FullName)
    End Sub
    ''' <summary>
    ''' Walks only the direct children of elControl, not nested containers. It hooks Salir to each
    ''' child so Escape closes the form. It then picks a font size and colour by the runtime type's
    ''' simple name, so a derived control with another class name gets no styling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim c As Control
        Dim objFuncion As New Funcion.Funcion
        ' Each configured size is raised by a quarter point, for example 8 becomes 8.25.
        Dim tamanoFuente1 As Single = TAMANO1 + 0.25
        Dim tamanoFuente2 As Single = TAMANO2 + 0.25
        Dim tamanoFuente3 As Single = TAMANO3 + 0.25
        Dim tamanoFuente4 As Single = TAMANO4 + 0.25
        For Each c In elControl.Controls
            AddHandler c.KeyPress, AddressOf Salir
            If c.GetType().Name = "TextBox" Or c.GetType().Name = "RadioButton" Or c.GetType().Name = "TxtConta" Or c.GetType().Name = "TxtMoneda" Or c.GetType().Name = "ComboBox" Or c.GetType().Name = "CheckedListBox" Or c.GetType().Name = "DataGrid" Then
                c.Font = New Font("Microsoft Sans Serif", tamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The stored CONCOLOR value is split into red, green and blue parts by Funcion to
                ' build an opaque colour.
                c.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR1), objFuncion.ColorGreen(CONCOLOR1), objFuncion.ColorBlue(CONCOLOR1))
            End If
            If c.GetType().Name = "Label" Or c.GetType().Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", tamanoFuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR2), objFuncion.ColorGreen(CONCOLOR2), objFuncion.ColorBlue(CONCOLOR2))
            End If
            If c.GetType().Name = "CheckBox" Or c.GetType().Name = "FlatCheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", tamanoFuente4, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR4), objFuncion.ColorGreen(CONCOLOR4), objFuncion.ColorBlue(CONCOLOR4))
            End If
            If c.GetType().Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", tamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fetches the rows for the key held in Tag and the company EmpCodigo. The table style is built
    ''' before the data is bound, so the "Table" mapping applies on the first display.
    ''' </summary>
    Sub VerificarDatos()
        myDataSet2 = New DataSet
        Dim myDataSet As DataSet = sentProducto.existenciasVencimientos(CStr(Me.Tag), EmpCodigo)
        Me.detexistencia = myDataSet.Tables("Table")
        MakeDataStyle()
        ' DataTableCollection lookup ignores case when only one table matches, so "table" finds
        ' the same table as "Table".
        Me.dGexistencia.DataSource = myDataSet.Tables("table")
        MakeTotales()
        ' Despite the name, this is the last row index, and DataGridCell takes (row, column). With
        ' 5 rows the selected cell is (4, 0), the first column of the last row.
        Dim colActiva As Integer = Me.detexistencia.Rows.Count - 1
        Dim dgCelda As Windows.Forms.DataGridCell = New DataGridCell(colActiva, 0)
        Me.dGexistencia.CurrentCell = dgCelda
    End Sub
    Private Sub MakeTotales()

    End Sub
    ''' <summary>
    ''' Load calls this before VerificarDatos, so at that point it clears the grid's styles and
    ''' binding and empties the initial empty table.
    ''' </summary>
    Sub Limpiar()
        Me.dGexistencia.TableStyles.Clear()
        Me.dGexistencia.DataSource = Nothing

        Me.detexistencia.Rows.Clear()

    End Sub


    ''' <summary>
    ''' Order matters: controls are styled first, the saved window state and colours are applied
    ''' before the data is loaded, and focus ends on the exit button.
    ''' </summary>
    Private Sub Cliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        VerificarDatos()
        Me.cmdSalir.Select()

    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Selects the whole text from position 0 to its length, then gives the box focus.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub
    ''' <summary>
    ''' The grid shows only the Dessucursal and Cantidad columns, because a table style with
    ''' explicit column styles hides every unlisted column of the "Table" table.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim TableStyleCom As DataGridTableStyle
        Dim ColumnTextCom As DataGridTextBoxColumn


        ' Defingo table style 
        TableStyleCom = New DataGridTableStyle
        TableStyleCom.MappingName = "Table"
        TableStyleCom.AlternatingBackColor = Color.LightGray
        ' Creando columnas con su texto.
        ColumnTextCom = New DataGridTextBoxColumn()

        ColumnTextCom = New DataGridTextBoxColumn()
        ColumnTextCom.MappingName = "Dessucursal"
        ColumnTextCom.HeaderText = "Sucursal"
        ColumnTextCom.Width = 220

        TableStyleCom.GridColumnStyles.Add(ColumnTextCom)

        ColumnTextCom = New DataGridTextBoxColumn()
        ColumnTextCom.MappingName = "Cantidad"
        ColumnTextCom.HeaderText = "Cantidad"
        ColumnTextCom.Width = 70
        TableStyleCom.GridColumnStyles.Add(ColumnTextCom)

        TableStyleCom.SelectionBackColor = Color.PaleGreen
        Me.dGexistencia.ReadOnly = True
        ' The old styles are removed first, because DataGrid refuses a second table style with the
        ' same MappingName.
        Me.dGexistencia.TableStyles.Clear()
        Me.dGexistencia.TableStyles.Add(TableStyleCom)
    End Sub

    Private Sub dGexistencia_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGexistencia.Navigate

    End Sub

    ''' <summary>
    ''' Enter (13) closes the form from the grid. A character code of 0 is marked handled so the
    ''' grid does not process it.
    ''' </summary>
    Private Sub dGexistencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dGexistencia.KeyPress
        Dim keyascii As Short
        keyascii = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Me.Close()

        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

End Class
