' Windows form that checks two data preconditions when it opens, then reports advances over a date
' range on screen or exports them to Excel. On load it fills default dates, applies saved window
' state and gradient colours from ElriVo.xml beside the executable, and runs a vendor-range lookup
' and two duplicate scans. Those checks leave shared state behind. RANGO and cont decide whether
' any of the three export buttons may run. Each report or export first calls ArmarCondicion, which
' rebuilds the date filter in condicion. Closing the form writes window state and colours back to
' the same XML file.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Xml
Imports System.IO
Imports excel = Microsoft.Office.Interop.Excel
Partial Public Class GenerarAdelantoSubAgente
    ''' <summary>
    ''' SQL filter fragment rebuilt by ArmarCondicion before every report or export. Each clause
    ''' starts with "AND ", so the text can follow an existing condition. It is empty when both
    ''' dates are blank.
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Color1 and Color2 are set only in ColorChanged and are written to the XML keys with suffixes
    ''' Color1 and Color2 on closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Private tipo As Int64
    Private candecimales As Integer
    ''' <summary>
    ''' Holds the dataset from the latest export query. InformeExcelCheque writes it again without
    ''' querying.
    ''' </summary>
    Dim ds As New DataSet
    Dim dtBanco As DataTable
    Dim archivo As New RichTextBox
    Dim funcionCadena As New Funcion.Cadenas
    Dim funcion As New Funcion.Funcion
    ''' <summary>
    ''' Running total of duplicate rows from the supplier check plus the client check. Any value
    ''' above zero blocks every export button.
    ''' </summary>
    Dim cont As Integer
    ''' <summary>
    ''' 1 when a vendor range row was found for vendor 520 and voucher ANCO, otherwise 0. The export
    ''' buttons run only when it is 1.
    ''' </summary>
    Dim RANGO As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient with the new colours at once. The colour names are kept so the
    ''' Closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient between the two colour controls. Any
    ''' exception is swallowed, so a failed paint leaves the background unfilled. The Nothing check
    ''' covers the case where the brush was never created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim m_Brush As Brush
        Try
            'linear gradient
            m_Brush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, _
            Me.BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(m_Brush, Me.ClientRectangle)
        Catch
        Finally
            If Not (m_Brush Is Nothing) Then m_Brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so the form is repainted after a resize or the old
    ''' gradient would be stretched.
    ''' </summary>
    Private Sub GenerarAdelantoSubAgente_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Scans the add elements under configuration/Usuario in ElriVo.xml. A key equal to the form
    ''' Name picks the window state: "1" means maximized and anything else means normal. Keys with
    ''' the Color1 and Color2 suffixes restore the gradient colours through ColorGuardado. For
    ''' example, the key GenerarAdelantoSubAgenteColor1 sets TopLeftColor. A missing file or section
    ''' raises an exception during Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ruta_Actual As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Directorio As String = Ruta_Actual.Location
        Dim Ruta As String
        Ruta = Path.GetDirectoryName(Directorio)
        Dim file As New FileInfo(Ruta + "\ElriVo.xml")
        Dim LeerXML As New XmlDocument
        LeerXML.Load(file.FullName)
        Dim n As XmlNode
        For Each n In LeerXML("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If n.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones. It rewrites the same three entries and saves the file. Only keys
    ''' already present are updated and none are added.
    ''' </summary>
    Private Sub GenerarAdelantoSubAgente_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        Dim Ruta_Actual As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Directorio As String = Ruta_Actual.Location
        Dim Ruta As String
        Ruta = Path.GetDirectoryName(Directorio)
        Dim file As New FileInfo(Ruta + "\ElriVo.xml")
        Dim LeerXML As New XmlDocument
        LeerXML.Load(file.FullName)
        Dim n As XmlNode
        For Each n In LeerXML("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        n.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        n.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        LeerXML.Save(file.FullName)
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Code 27 is Escape. Texto attaches this handler to the form KeyPress.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub Limpiar()
        ' The start date is the first day of the current month, in the same short format as the
        ' end date.
        Me.Fecha1.Text = New DateTime(Now.Year, Now.Month, 1).ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString
        TextBox11.Text = ""
        ' Resets the shared key value to 0 along with the date and text fields.
        Campo_clave_tablas = 0
    End Sub

    Private Sub Texto()
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        Me.TextBox11.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Me.TextBox11.ForeColor = Color.IndianRed
        Me.Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Label2.ForeColor = Color.IndianRed

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Limpiar runs first so TextBox11 is empty before the checks fill it. The supplier check must
    ''' run before the client check, because only the supplier check resets cont.
    ''' </summary>
    Private Sub GenerarAdelantoSubAgente_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
        Texto()
        verificarRangosComprobante()
        verificaDuplicadosProveedores()
        verificaDuplicadosClientes()
    End Sub
    ''' <summary>
    ''' Makes three lookups through Descripcion_Tabla: the code of vendor number 520, the code of
    ''' voucher type ANCO, and then a RANGOVENDEDOR row. The third call passes a compound column
    ''' expression. With codes 7 and 3 the filter reads as "CODCOMPROBANTE = 3 AND CODVENDEDOR"
    ''' matched against 7. A result of "0" is treated as no range.
    ''' </summary>
    Public Sub verificarRangosComprobante()
        Dim codvendedor As String
        Dim codcomprobante As String
        Dim rangovendedor As String
        codvendedor = funcion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", "520", EmpCodigo)
        codcomprobante = funcion.Descripcion_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "ANCO", EmpCodigo)
        rangovendedor = funcion.Descripcion_Tabla("CODCOMPROBANTE", "RANGOVENDEDOR", "CODCOMPROBANTE = " + codcomprobante + " AND CODVENDEDOR", codvendedor, EmpCodigo)
        If rangovendedor = "0" Then
            RANGO = 0
        Else
            RANGO = 1
        End If
        If RANGO = 0 Then
            Mensaje("Debe cargar un Rango para Vendedores al vendedor numero 520, para el comprobante ANCO ")
        End If
    End Sub
    ''' <summary>
    ''' Lists every returned supplier row in TextBox11 and counts them in cont.
    ''' </summary>
    Public Sub verificaDuplicadosProveedores()
        TextBox11.Text = ""
        ' Resetting cont here makes this check the start of the count. The client check adds to it
        ' without resetting, so the order in GenerarAdelantoSubAgente_Load matters.
        cont = 0
        Dim dr As SqlDataReader
        dr = funcion.VerificaDuplicadosProveedores(EmpCodigo)

        Try
            TextBox11.Text = "Proveedores: " + vbCrLf
            While dr.Read
                TextBox11.Text = TextBox11.Text + (RTrim(dr("NUMPROVEEDOR")) & " " & RTrim(dr("APELLIDO")) & " / " & dr("NUMEROTOL")) & " - " & vbCrLf
                cont = cont + 1

            End While
        Catch ex As Exception
            ' Rethrows as a plain Exception carrying only the message text. The Finally block
            ' still closes the reader and shows the count message.
            Throw New Exception(Err.Description)
        Finally
            If dr IsNot Nothing Then dr.Close()
            If cont = 0 Then
                Mensaje("Registros verificados... No existen duplicaciones... ")
            Else
                Dim mitad As Decimal
                ' The count is halved on the basis that duplicate rows come in pairs, so 4 rows
                ' are reported as 2 duplications. Because mitad is Decimal, an odd count such as 3
                ' shows as 1.5.
                mitad = cont / 2
                Mensaje("Fueron encontradas " & mitad & " duplicaciones de PDA")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Appends client rows under a "Clientes:" heading after the supplier list. cont keeps growing
    ''' from the supplier total, so the message covers both scans. For example, 2 supplier rows plus
    ''' 4 client rows give cont 6, reported as 3.
    ''' </summary>
    Public Sub verificaDuplicadosClientes()
        Dim dr As SqlDataReader
        dr = funcion.VerificaDuplicadosClientes(EmpCodigo)

        Try
            TextBox11.Text += vbCrLf & "Clientes: "
            While dr.Read
                TextBox11.Text = TextBox11.Text + (RTrim(dr("NUMCLIENTE")) & " " & RTrim(dr("APELLIDO")) & " / " & dr("PROVEEDOR")) & " - " & vbCrLf
                cont = cont + 1

            End While
        Catch ex As Exception
            Throw New Exception(Err.Description)
        Finally
            If dr IsNot Nothing Then dr.Close()
            If cont = 0 Then
                Mensaje("Registros verificados... No existen duplicaciones... ")
            Else
                Dim mitad As Decimal
                mitad = cont / 2
                Mensaje("Fueron encontradas " & mitad & " duplicaciones de PDA o Clientes")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the export buttons, this button does not check cont or RANGO before showing the
    ''' report.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        infRangoComisionSubAgente()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Doubles single quotes so the text stays inside one SQL string literal. For example, O'X
    ''' becomes O''X.
    ''' </summary>
    Private Function LiteralSql(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Picks one of three filters from the date fields. With both dates set, the range runs from
    ''' 00:00:00 on Fecha1 to 23:59:59 on Fecha2, so the whole last day is included. With only one
    ''' date set, the range is open on the other side. With neither set, condicion stays empty and
    ''' no date filter applies.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then

            condicion = (condicion & "AND CD.FECHAADELANTO >= CAST('" & LiteralSql(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) AND CD.FECHAADELANTO <= CAST('" & LiteralSql(Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) ")


        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then

            condicion = condicion & "AND CD.FECHAADELANTO >= CAST('" & LiteralSql(Fecha1.FechaCadena) & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then

            condicion = condicion & "AND CD.FECHAADELANTO <= CAST('" & LiteralSql(Fecha2.FechaCadena) & " 23:59:59 ' AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Needs ArmarCondicion to have run first. It replaces the shared Ver and reporte objects and
    ''' binds the report to the data returned for condicion and the raw date texts. It then shows
    ''' the viewer maximized without its group tree.
    ''' </summary>
    Private Sub infRangoComisionSubAgente()

        Ver = New VerInformes

        reporte = New Reportes.infRangoAdelantosSubAgente
        reporte.SetDataSource(informe.infAdelantosSubAgente(condicion, CStr(Fecha1.Text), CStr(Fecha2.Text)))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Duplicates are checked before the range, so the duplicate message wins when both conditions
    ''' fail.
    ''' </summary>
    Private Sub cmdExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ")
        Else
            If RANGO = 1 Then
                ArmarCondicion()
                InformeExcel()
            Else
                Mensaje("Debe cargar un Rango para Vendedores al vendedor numero 520, para el comprobante ANCO ")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Cancelling the save dialog ends the export with a message. Otherwise the VISION dataset is
    ''' fetched into ds and written with the six-column layout.
    ''' </summary>
    Private Sub InformeExcel()
        Dim fileName As String = ""

        If dlExportar.ShowDialog = DialogResult.OK Then
            fileName = dlExportar.FileName
        Else
            Mensaje("Acción Cancelada")
            Exit Sub

        End If

        If fileName Is Nothing Then
            Mensaje("No ha Seleccionado directorio para exportar")
            Exit Sub
        End If
        ds = informe.infRangoAdelantoSubAgenteVISION(condicion, UsuCodigo)
        CreaObjetoExcel(ds, fileName)
    End Sub
    ''' <summary>
    ''' Same flow as InformeExcel, but it uses the Minicarga query and the two-column layout.
    ''' </summary>
    Private Sub InformeExcelMinicarga()
        Dim fileName As String = ""

        If dlExportar.ShowDialog = DialogResult.OK Then
            fileName = dlExportar.FileName
        Else
            Mensaje("Acción Cancelada")
            Exit Sub

        End If

        If fileName Is Nothing Then
            Mensaje("No ha Seleccionado directorio para exportar")
            Exit Sub
        End If
        ds = informe.infRangoAdelantoSubAgenteMinicarga(condicion, UsuCodigo)
        CreaObjetoExcelMini(ds, fileName)
    End Sub
    ''' <summary>
    ''' Same flow as InformeExcel, but it uses the Giros query and the two-column layout.
    ''' </summary>
    Private Sub InformeExcelGiros()
        Dim fileName As String = ""

        If dlExportar.ShowDialog = DialogResult.OK Then
            fileName = dlExportar.FileName
        Else
            Mensaje("Acción Cancelada")
            Exit Sub

        End If

        If fileName Is Nothing Then
            Mensaje("No ha Seleccionado directorio para exportar")
            Exit Sub
        End If
        ds = informe.infRangoAdelantoSubAgenteGiros(condicion, UsuCodigo)
        CreaObjetoExcelMini(ds, fileName)
    End Sub
    ''' <summary>
    ''' Starts Excel through COM and fills the first worksheet with one row per Detalle row, sorted
    ''' by campo3, with no header row. The columns are the literal "CI", campo5, campo4, Numero6,
    ''' the literal "1", and campo6. Excel is made visible before SaveAs, and the workbook stays
    ''' open for the user. The table lookup by "Detalle" or "detalle" finds the same table, because
    ''' DataSet name lookup ignores case here.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim aplicacion As excel.Application
        Dim libros_trabajo As excel.Workbook
        Dim hoja_trabajo As excel.Worksheet
        Dim dtPrecio As New DataTable
        aplicacion = CType(CreateObject("Excel.Application"), excel.Application)

        libros_trabajo = aplicacion.Workbooks.Add()
        hoja_trabajo =
            CType(libros_trabajo.Worksheets.Item(1),
            excel.Worksheet)

        ' i is the zero-based view index and y the one-based sheet row, so i = 0 writes row 1. An
        ' empty table skips the loop and saves an empty sheet.
        Dim i As Long
        Dim y As Long

        i = 0

        y = 0


        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            y = y + 1
            hoja_trabajo.Cells(y, 1) = "CI"


            hoja_trabajo.Cells(y, 2) = dsEx.Tables("detalle").DefaultView.Item(CInt(i)).Item("campo5")
            hoja_trabajo.Cells(y, 3) = dsEx.Tables("detalle").DefaultView.Item(CInt(i)).Item("campo4")
            hoja_trabajo.Cells(y, 4) = dsEx.Tables("detalle").DefaultView.Item(CInt(i)).Item("Numero6")
            hoja_trabajo.Cells(y, 5) = "1"
            hoja_trabajo.Cells(y, 6) = dsEx.Tables("detalle").DefaultView.Item(CInt(i)).Item("campo6")

        Next

        hoja_trabajo.Application.Visible = True

        hoja_trabajo.SaveAs(fileName)
    End Sub
    ''' <summary>
    ''' Same process as CreaObjetoExcel, but it writes only Campo6 and Numero6 into columns 1 and 2.
    ''' </summary>
    Public Sub CreaObjetoExcelMini(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim aplicacion As excel.Application
        Dim libros_trabajo As excel.Workbook
        Dim hoja_trabajo As excel.Worksheet
        Dim dtPrecio As New DataTable
        aplicacion = CType(CreateObject("Excel.Application"), excel.Application)

        libros_trabajo = aplicacion.Workbooks.Add()
        hoja_trabajo =
            CType(libros_trabajo.Worksheets.Item(1),
            excel.Worksheet)

        Dim i As Long
        Dim y As Long

        i = 0

        y = 0


        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            y = y + 1
            hoja_trabajo.Cells(y, 1) = dsEx.Tables("detalle").DefaultView.Item(CInt(i)).Item("Campo6")
            hoja_trabajo.Cells(y, 2) = dsEx.Tables("detalle").DefaultView.Item(CInt(i)).Item("Numero6")
        Next

        hoja_trabajo.Application.Visible = True

        hoja_trabajo.SaveAs(fileName)
    End Sub
    ''' <summary>
    ''' Same gating as cmdExcel_Click, leading to the Minicarga export.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ")
        Else
            If RANGO = 1 Then
                ArmarCondicion()
                InformeExcelMinicarga()
            Else
                Mensaje("Debe cargar un Rango para Vendedores al vendedor numero 520, para el comprobante ANCO ")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same gating as cmdExcel_Click, leading to the Giros export.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If cont > 0 Then
            Mensaje("Existen duplicaciones... Por favor verifiquen... ")
        Else
            If RANGO = 1 Then
                ArmarCondicion()
                InformeExcelGiros()
            Else
                Mensaje("Debe cargar un Rango para Vendedores al vendedor numero 520, para el comprobante ANCO ")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes whatever dataset is in ds from the latest export query rather than running a new
    ''' query. It uses the six-column layout.
    ''' </summary>
    Private Sub InformeExcelCheque()
        Dim fileName As String = ""

        If dlExportar.ShowDialog = DialogResult.OK Then
            fileName = dlExportar.FileName
        End If

        If fileName Is Nothing Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            CreaObjetoExcel(ds, fileName)
        End If
    End Sub
    ''' <summary>
    ''' Characters missing from StringCadena are dropped by marking the key handled. Enter moves
    ''' focus to Fecha2, but only if StringCadena contains carriage return, because the membership
    ''' test runs first.
    ''' </summary>
    Private Sub Fecha1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
