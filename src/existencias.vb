' Shows the stock of one product per branch in a read-only grid, with a closing "Disponible" row
' that holds their sum, inside a window painted with a diagonal gradient. The product code comes
' from the form's Tag and the company from Principal.EmpCodigo. On Load the controls are styled
' first, the grid is cleared, and window settings are read from ElriVo.xml beside the executable.
' Then VerificarDatos fetches the rows, applies the grid style, binds the table and appends the
' total. On Closing the window state and the colour names captured in ColorChanged are written
' back to the same file.
Option Strict Off
Imports Funcion
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports SentVentas


Public Class existencias
    Private estado As Integer = 0
    Private campo_clave_tablas As Long

    Private sentFuncion As New Funcion.Funcion
    Private objVentas As New SentVentas.Ventas
    Private CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As New DataSet
    Private codPlanCuenta As String
    Private codZona As String
    Private codCobrador As String
    Private codVendedor As String
    Private codTipoCliente As String
    Private Color1 As String
    Private Color2 As String
    Private codigo_contable As String
    Private temp_Cuenta As String
    Private TextoCuenta1 As String
    ''' <summary>
    ''' Per-branch stock table that the grid is bound to; VerificarDatos replaces it with a fresh
    ''' table on every call.
    ''' </summary>
    Dim detexistencia As New DataTable
    Dim myDataSet2 = New DataSet("myDataSet2")
    Dim CargarUltimo As Integer = 0

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' Names are stored so Configuraciones can rebuild the colours with ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a gradient from TopLeftColor to BottomRightColor; the empty Catch
    ''' swallows drawing errors, such as LinearGradientBrush rejecting a zero-width or zero-height
    ''' rectangle while the window is minimised, and Finally disposes the brush only if it was
    ''' created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush
        Try
            ' Use a LinearGradientBrush to create a diagonal gradient.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)

        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Repaints on resize so the gradient is rebuilt for the new client size instead of leaving
    ''' stretched or stale areas.
    ''' </summary>
    Private Sub Cliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the "add" entries under the first configuration/Usuario element of ElriVo.xml. Key
    ''' "Existencias" maximises the window when its value is "1", and any other value gives Normal.
    ''' The two colour keys restore the gradient corners. A missing file or element raises an
    ''' exception out of Load.
    ''' </summary>
    Sub Configuraciones()
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim localPath As String = ensamblado.Location
        Dim dirName As String = localPath
        dirName = System.IO.Path.GetDirectoryName(localPath)
        Dim file As New FileInfo(dirName & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim Nodo As XmlNode

        xmlDoc.Load(file.FullName)
        For Each Nodo In xmlDoc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "Existencias" Then
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ExistenciasColor1" Then
                    TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ExistenciasColor2" Then
                    BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones on the same keys: Maximized is written as "1" and every other state
    ''' as "0", then the file is saved. Keys absent from the file are not created, so their settings
    ''' are silently dropped.
    ''' </summary>
    Private Sub Clientes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As Assembly = Assembly.GetExecutingAssembly()
        Dim localPath As String = ensamblado.Location
        Dim dirName As String = localPath
        dirName = System.IO.Path.GetDirectoryName(localPath)
        Dim file As New FileInfo(dirName & "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        Dim Nodo As XmlNode

        xmlDoc.Load(file.FullName)
        For Each Nodo In xmlDoc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "Existencias" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ExistenciasColor1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "ExistenciasColor2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlDoc.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, not nested containers. Every child gets Salir
    ''' for Escape, and some also get a font and colour. The style is chosen by exact runtime type
    ''' name, so subclasses with other names stay unstyled. Sizes add 0.25 points to Principal's
    ''' values; for example, TAMANO1 = 8 gives 8.25pt.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim ctl As System.Windows.Forms.Control
        Dim i As Funcion.Funcion = New Funcion.Funcion

        Dim tmano1 As Single = CSng(Principal.TAMANO1 + 0.25)
        Dim tmano2 As Single = CSng(Principal.TAMANO2 + 0.25)
        Dim tmano3 As Single = CSng(Principal.TAMANO3 + 0.25)
        Dim tmano4 As Single = CSng(Principal.TAMANO4 + 0.25)

        For Each ctl In elControl.Controls
            AddHandler ctl.KeyPress, AddressOf Salir
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or
                   ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "TxtMoneda" Or
                   ctl.GetType.Name = "ComboBox" Or ctl.GetType.Name = "CheckedListBox" Or ctl.GetType.Name = "DataGrid" Then


                ctl.Font = New Font("Microsoft Sans Serif", tmano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' CByte raises an overflow if a channel returned for CONCOLOR1 falls outside
                ' 0–255.
                ctl.ForeColor = Color.FromArgb(CByte(i.ColorRed(Principal.CONCOLOR1)), CByte(i.ColorGreen(Principal.CONCOLOR1)), CByte(i.ColorBlue(Principal.CONCOLOR1)))
            End If
            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tmano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(i.ColorRed(Principal.CONCOLOR2)), CByte(i.ColorGreen(Principal.CONCOLOR2)), CByte(i.ColorBlue(Principal.CONCOLOR2)))
            End If
            If ctl.GetType.Name = "CheckBox" Or ctl.GetType.Name = "FlatCheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", tmano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(i.ColorRed(Principal.CONCOLOR4)), CByte(i.ColorGreen(Principal.CONCOLOR4)), CByte(i.ColorBlue(Principal.CONCOLOR4)))
            End If

            If ctl.GetType.Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", tmano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctl.ForeColor = Color.FromArgb(CByte(i.ColorRed(Principal.CONCOLOR3)), CByte(i.ColorGreen(Principal.CONCOLOR3)), CByte(i.ColorBlue(Principal.CONCOLOR3)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Order matters here. The style is set before binding, and MakeTotales runs after binding, so
    ''' the row it adds to the bound table appears in the grid. t is computed after the total row
    ''' exists, so the cursor lands on "Disponible": with 3 branches, t = 3. CType fails if Tag is
    ''' not a numeric value.
    ''' </summary>
    Sub VerificarDatos()

        myDataSet2 = New DataSet

        detexistencia = objVentas.Existencia_total_Producto(CType(Me.Tag, Long), Principal.EmpCodigo)

        MakeDataStyle()
        dGexistencia.DataSource = detexistencia

        MakeTotales()

        Dim t As Integer = detexistencia.Rows.Count - 1
        Dim linea_grid As New DataGridCell(t, 0)
        dGexistencia.CurrentCell = linea_grid
    End Sub
    ''' <summary>
    ''' Converts each "cantidad" with CDbl and stores it back as Decimal, summing as it goes. For
    ''' example, 5 and 2.5 give a total of 7.5. A DBNull quantity makes the conversion throw. An
    ''' empty table skips the loop and gets a total row of 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim I As Integer
        Dim ValAgrupar As String
        Dim Costo As Decimal
        Dim costo_agrupado As Decimal
        For I = 1 To detexistencia.Rows.Count
            ValAgrupar = detexistencia.Rows(I - 1).Item("cantidad")
            costo_agrupado = CDbl(ValAgrupar)
            Costo = Costo + costo_agrupado
            detexistencia.Rows(I - 1).Item("cantidad") = costo_agrupado
            costo_agrupado = 0

        Next
        Dim dr As System.Data.DataRow

        ' The index is taken before Rows.Add, so I - 1 points at the newly added row.
        I = detexistencia.Rows.Count + 1
        dr = detexistencia.NewRow()
        detexistencia.Rows.Add(dr)
        detexistencia.Rows(I - 1).Item("Dessucursal") = "Disponible"
        detexistencia.Rows(I - 1).Item("Cantidad") = Costo
    End Sub
    ''' <summary>
    ''' Drops the table styles and the binding before emptying the rows, so the grid holds no
    ''' reference to stale data while it reloads.
    ''' </summary>
    Sub Limpiar()

        dGexistencia.TableStyles.Clear()
        dGexistencia.DataSource = Nothing
        detexistencia.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Styling runs first so that fonts apply before layout. Settings load before the data, and
    ''' focus goes to the exit button so that Escape and Enter behave predictably.
    ''' </summary>
    Private Sub Cliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Configuraciones()
        VerificarDatos()
        cmdSalir.Select()
    End Sub

    ''' <summary>
    ''' Escape (27) closes the form; this handler is attached to every direct child in
    ''' AsignarEventos.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Selects the whole text from position 0 and then gives the box focus, so typing replaces the
    ''' existing content.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As System.Windows.Forms.TextBox)

        With textbox
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' The style applies only when the bound table's TableName is "Table". Its columns map
    ''' "Dessucursal" and "Cantidad", the same names that MakeTotales fills in the total row.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim aColumn As DataGridTextBoxColumn
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "Table"
        ts1.AlternatingBackColor = Color.LightGray
        aColumn = New DataGridTextBoxColumn
        aColumn = New DataGridTextBoxColumn
        aColumn.MappingName = "Dessucursal"
        aColumn.HeaderText = "Sucursal"
        aColumn.Width = 220
        ts1.GridColumnStyles.Add(aColumn)

        aColumn = New DataGridTextBoxColumn
        aColumn.MappingName = "Cantidad"
        aColumn.HeaderText = "Cantidad"
        aColumn.Width = 70
        ts1.GridColumnStyles.Add(aColumn)

        ts1.SelectionBackColor = Color.PaleGreen
        ' Read-only stops edits to the quantities, which would otherwise put the "Disponible"
        ' total out of step with the branch rows.
        dGexistencia.ReadOnly = True

        dGexistencia.TableStyles.Clear()
        dGexistencia.TableStyles.Add(ts1)

    End Sub

    Private Sub dGexistencia_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGexistencia.Navigate
    End Sub

    ''' <summary>
    ''' Enter (13) on the grid closes the form. A null character is marked handled so the grid
    ''' ignores it.
    ''' </summary>
    Private Sub dGexistencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dGexistencia.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Me.Close()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Closing here still raises Closing, so the settings are saved on this path too.
    ''' </summary>
    Private Sub cmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub


End Class
