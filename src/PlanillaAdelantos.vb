' Lets the user pick an Excel workbook, lists its sheet names into FlatComboBox1 through Excel
' automation, and on confirmation imports the chosen sheet into dtExtractoCuenta. The constructor
' builds the table's columns, Load clears the inputs and applies settings from ElriVo.xml, and
' choosing or typing a path fills the sheet list. cmdAceptar copies the path and sheet into
' fields, then runs the import on a second thread and waits for it. Each imported row passes
' through the fields uno to ocho before MakeDataSetImportarExtracto appends it. The background is
' a diagonal gradient between the two color pickers.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports LaMarvin.Windows.Forms
Imports System.IO
Imports System.Threading.Thread
Imports System.Xml

Public Class PlanillaAdelantos
    ''' <summary>
    ''' Supplies Importar, which turns a workbook, sheet and range into the DataTable read by
    ''' LeerArchivo.
    ''' </summary>
    Dim SentImportarExtracto As New SentOTTelecel.Orden
    Dim directorio As String = ""
    Dim Archivos As OpenFileDialog
    ''' <summary>
    ''' Written on the UI thread in cmdAceptar_Click just before the import thread starts, so
    ''' LeerArchivoT never touches controls.
    ''' </summary>
    Private libroImportar As String = ""
    Private hojaImportar As String = ""
    ''' <summary>
    ''' Public, so it can be read from outside the form; when the form closes with OK it holds the
    ''' imported rows, since cmdAceptar waits for the import to finish before closing.
    ''' </summary>
    Public dtExtractoCuenta As New DataTable
    Public Orden As String
    Public CONT As Integer
    ''' <summary>
    ''' Together with uno to ocho, these fields hold the current sheet row's first eight cells as
    ''' text, with DBNull turned into an empty string. They are shared state between LeerArchivo and
    ''' MakeDataSetImportarExtracto and are overwritten for each row.
    ''' </summary>
    Dim dos As String
    Dim uno As String
    Dim tres As String
    Dim cuatro As String
    Dim cinco As String
    Dim seis As String
    Dim siete As String
    Dim ocho As String
    Dim nueve As String
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        MakeTableImportarExtracto()

    End Sub

    ''' <summary>
    ''' Runs when either picker changes. It keeps the color names and calls Refresh, which makes
    ''' OnPaintBackground redraw the gradient with the new colors.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Refresh()
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a top-left to bottom-right gradient instead of the default
    ''' background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' Declared outside the Try so that Finally can dispose it even if painting fails; the
        ' empty Catch lets a failed paint leave the background undrawn instead of raising.
        Dim brush As Brush = Nothing

        Try
            brush = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, ClientRectangle)

        Catch

        Finally
            If brush IsNot Nothing Then brush.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Reads the add entries under configuration/Usuario. Only the keys TipoCredito, MadreColor1
    ''' and MadreColor2 are used; any other key is ignored.
    ''' </summary>
    Sub ConfiguracionesPlanilla()
        Dim currentAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim currentLocation As String = currentAssembly.Location
        Dim fileName As String = currentLocation
        fileName = System.IO.Path.GetDirectoryName(currentLocation)
        ' ElriVo.xml is read from the folder of the executing assembly. A missing file or a
        ' missing configuration/Usuario element throws here.
        Dim fileInfo As New FileInfo(fileName & "\ElriVo.xml")

        Dim Xmldoc As New XmlDocument()
        Xmldoc.Load(fileInfo.FullName)
        For Each xmlnode As XmlNode In Xmldoc.Item("configuration").Item("Usuario")
            If xmlnode.Name = "add" Then
                ' A TipoCredito value of "1" opens the form maximized; any other value opens it at
                ' normal size.
                If xmlnode.Attributes.GetNamedItem("key").Value = "TipoCredito" Then
                    If xmlnode.Attributes.GetNamedItem("value").Value = "1" Then

                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "MadreColor1" Then
                    ' The stored text is turned into a color by ColorGuardado; setting the picker
                    ' raises ColorChanged, which repaints.
                    Me.TopLeftColor.Color = ColorGuardado(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If


                If xmlnode.Attributes.GetNamedItem("key").Value = "MadreColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Empties the path and the sheet name, drops every imported row, and puts focus on the browse
    ''' button.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        FlatComboBox1.Text = ""
        dtExtractoCuenta.Rows.Clear()
        Me.cmdUbicacion.Focus()
    End Sub

    Private Sub cmdUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUbicacion.Click
        SeleccionarDirectorio()
        FlatComboBox1.Items.Clear()
        Me.TextBox1.Text = directorio
        If directorio <> "" Then
            ' The sheet names are read on the UI thread, so the combo is filled
            ' before focus moves to it.
            LeerOtroT()
            Me.Refresh()
        End If
        Me.FlatComboBox1.Focus()
    End Sub

    ''' <summary>
    ''' Takes no arguments, so the path is read from the field here.
    ''' </summary>
    Private Sub LeerOtroT()
        Leerotro(Me.directorio)
    End Sub

    ''' <summary>
    ''' Returns True and stores the chosen path in directorio only when the user confirms the
    ''' dialog. On cancel, directorio keeps its previous value, so cmdUbicacion_Click may reload the
    ''' old workbook.
    ''' </summary>
    Private Function SeleccionarDirectorio() As Boolean

        Archivos = New OpenFileDialog

        Archivos.Title = "Seleccione el Archivo de origen...."
        Archivos.Filter = "Todos los Archivos de Microsoft Excel(*.xls)|*.xls|(*.xlsx)|*.xlsx"

        If Archivos.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.directorio = Archivos.FileName
            Archivos.Dispose()
            MDI.Refresh()
            Return True
        Else
            Archivos.Dispose()
            Return False
        End If

    End Function

    ''' <summary>
    ''' Opens the workbook in a hidden Excel instance and adds each sheet name to FlatComboBox1 in
    ''' workbook order. The caller clears the list first.
    ''' </summary>
    Private Sub Leerotro(ByVal PathLibro As String)
        Me.Refresh()
        Dim objExcel, wSheet, wb As Object
        Dim hoja As Integer
        ' Any failure, such as Excel not being installed or the file not opening, jumps to
        ' ErrHandler, which shows the error and tries to close Excel.
        On Error GoTo ErrHandler
        objExcel = CreateObject("Excel.Application")

        With objExcel
            ' Turns off Excel prompts so Open and Quit do not stop for user input.
            .DisplayAlerts = False
            .Workbooks.Open(PathLibro)  'para windows 2000
            ' Excel sheet indexes start at 1, so the loop runs from 1 to Count inclusive.
            For hoja = 1 To .Worksheets.Count
                wSheet = .Sheets(hoja)
                wSheet.Select()

                FlatComboBox1.Items.Add(wSheet.Name)
                MDI.Refresh()
            Next
            .Quit()
            wSheet = Nothing
        End With

        objExcel = Nothing
        ' For a workbook with sheets "Ventas" and "Resumen", the list becomes Ventas, Resumen and
        ' the first one, Ventas, is preselected.
        FlatComboBox1.SelectedIndex = 0
        Exit Sub

