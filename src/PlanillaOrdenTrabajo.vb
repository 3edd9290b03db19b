' Lets the user pick an Excel workbook, lists its sheets through late-bound Excel COM automation,
' and imports the chosen sheet into the public table dtExtractoCuenta. Choosing a file, or leaving
' the path box, fills the sheet combo. Accepting copies the path and sheet into fields, runs
' LeerArchivo on a worker thread and waits for it with Join. For each source row, LeerArchivo
' fills the number-word fields and then calls MakeDataSetImportarExtracto, which turns those
' fields into one new table row, so the two must run in that order. A failed import removes only
' the rows it added and keeps the form open, while success closes the form with DialogResult OK.
' Option Strict Off is what allows the late-bound calls on Object variables and the implicit
' conversion of cell values to String.
Option Strict Off
Option Explicit On
Imports System.Threading
Imports vb = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.IO
Imports System.Data
Imports System.Xml
Imports System.Reflection
Imports SentOTTelecel.Orden

Public Class PlanillaOrdenTrabajo : Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Source of the imported data: its Importar method returns the sheet contents as a DataTable
    ''' that LeerArchivo walks row by row.
    ''' </summary>
    Private SentImportarExtracto As New SentOTTelecel.Orden
    ''' <summary>
    ''' Despite the name, holds the full path of the chosen workbook file, set by the file dialog or
    ''' by the path box.
    ''' </summary>
    Dim directorio As String = ""
    Private Archivos As OpenFileDialog
    ''' <summary>
    ''' Path and sheet name handed to the worker thread; they are filled on the UI thread just
    ''' before the thread starts.
    ''' </summary>
    Private libroImportar As String = ""
    Private hojaImportar As String = ""
    ''' <summary>
    ''' Written by the worker in LeerArchivo and read by cmdAceptar_Click only after Join, so the
    ''' read never races the write.
    ''' </summary>
    Private importacionFallida As Boolean
    ''' <summary>
    ''' Accumulates imported rows across imports; its schema is built once in the constructor by
    ''' MakeTableImportarExtracto.
    ''' </summary>
    Public dtExtractoCuenta As New DataTable
    Public Orden As String
    Public CONT As Integer
    'varialbles la planilla 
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
    Dim diecisiete As String
    Dim dieciocho As String
    Dim diecinueve As String
    Dim veinte As String
    Dim veintiuno As String
    Dim veintidos As String
    Dim veintitres As String
    Dim veinticuatro As String
    Dim veinticinco As String
    Dim veintiseis As String
    Dim veintisiete As String
    Dim veintiocho As String
    Dim veintinueve As String
    Dim treinta As String
    Dim treintaiuno As String

    ''' <summary>
    ''' Hold the names of the two gradient colors, refreshed whenever either color picker changes.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

    Public Sub New()

        InitializeComponent()
        ' Builds the table schema before any import can add rows, since
        ' MakeDataSetImportarExtracto writes columns by name.
        MakeTableImportarExtracto()

    End Sub
    ''' <summary>
    ''' Refresh forces a repaint, so OnPaintBackground redraws the gradient with the new colors at
    ''' once.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Color1 = TopLeftColor.Color.Name.ToString()
        Me.Color2 = BottomRightColor.Color.Name.ToString()
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor at the top-left corner to BottomRightColor at
    ''' the bottom-right, in place of the plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim gr As Brush = Nothing
        Try
            ' A zero-width or zero-height client area, as when the form is minimized, makes this
            ' constructor throw; the empty Catch then skips painting, and Finally still disposes
            ' any brush that was created.
            gr = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gr, ClientRectangle)
        Catch
        Finally
            If Not gr Is Nothing Then gr.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the add entries under configuration/Usuario and applies the keys TipoCredito,
    ''' TipoCreditoColor1 and TipoCreditoColor2; any other key is ignored.
    ''' </summary>
    Sub ConfiguracionesPlanilla()
        Dim info_assembly As Reflection.Assembly = _
            System.Reflection.Assembly.GetExecutingAssembly()
        Dim Ruta_ElriVo As FileInfo
        Dim RutaAssembly As String = info_assembly.Location
        Dim FileLocation As String
        FileLocation = RutaAssembly
        FileLocation = System.IO.Path.GetDirectoryName(RutaAssembly)
        ' ElriVo.xml must sit next to the executing assembly. If the file or the
        ' configuration/Usuario node is missing, this throws out of the Load handler.
        Ruta_ElriVo = New FileInfo(FileLocation & "\" & "ElriVo.xml")
        Dim xml As New XmlDocument
        xml.Load(Ruta_ElriVo.FullName)
        For Each hijo As XmlNode In xml("configuration")("Usuario")
            If hijo.Name = "add" Then
                ' An add node without a key attribute makes GetNamedItem return Nothing, and
                ' reading Value then throws out of the Load handler.
                If hijo.Attributes.GetNamedItem("key").Value = "TipoCredito" Then
                    ' Only the exact string "1" maximizes the window; any other value, for example
                    ' "0" or "true", leaves it Normal.
                    If hijo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If hijo.Attributes.GetNamedItem("key").Value = "TipoCreditoColor1" Then
                    ' The stored string goes through ColorGuardado, and the result is assigned to
                    ' the picker, which raises ColorChanged and repaints the background.
                    TopLeftColor.Color = ColorGuardado(hijo.Attributes.GetNamedItem("value").Value.ToString)

                End If
                If hijo.Attributes.GetNamedItem("key").Value = "TipoCreditoColor2" Then
                    BottomRightColor.Color = ColorGuardado(hijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub Limpiar()
        TextBox1.Text = ""
        FlatComboBox1.Text = ""
        ' Clears rows but keeps the columns, so later imports still find the names
        ' MakeDataSetImportarExtracto writes to.
        dtExtractoCuenta.Rows.Clear()
        cmdUbicacion.Focus()

    End Sub

    Private Sub cmdUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicacion.Click

        ' The Boolean result is ignored. On Cancel, directorio keeps its previous path, so the
        ' combo is cleared and refilled from the previously chosen workbook, or left empty if
        ' there was none.
        SeleccionarDirectorio()
        FlatComboBox1.Items.Clear()

        TextBox1.Text = directorio
        If directorio <> "" Then
            ' The combo was cleared just above, because Leerotro only appends sheet names.
            LeerOtroT()
            Me.Refresh()
        End If

        FlatComboBox1.Focus()

    End Sub
    Private Sub LeerOtroT()
        Leerotro(directorio)
    End Sub
    ''' <summary>
    ''' Shows a file dialog limited to .xls or .xlsx, stores the chosen full path in directorio, and
    ''' returns whether a file was chosen. The dialog is disposed on both paths.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean
        Archivos = New OpenFileDialog
        Archivos.Title = "Seleccione el Archivo de origen...."
        Archivos.Filter = "Todos los Archivos de Microsoft Excel(*.xls)|*.xls|(*.xlsx)|*.xlsx"

        If Archivos.ShowDialog() = Windows.Forms.DialogResult.OK Then
            directorio = Archivos.FileName
            Archivos.Dispose()
            MDI.Refresh()
            Return True
        Else
            Archivos.Dispose()
            Return False

        End If
    End Function

    ''' <summary>
    ''' Starts Excel, opens the workbook, appends every sheet name to the combo in workbook order,
    ''' quits Excel, and preselects the first sheet. Any failure jumps to ErrLeer.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)
        Dim oExcel As Object
        Dim oLibro As Object
        Dim oHoja As Object
        Dim i As Integer
        Me.Refresh()
        On Error GoTo ErrLeer
        oExcel = CreateObject("Excel.Application")

        With oExcel
            .DisplayAlerts = False
            oLibro = .Workbooks.Open(PathLibro)
            ' Sheets are 1-based in Excel. With three sheets, i runs 1, 2, 3 and the combo gets
            ' three names, index 0 being the first sheet.
            For i = 1 To .Worksheets.Count
                oHoja = .Sheets(i)
                oHoja.Select()
                FlatComboBox1.Items.Add(oHoja.Name)
            Next i
            .Quit()
        End With

        oHoja = Nothing
        oLibro = Nothing
        oExcel = Nothing
        ' Selecting index 0 fills the combo text that cmdAceptar_Click checks, so a successful
        ' read leaves a sheet ready to import.
        FlatComboBox1.SelectedIndex = 0
        Exit Sub
ErrLeer:
        MsgBox(Err.Description)
        ' Close Excel in case of error.               
        On Error Resume Next
        oExcel.Quit()
        oHoja = Nothing
        oLibro = Nothing
        oExcel = Nothing
    End Sub
    ''' <summary>
    ''' Same sheet listing as Leerotro, but it first rejects a path for which Dir returns nothing,
    ''' with a critical message box, before starting Excel.
    ''' </summary>
    Private Sub LeerotroOriginal(ByVal PathLibro As String)

        If Len(Dir(PathLibro)) = 0 Then
            MsgBox("El archivo xls que especificó no existe. Verifique la ruta", MsgBoxStyle.Critical) : Exit Sub
        End If
        Dim oExcel As Object
        Dim oLibro As Object
        Dim oHoja As Object
        Dim i As Integer
        Me.Refresh()
        oExcel = CreateObject("Excel.Application")

        With oExcel
            .DisplayAlerts = False
            Me.Refresh()
            oLibro = .Workbooks.Open(PathLibro)
            For i = 1 To .Worksheets.Count
                oHoja = .Sheets(i)
                oHoja.Select()
                FlatComboBox1.Items.Add(oHoja.Name)
            Next i
            .Quit()
        End With

        oHoja = Nothing
        oLibro = Nothing
        oExcel = Nothing
        FlatComboBox1.SelectedIndex = 0
        Exit Sub
ErrLeer:
        MsgBox(Err.Description)
        ' Close Excel in case of error.               
        On Error Resume Next
        oExcel.Quit()
        oHoja = Nothing
        oLibro = Nothing
        oExcel = Nothing
    End Sub
    Private Sub LeerArchivoT()
        ' Parameterless wrapper so the import can run as a ThreadStart; the sheet is read without
        ' a range.
        LeerArchivo(libroImportar, hojaImportar, "")
    End Sub
    ''' <summary>
    ''' Runs on the worker thread started by cmdAceptar_Click. It appends one row to
    ''' dtExtractoCuenta per source row and, on any exception, rolls back to the row count it had on
    ''' entry.
    ''' </summary>
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String)

        Dim Items As Integer = 0
        Dim Check As Integer = 0
        Dim I As Integer = 0
        Dim K As Integer = 0
        Dim dt As New DataTable
        ' Seeds codes for rows whose first cell is empty: the value funcion.Maximo returns plus
        ' one, incremented per use. If it returns 57, the first two blank-code rows get 58 and 59.
        Dim cod As Long = funcion.Maximo("CODOPERACION", "IMPORTARDATOS") + 1
        Dim dr As DataRow
        ' Remembers where this import's rows start, so the Catch can undo exactly this call's
        ' additions and keep rows from earlier imports.
        Dim filasPrevias As Integer = dtExtractoCuenta.Rows.Count
        importacionFallida = False
        dt.Clear()
        dt = SentImportarExtracto.Importar(libro, hoja, rango)
        Try
            If dt.Rows.Count > 0 Then
                ' Each source row must have at least 30 columns (items 0 to 29). Otherwise Item
                ' throws, the Catch shows it and removes the rows this import appended.
                For i = 0 To dt.Rows.Count - 1
                    ' Non-null cells are converted to String implicitly. Null cells become "" for
                    ' every column except the first, which gets a generated code instead.
                    If IsDBNull(dt.Rows(i).Item(0)) Then
                        uno = cod
                        cod = cod + 1
                    Else
                        uno = dt.Rows(i).Item(0)
                    End If
                    If IsDBNull(dt.Rows(i).Item(1)) Then dos = "" Else dos = dt.Rows(i).Item(1)
                    If IsDBNull(dt.Rows(i).Item(2)) Then tres = "" Else tres = dt.Rows(i).Item(2)
                    If IsDBNull(dt.Rows(i).Item(3)) Then cuatro = "" Else cuatro = dt.Rows(i).Item(3)
                    If IsDBNull(dt.Rows(i).Item(4)) Then cinco = "" Else cinco = dt.Rows(i).Item(4)
                    If IsDBNull(dt.Rows(i).Item(5)) Then seis = "" Else seis = dt.Rows(i).Item(5)
                    If IsDBNull(dt.Rows(i).Item(6)) Then siete = "" Else siete = dt.Rows(i).Item(6)
                    If IsDBNull(dt.Rows(i).Item(7)) Then ocho = "" Else ocho = dt.Rows(i).Item(7)

                    If IsDBNull(dt.Rows(i).Item(8)) Then nueve = "" Else nueve = dt.Rows(i).Item(8)
                    If IsDBNull(dt.Rows(i).Item(9)) Then diez = "" Else diez = dt.Rows(i).Item(9)
                    If IsDBNull(dt.Rows(i).Item(10)) Then once = "" Else once = dt.Rows(i).Item(10)
                    If IsDBNull(dt.Rows(i).Item(11)) Then doce = "" Else doce = dt.Rows(i).Item(11)
                    If IsDBNull(dt.Rows(i).Item(12)) Then trece = "" Else trece = dt.Rows(i).Item(12)
                    If IsDBNull(dt.Rows(i).Item(13)) Then catorce = "" Else catorce = dt.Rows(i).Item(13)
                    If IsDBNull(dt.Rows(i).Item(14)) Then quince = "" Else quince = dt.Rows(i).Item(14)
                    If IsDBNull(dt.Rows(i).Item(15)) Then dieciseis = "" Else dieciseis = dt.Rows(i).Item(15)
                    If IsDBNull(dt.Rows(i).Item(16)) Then diecisiete = "" Else diecisiete = dt.Rows(i).Item(16)
                    If IsDBNull(dt.Rows(i).Item(17)) Then dieciocho = "" Else dieciocho = dt.Rows(i).Item(17)


                    If IsDBNull(dt.Rows(i).Item(18)) Then diecinueve = "" Else diecinueve = dt.Rows(i).Item(18)
                    If IsDBNull(dt.Rows(i).Item(19)) Then veinte = "" Else veinte = dt.Rows(i).Item(19)
                    If IsDBNull(dt.Rows(i).Item(20)) Then veintiuno = "" Else veintiuno = dt.Rows(i).Item(20)
                    If IsDBNull(dt.Rows(i).Item(21)) Then veintidos = "" Else veintidos = dt.Rows(i).Item(21)
                    If IsDBNull(dt.Rows(i).Item(22)) Then veintitres = "" Else veintitres = dt.Rows(i).Item(22)
                    If IsDBNull(dt.Rows(i).Item(23)) Then veinticuatro = "" Else veinticuatro = dt.Rows(i).Item(23)
                    If IsDBNull(dt.Rows(i).Item(24)) Then veinticinco = "" Else veinticinco = dt.Rows(i).Item(24)
                    If IsDBNull(dt.Rows(i).Item(25)) Then veintiseis = "" Else veintiseis = dt.Rows(i).Item(25)
                    If IsDBNull(dt.Rows(i).Item(26)) Then veintisiete = "" Else veintisiete = dt.Rows(i).Item(26)
                    If IsDBNull(dt.Rows(i).Item(27)) Then veintiocho = "" Else veintiocho = dt.Rows(i).Item(27)
                    If IsDBNull(dt.Rows(i).Item(28)) Then veintinueve = "" Else veintinueve = dt.Rows(i).Item(28)
                    If IsDBNull(dt.Rows(i).Item(29)) Then treinta = "" Else treinta = dt.Rows(i).Item(29)

                    ' Check is set to 1 on the first existing row with the same Codoperacion, and
                    ' the loop stops there; the new row is still appended by the next call either
                    ' way.
                    For j = 1 To dtExtractoCuenta.Rows.Count
                        If dtExtractoCuenta.Rows(j - 1).Item("Codoperacion") = uno Then
                            Check = 1
                            Exit For
                        End If
                    Next
                    ' Must come after all the fields are set for this row, because it reads them
                    ' to build the table row.
                    MakeDataSetImportarExtracto()
                Next

            End If

        Catch ex As Exception
            ' Walks backwards from the last row to filasPrevias. With 5 rows before the import and
            ' 3 added before a failure, it removes indexes 7, 6 and 5.
            For fila As Integer = dtExtractoCuenta.Rows.Count - 1 To filasPrevias Step -1
                dtExtractoCuenta.Rows.RemoveAt(fila)
            Next
            importacionFallida = True
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows mensaje_desplegar in the auto-hiding WinPopup1 popup; the value "0" shows nothing.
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
    ''' Builds 32 columns: Lin as Long, then 31 String columns. MakeDataSetImportarExtracto and the
    ''' duplicate check in LeerArchivo rely on these exact names.
    ''' </summary>
    Sub MakeTableImportarExtracto()
        dtExtractoCuenta = New DataTable("dtExtractoCuenta")

        Dim columnLIN As DataColumn = New DataColumn("Lin", GetType(Long))

        Dim columnCodOperacion As DataColumn = New DataColumn("Codoperacion", GetType(String))
        Dim Supcod As DataColumn = New DataColumn("supcod", GetType(String))
        Dim Supervisor As DataColumn = New DataColumn("supervisor", GetType(String))
        Dim AgeCod As DataColumn = New DataColumn("agecod", GetType(String))
        Dim Cedula As DataColumn = New DataColumn("cedula", GetType(String))
        Dim interb As DataColumn = New DataColumn("interb", GetType(String))
        Dim telefono As DataColumn = New DataColumn("telefono", GetType(String))
        Dim agente As DataColumn = New DataColumn("agente", GetType(String))
        Dim nombre As DataColumn = New DataColumn("nombre", GetType(String))
        Dim nombres As DataColumn = New DataColumn("nombres", GetType(String))
        Dim nombreb As DataColumn = New DataColumn("nombreb", GetType(String))
        Dim facant As DataColumn = New DataColumn("facant", GetType(String))
        Dim descant As DataColumn = New DataColumn("descant", GetType(String))
        Dim saldoant As DataColumn = New DataColumn("saldoant", GetType(String))
        Dim comision As DataColumn = New DataColumn("comision", GetType(String))
        Dim factura As DataColumn = New DataColumn("factura", GetType(String))
        Dim descuento As DataColumn = New DataColumn("descuento", GetType(String))

        Dim pago As DataColumn = New DataColumn("pago", GetType(String))
        Dim pagoban As DataColumn = New DataColumn("pagoban", GetType(String))
        Dim pagoche As DataColumn = New DataColumn("pagoche", GetType(String))
        Dim pagoefe As DataColumn = New DataColumn("pagoefe", GetType(String))
        Dim tcash As DataColumn = New DataColumn("tcash", GetType(String))
        Dim deposito As DataColumn = New DataColumn("deposito", GetType(String))

        Dim retencion As DataColumn = New DataColumn("retencion", GetType(String))
        Dim apagar As DataColumn = New DataColumn("apagar", GetType(String))
        Dim arecuperar As DataColumn = New DataColumn("arecuperar", GetType(String))
        Dim nopag As DataColumn = New DataColumn("nopag", GetType(String))
        Dim anho As DataColumn = New DataColumn("anho", GetType(String))
        Dim mes As DataColumn = New DataColumn("mes", GetType(String))
        Dim activo As DataColumn = New DataColumn("activo", GetType(String))
        Dim nroremision As DataColumn = New DataColumn("nroremision", GetType(String))

        dtExtractoCuenta.Columns.Add(columnLIN)
        dtExtractoCuenta.Columns.Add(columnCodOperacion)
        dtExtractoCuenta.Columns.Add(Supcod)
        dtExtractoCuenta.Columns.Add(Supervisor)
        dtExtractoCuenta.Columns.Add(AgeCod)
        dtExtractoCuenta.Columns.Add(Cedula)
        dtExtractoCuenta.Columns.Add(interb)
        dtExtractoCuenta.Columns.Add(telefono)
        dtExtractoCuenta.Columns.Add(agente)
        dtExtractoCuenta.Columns.Add(nombre)
        dtExtractoCuenta.Columns.Add(nombres)
        dtExtractoCuenta.Columns.Add(nombreb)
        dtExtractoCuenta.Columns.Add(facant)
        dtExtractoCuenta.Columns.Add(descant)
        dtExtractoCuenta.Columns.Add(saldoant)
        dtExtractoCuenta.Columns.Add(comision)
        dtExtractoCuenta.Columns.Add(factura)
        dtExtractoCuenta.Columns.Add(descuento)

        dtExtractoCuenta.Columns.Add(pago)
        dtExtractoCuenta.Columns.Add(pagoban)
        dtExtractoCuenta.Columns.Add(pagoche)
        dtExtractoCuenta.Columns.Add(pagoefe)
        dtExtractoCuenta.Columns.Add(tcash)
        dtExtractoCuenta.Columns.Add(deposito)

        dtExtractoCuenta.Columns.Add(retencion)
        dtExtractoCuenta.Columns.Add(apagar)
        dtExtractoCuenta.Columns.Add(arecuperar)
        dtExtractoCuenta.Columns.Add(nopag)
        dtExtractoCuenta.Columns.Add(anho)
        dtExtractoCuenta.Columns.Add(mes)
        dtExtractoCuenta.Columns.Add(activo)
        dtExtractoCuenta.Columns.Add(nroremision)

    End Sub
    Sub MakeDataSetImportarExtracto()
        ' Lin is the 1-based position of the new row. With 3 existing rows, contador is 4, Lin is
        ' 4, and the row is then addressed as Rows(3).
        Dim contador As Integer = dtExtractoCuenta.Rows.Count + 1
        Dim dr As DataRow = dtExtractoCuenta.NewRow
        dr.Item("Lin") = contador
        dtExtractoCuenta.Rows.Add(dr)
        ' Source item 0 fills both Codoperacion and supcod. From there each column takes the next
        ' item in order, so items 0 to 29 fill the 31 string columns, ending with item 29 in
        ' nroremision.
        dtExtractoCuenta.Rows(contador - 1).Item("Codoperacion") = uno


        dtExtractoCuenta.Rows(contador - 1).Item("supcod") = uno
        dtExtractoCuenta.Rows(contador - 1).Item("supervisor") = dos
        dtExtractoCuenta.Rows(contador - 1).Item("agecod") = tres
        dtExtractoCuenta.Rows(contador - 1).Item("cedula") = cuatro
        dtExtractoCuenta.Rows(contador - 1).Item("interb") = cinco
        dtExtractoCuenta.Rows(contador - 1).Item("telefono") = seis

        dtExtractoCuenta.Rows(contador - 1).Item("agente") = siete
        dtExtractoCuenta.Rows(contador - 1).Item("nombre") = ocho
        dtExtractoCuenta.Rows(contador - 1).Item("nombres") = nueve
        dtExtractoCuenta.Rows(contador - 1).Item("nombreb") = diez
        dtExtractoCuenta.Rows(contador - 1).Item("facant") = once
        dtExtractoCuenta.Rows(contador - 1).Item("descant") = doce
        dtExtractoCuenta.Rows(contador - 1).Item("saldoant") = trece
        dtExtractoCuenta.Rows(contador - 1).Item("comision") = catorce
        dtExtractoCuenta.Rows(contador - 1).Item("factura") = quince
        dtExtractoCuenta.Rows(contador - 1).Item("descuento") = dieciseis

        dtExtractoCuenta.Rows(contador - 1).Item("pago") = diecisiete
        dtExtractoCuenta.Rows(contador - 1).Item("pagoban") = dieciocho
        dtExtractoCuenta.Rows(contador - 1).Item("pagoche") = diecinueve
        dtExtractoCuenta.Rows(contador - 1).Item("pagoefe") = veinte
        dtExtractoCuenta.Rows(contador - 1).Item("tcash") = veintiuno
        dtExtractoCuenta.Rows(contador - 1).Item("deposito") = veintidos

        dtExtractoCuenta.Rows(contador - 1).Item("retencion") = veintitres
        dtExtractoCuenta.Rows(contador - 1).Item("apagar") = veinticuatro
        dtExtractoCuenta.Rows(contador - 1).Item("arecuperar") = veinticinco
        dtExtractoCuenta.Rows(contador - 1).Item("nopag") = veintiseis
        dtExtractoCuenta.Rows(contador - 1).Item("anho") = veintisiete
        dtExtractoCuenta.Rows(contador - 1).Item("mes") = veintiocho
        dtExtractoCuenta.Rows(contador - 1).Item("activo") = veintinueve
        dtExtractoCuenta.Rows(contador - 1).Item("nroremision") = treinta

    End Sub

    Private Sub PlanillaOrdenTrabajo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        ' Limpiar runs before ConfiguracionesPlanilla, so the stored window state and colors are
        ' applied to an already cleared form.
        Limpiar()
        ConfiguracionesPlanilla()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = vb.Asc(e.KeyChar)
        ' Enter moves focus along the chain path box, then sheet combo, then accept button, so the
        ' form can be filled from the keyboard.
        If KeyAscii = 13 Then
            FlatComboBox1.Focus()
        End If
        ' A null character is swallowed instead of being inserted into the text.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        Dim KeyAscii As Short = vb.Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdAceptar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Skips the reload when the path is unchanged and the list is already filled, for example
    ''' right after choosing a file with the dialog, so Excel is not opened twice.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        ' Leaving the path box after typing a different path reloads the sheet list from it.
        If TextBox1.Text = directorio AndAlso FlatComboBox1.Items.Count > 0 Then
            FlatComboBox1.Focus()
            Exit Sub
        End If
        directorio = TextBox1.Text
        If directorio <> "" Then
            FlatComboBox1.Items.Clear()
            LeerOtroT()
            Me.Refresh()
        End If

        FlatComboBox1.Focus()
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        ' The path and sheet are checked only after the user confirms. Each failed check shows a
        ' message, focuses the empty field and leaves the form open.
        If MsgBox("Desea realizar el proceso?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Extracto de Cuenta") = MsgBoxResult.Yes Then
            If TextBox1.Text = "" Then Principal.Mensaje("Ingrese la Ubicación del Archivo", Nothing) : TextBox1.Focus() : Exit Sub
            If FlatComboBox1.Text = "" Then Principal.Mensaje("Ingrese el nombre de la Hoja de la Planilla", Nothing) : FlatComboBox1.Focus() : Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' The path and sheet name are copied here on the UI thread for LeerArchivoT. Join keeps
            ' the UI thread waiting until the import has finished.
            libroImportar = TextBox1.Text
            hojaImportar = FlatComboBox1.Text
            Dim hilo As New Thread(AddressOf LeerArchivoT)
            ' Join blocks the UI thread, so the form does not repaint or respond until the import
            ' finishes or fails.
            hilo.Start()
            hilo.Join()
            Me.Cursor = Cursors.Default
            ' On failure the rows were already rolled back and the error shown by LeerArchivo, so
            ' the form stays open with the path and sheet still filled in for a retry.
            If importacionFallida Then Exit Sub

            TextBox1.Text = ""
            FlatComboBox1.Items.Clear()
            ' Reports success through DialogResult and closes the form, leaving the imported rows
            ' in dtExtractoCuenta.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' Declining the confirmation clears the path and sheet text but keeps the combo's
            ' sheet list.
            TextBox1.Text = ""
            FlatComboBox1.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Confirming only clears the two inputs; the form stays open and already imported rows are
    ''' untouched.
    ''' </summary>
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        If MsgBox("Desea Cancelar el  proceso?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Extracto de Cuenta") = MsgBoxResult.Yes Then
            TextBox1.Text = ""
            FlatComboBox1.Text = ""
        End If
    End Sub

End Class