ErrHandler:
        MsgBox(Err.Description)
        ' Errors during cleanup are ignored, so a failed Quit cannot raise a second error box.
        On Error Resume Next
        objExcel.Quit()
        wSheet = Nothing
        objExcel = Nothing
    End Sub

    ''' <summary>
    ''' Works the same way as Leerotro, but first checks with Dir that the file exists and shows a
    ''' critical message if it does not.
    ''' </summary>
    Private Sub LeerotroOriginal(ByVal PathLibro As String)
        Dim objExcel, wSheet, wb As Object
        Dim hoja As Integer
        If Len(Dir(PathLibro)) = 0 Then
            MsgBox("El archivo xls que especificó no existe. Verifique la ruta", MsgBoxStyle.Critical)
            Exit Sub
        End If

        objExcel = CreateObject("Excel.Application")

        With objExcel
            .DisplayAlerts = False
            Me.Refresh()
            .Workbooks.Open(PathLibro)  'para windows 2000

            For hoja = 1 To .Worksheets.Count
                wSheet = .Sheets(hoja)
                wSheet.Select()

                FlatComboBox1.Items.Add(wSheet.Name)
                MDI.Refresh()
            Next
            .Quit()
            wSheet = Nothing
        End With

        objExcel = Nothing
        FlatComboBox1.SelectedIndex = 0
        Exit Sub

ErrHandler:
        MsgBox(Err.Description)
        On Error Resume Next
        objExcel.Quit()
        wSheet = Nothing
        objExcel = Nothing
    End Sub

    ''' <summary>
    ''' Uses the path and sheet copied from the controls on the UI thread before it started.
    ''' </summary>
    Private Sub LeerArchivoT()
        LeerArchivo(libroImportar, hojaImportar, "")
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It reads the sheet through Importar and appends one
    ''' dtExtractoCuenta row for each sheet row whose first column is not blank.
    ''' </summary>
    Private Sub LeerArchivo(ByVal libro As String, ByVal hoja As String, ByVal rango As String)

        Dim n As Integer = 0
        Dim i As Integer = 0
        Dim dt As New DataTable
        Dim Contador As Long = 0
        Contador = funcion.Maximo("CODOPERACION", "ADELANTOS") + 1

        dt.Clear()

        ' The returned table must have at least eight columns; a shorter row makes Item raise, and
        ' the Catch below reports the exception text.
        dt = SentImportarExtracto.Importar(libro, hoja, rango)
        Try
            If dt.Rows.Count > 0 Then
                For n = 0 To dt.Rows.Count - 1

                    ' Each of the eight cells becomes a string, and DBNull becomes an empty
                    ' string, so that MakeDataSetImportarExtracto always receives text.
                    If IsDBNull(dt.Rows(n).Item(0)) Then
                        uno = ""
                    Else
                        uno = CStr(dt.Rows(n).Item(0))
                    End If

                    If IsDBNull(dt.Rows(n).Item(1)) Then
                        dos = ""
                    Else
                        dos = CStr(dt.Rows(n).Item(1))
                    End If

                    If IsDBNull(dt.Rows(n).Item(2)) Then
                        tres = ""
                    Else

                        tres = CStr(dt.Rows(n).Item(2))

                    End If
                    If IsDBNull(dt.Rows(n).Item(3)) Then
                        cuatro = ""
                    Else

                        cuatro = CStr(dt.Rows(n).Item(3))

                    End If
                    If IsDBNull(dt.Rows(n).Item(4)) Then
                        cinco = ""
                    Else

                        cinco = CStr(dt.Rows(n).Item(4))

                    End If

                    If IsDBNull(dt.Rows(n).Item(5)) Then
                        seis = ""
                    Else
                        seis = CStr(dt.Rows(n).Item(5))

                    End If

                    If IsDBNull(dt.Rows(n).Item(6)) Then
                        siete = ""
                    Else
                        siete = CStr(dt.Rows(n).Item(6))

                    End If

                    If IsDBNull(dt.Rows(n).Item(7)) Then
                        ocho = ""
                    Else
                        ocho = CStr(dt.Rows(n).Item(7))

                    End If

                    ' A row whose first cell is empty or only spaces is skipped, so blank lines in
                    ' the sheet add nothing.
                    If uno.Trim <> "" Then


                        MakeDataSetImportarExtracto()
                    End If

                Next

            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Shows a self-hiding popup. The text "0" means that nothing is shown.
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
    ''' Sets up the table's schema. Lin is the only numeric column; all the others, adelanto
    ''' included, hold the sheet text as is.
    ''' </summary>
    Sub MakeTableImportarExtracto()
        dtExtractoCuenta = New DataTable("dtExtractoCuenta")
        Dim Column0, colimporte, column1, Column2, Column3, Column4, Column5, column6, column7, column8 As DataColumn
        Column0 = New DataColumn("Lin", GetType(System.Int64))
        column1 = New DataColumn("Codoperacion", GetType(System.String))
        Column2 = New DataColumn("agecod", GetType(System.String))
        Column3 = New DataColumn("cedula", GetType(System.String))
        column7 = New DataColumn("interb", GetType(System.String))
        Column4 = New DataColumn("zona", GetType(System.String))
        Column5 = New DataColumn("deszona", GetType(System.String))
        column6 = New DataColumn("agente", GetType(System.String))
        colimporte = New DataColumn("adelanto", GetType(System.String))
        column8 = New DataColumn("fechaAdelanto", GetType(System.String))

        dtExtractoCuenta.Columns.Add(Column0)
        dtExtractoCuenta.Columns.Add(column1)
        dtExtractoCuenta.Columns.Add(Column2)
        dtExtractoCuenta.Columns.Add(Column3)
        dtExtractoCuenta.Columns.Add(column7)
        dtExtractoCuenta.Columns.Add(Column4)
        dtExtractoCuenta.Columns.Add(Column5)
        dtExtractoCuenta.Columns.Add(column6)
        dtExtractoCuenta.Columns.Add(colimporte)
        dtExtractoCuenta.Columns.Add(column8)
    End Sub

    ''' <summary>
    ''' Appends one row built from the fields uno to ocho. Lin numbers the rows from 1.
    ''' </summary>
    Sub MakeDataSetImportarExtracto()
        Dim Row As DataRow
        ' With 3 rows already in the table, total is 4. The new row gets Lin 4 and sits at index
        ' 3, which is total - 1.
        Dim total As Integer = dtExtractoCuenta.Rows.Count + 1

        Row = dtExtractoCuenta.NewRow()

        Row("Lin") = total

        dtExtractoCuenta.Rows.Add(Row)
        Try
            ' Sheet column order differs from table column order: cells 1 to 8 go to zona,
            ' deszona, agecod, agente, cedula, interb, adelanto and fechaAdelanto.
            dtExtractoCuenta.Rows(total - 1)("zona") = Me.uno
            dtExtractoCuenta.Rows(total - 1)("deszona") = Me.dos
            dtExtractoCuenta.Rows(total - 1)("agecod") = Me.tres
            dtExtractoCuenta.Rows(total - 1)("agente") = Me.cuatro
            dtExtractoCuenta.Rows(total - 1)("cedula") = Me.cinco
            dtExtractoCuenta.Rows(total - 1)("interb") = Me.seis
            dtExtractoCuenta.Rows(total - 1)("adelanto") = Me.siete
            dtExtractoCuenta.Rows(total - 1)("fechaAdelanto") = Me.ocho

        Catch ex As Exception
            MessageBox.Show(ex.Message, "MakeDataSetImportarExtracto")
        End Try

    End Sub

    ''' <summary>
    ''' AsignarEventos runs before ConfiguracionesPlanilla, so the window state and colors from the
    ''' file are applied to a form whose handlers are already set.
    ''' </summary>
    Private Sub PlanillaOrdenTrabajo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        ConfiguracionesPlanilla()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter (13) moves focus to the sheet list. A null character (0) is marked as handled, so
        ' it is discarded.
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            FlatComboBox1.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub FlatComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FlatComboBox1.KeyPress
        ' Enter moves focus on to the accept button, following the path, sheet, accept order.
        Dim keyascii As Short = Asc(e.KeyChar)
        If keyascii = 13 Then
            cmdAceptar.Focus()
        End If
        If keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The same path with its sheets already listed is not read again.
        If TextBox1.Text = Me.directorio AndAlso FlatComboBox1.Items.Count > 0 Then
            Me.FlatComboBox1.Focus()
            Exit Sub
        End If
        ' A typed path replaces the stored one, and the sheet list is rebuilt from that workbook.
        Me.directorio = TextBox1.Text
        If directorio <> "" Then
            FlatComboBox1.Items.Clear()
            LeerOtroT()
            Me.Refresh()
        End If
        Me.FlatComboBox1.Focus()
    End Sub
    ''' <summary>
    ''' Nothing is imported unless the user answers Yes and both the path and the sheet name are
    ''' filled in.
    ''' </summary>
    Private Sub cmdAceptar_Click(sender As Object, e As System.EventArgs) Handles cmdAceptar.Click
        Dim result As MsgBoxResult
        result = MsgBox("Desea realizar el proceso?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Adelantos por Comisiones")
        If result = MsgBoxResult.Yes Then
            If TextBox1.Text = "" Then
                Mensaje("Ingrese la Ubicación del Archivo", Nothing)
                Me.TextBox1.Focus()
                Exit Sub
            End If

            If FlatComboBox1.Text = "" Then
                Mensaje("Ingrese el nombre de la Hoja de la Planilla", Nothing)
                Me.FlatComboBox1.Focus()
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            libroImportar = TextBox1.Text
            hojaImportar = FlatComboBox1.Text
            ' LeerArchivoT takes no parameters, so it reads libroImportar and hojaImportar, which
            ' were set just above.
            Dim procesaArchivo As New System.Threading.Thread(AddressOf LeerArchivoT)
            procesaArchivo.Start()
            ' Join blocks until the import ends, so the rows are complete before the form closes.
            procesaArchivo.Join()
            Me.Cursor = Cursors.Default
            TextBox1.Text = ""
            FlatComboBox1.Items.Clear()
            ' Setting DialogResult to OK tells the caller that the import ran; the rows stay in
            ' dtExtractoCuenta after Close.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' Answering No only clears the inputs; the form stays open.
            TextBox1.Text = ""
            FlatComboBox1.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Cancelling only clears the path and sheet name. The form stays open and dtExtractoCuenta is
    ''' not changed.
    ''' </summary>
    Private Sub cmdCancelar_Click(sender As Object, e As System.EventArgs) Handles cmdCancelar.Click
        Dim result As MsgBoxResult
        result = MsgBox("Desea Cancelar el  proceso?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Adelantos por Comisiones")
        If result = MsgBoxResult.Yes Then
            TextBox1.Text = ""
            FlatComboBox1.Text = ""
        End If
    End Sub
End Class
