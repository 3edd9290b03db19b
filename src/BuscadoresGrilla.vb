' Implements a pop-up search window that queries a table as the user types and returns the chosen
' row to the caller. The caller sets the public opCampo, sentencia_where, group_by, having and
' PrimerasPalabras fields before showing the form. Each text change or change of search option
' runs CargarGrillaRegistros, which builds a LIKE filter on the chosen column and reloads the grid
' through funcion.CargarBuscadorGrilla. Keyboard and mouse handlers copy the current row into
' Codigo, NumCodigo, Descripcion and the Campo keys, which ResultadoBusqueda hands back. The
' search mode and gradient colours are read from ElriVo.xml when the form is built and written
' back when it closes.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports Funcion
Imports System.ComponentModel

Public Class BuscadoresGrilla

    ''' <summary>
    ''' Result set of the last query, replaced on each reload; the key and mouse handlers read its
    ''' row count for wrap-around and for the "n de total" label.
    ''' </summary>
    Private dtResultado As DataTable
    Dim ds As New DataSet
    ''' <summary>
    ''' WHERE text rebuilt from scratch by every CargarGrillaRegistros call.
    ''' </summary>
    Dim Filtro As String
    ''' <summary>
    ''' Decides the DialogResult set in BuscadoresGrilla_Closing: OK when True, Cancel otherwise.
    ''' </summary>
    Dim encontrado As Boolean
    ''' <summary>
    ''' Values of the current grid row, copied by the Enter, cell-change and mouse handlers and
    ''' returned through ResultadoBusqueda.
    ''' </summary>
    Dim Codigo As String
    Dim NumCodigo As String
    Dim Descripcion As String

    ''' <summary>
    ''' Values of the optional columns for the current row; each is copied only when its opCampo is
    ''' set, so an unset one keeps any earlier value.
    ''' </summary>
    Dim Campo1_clave, Campo2_clave, Campo3_clave, Campo4_clave As String

    Dim condicion As Boolean = False 'Paso positivo para que cuando mueve la primer celda de la grilla no formatee el texto
    Public Titulo_Buscador As String = "" 'Para cambiar el titulo de la ventana de busquedas inmediatas
    Public opCampo1 As String = "" 'valor que como broche limitador de columnas de consulta
    Public opCampo2 As String = ""
    Public opCampo3 As String = ""
    Public opCampo4 As String = ""
    Public opCampo1Text As String = ""
    Public opCampo2Text As String = ""
    Public opCampo3Text As String = ""
    Public opCampo4Text As String = ""
    Public PrimerasPalabras As String = "" 'Letras ya cargadas de la ventana que lo llama para su resultado
    Private PrimeraLetra As String = ""
    Public sentencia_where As String = "" ' Sentencia que se usarad en el where de la consulta
    Public group_by As String = ""
    Public having As String = ""

    Dim Color1, Color2 As String

    ''' <summary>
    ''' Row count right after the last load; TxtBuscar_KeyPress compares it with dtResultado's count
    ''' before keeping condicion set.
    ''' </summary>
    Dim RegistroTotalCargado As Long

    Dim EsFecha As Boolean

    ''' <summary>
    ''' Saved search mode from ElriVo.xml, applied in BuscadoresGrilla_Load after the
    ''' PrimerasPalabras prefix, so the saved mode is checked last.
    ''' </summary>
    Dim selectCodigo As Boolean
    Dim selectDescripcion As Boolean

    Public Sub New()
        MyBase.New()
        '
        'This call is required by the Windows Form Designer.
        '
        InitializeComponent()

        Configuraciones()
    End Sub

#Region "Metodos para el fondo degrade"
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        ' Color names are stored so that Configuraciones can rebuild the colours with
        ' ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient between the two picker colours; any drawing
    ''' error is swallowed and the brush is always disposed.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, Me.TopLeftColor.Color, _
            Me.BottomRightColor.Color, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not (brush Is Nothing) Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the "add" entries under configuration/Usuario in ElriVo.xml next to the assembly.
    ''' Load throws if the file is absent, which stops the form from being built.
    ''' </summary>
    Public Sub Configuraciones()
        Dim codigoEnsamblado As Assembly = Assembly.GetExecutingAssembly

        Dim archivoConfig As FileInfo = New FileInfo(Path.GetDirectoryName(codigoEnsamblado.Location) & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(archivoConfig.FullName)

        ' Each "add" child of configuration/Usuario is matched by its key attribute; keys other
        ' than these three are ignored.
        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    ' "2" selects code mode and "1" selects description mode, the same values
                    ' written back in BuscadoresGrilla_Closing.
                    If nodo.Attributes.GetNamedItem("value").Value = "2" Then
                        selectCodigo = True
                    End If
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        selectDescripcion = True
                    End If

                End If

                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then
                    Me.TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' The XML file is loaded, updated and saved on every close, whether the search was accepted or
    ''' cancelled.
    ''' </summary>
    Private Sub BuscadoresGrilla_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If encontrado = True Then
            DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If


        Dim codigoEnsamblado As Assembly = Assembly.GetExecutingAssembly

        Dim archivoConfig As FileInfo = New FileInfo(Path.GetDirectoryName(codigoEnsamblado.Location) & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(archivoConfig.FullName)

        For Each nodo As XmlNode In doc.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    ' Any option other than description is saved as "2", so closing with a Campo
                    ' option checked reopens the form in code mode.
                    If opDescripcion.Checked Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "2"
                    End If
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then
                    ' The current picker colours are written by name.
                    nodo.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If
            End If
        Next

        doc.Save(archivoConfig.FullName)
    End Sub

    Private Sub BuscadoresGrilla_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape at form level cancels the search; TxtBuscar_KeyPress handles the same key while
        ' the text box has focus.
        If e.KeyCode = Keys.Escape Then
            encontrado = False
            Me.Close()
        End If
    End Sub

    Private Sub BuscadoresGrilla_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Se hace para crear los elementos del degrade y no se vea obsoleta
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Empties the row counter label and unbinds the grid before the first query.
    ''' </summary>
    Private Sub Limpiar()
        Label2.Text = ""
        dgResultado.DataSource = Nothing
    End Sub

    Private Sub Texto()
        ' A fresh empty table named like the style's MappingName, so the row-count checks in the
        ' key handlers see zero rows until the first load.
        dtResultado = New DataTable("dtResultado")
        opCodigo.Text = "&Codigo"
        opDescripcion.Text = "&Descripción"

        If Titulo_Buscador = String.Empty Then
            Me.Text = NombretablaBus
            dgResultado.CaptionText = NombretablaBus
        Else
            Me.Text = Titulo_Buscador
            dgResultado.CaptionText = Titulo_Buscador
        End If

        ' An optional column's radio button is shown only when its column name is set; the label
        ' uses opCampoText or, failing that, the column name, in proper case: "precio venta"
        ' becomes "Precio Venta".
        If Not opCampo1.Trim = "" Then
            If Not opCampo1Text.Trim = "" Then
                optCampo1.Text = StrConv(opCampo1Text, VbStrConv.ProperCase)
            Else
                optCampo1.Text = StrConv(opCampo1.Trim, VbStrConv.ProperCase)
            End If
            optCampo1.Visible = True
        End If
        If Not opCampo2.Trim = "" Then
            If Not opCampo2Text.Trim = "" Then
                optCampo2.Text = StrConv(opCampo2Text, VbStrConv.ProperCase)
            Else
                optCampo2.Text = StrConv(opCampo2.Trim, VbStrConv.ProperCase)
            End If
            optCampo2.Visible = True
        End If
        If Not opCampo3.Trim = "" Then
            If Not opCampo3Text.Trim = "" Then
                optCampo3.Text = StrConv(opCampo3Text, VbStrConv.ProperCase)
            Else
                optCampo3.Text = StrConv(opCampo3.Trim, VbStrConv.ProperCase)
            End If
            optCampo3.Visible = True
        End If
        If Not opCampo4.Trim = "" Then
            If Not opCampo4Text.Trim = "" Then
                optCampo4.Text = StrConv(opCampo4Text, VbStrConv.ProperCase)
            Else
                optCampo4.Text = StrConv(opCampo4.Trim, VbStrConv.ProperCase)
            End If
            optCampo4.Visible = True
        End If

    End Sub

    Private Sub BuscadoresGrilla_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        Texto()
        'Entra a hacer consultas si selecciono una caracter antes que se abriera esta ventana.
        If PrimerasPalabras <> "" Then
            ' PrimerasPalabras is read as a mode letter, one separator character, then the text:
            ' "D perez" checks description and puts "perez" in the box; the text change starts
            ' Timer1, which runs the query.
            PrimeraLetra = PrimerasPalabras.Trim.Chars(0)
            If PrimeraLetra.Trim.ToUpper = "D" Then
                opDescripcion.Checked = True
                TxtBuscar.Text = PrimerasPalabras.Substring(2)
            ElseIf PrimeraLetra.Trim.ToUpper = "C" Then
                opCodigo.Checked = True
                TxtBuscar.Text = PrimerasPalabras.Substring(2)
            End If
        End If

        ' Checking a radio button raises CheckedChanged, which reloads the grid at once.
        If selectCodigo Then
            opCodigo.Checked = True
        ElseIf selectDescripcion Then
            opDescripcion.Checked = True
        End If
    End Sub

    Private Sub TxtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBuscar.TextChanged
        ' The query runs on the next Timer1 tick rather than on each keystroke; Timer1_Tick stops
        ' the timer after loading.
        Timer1.Start()
    End Sub

    Private Sub TxtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBuscar.KeyPress
        Dim KeyCode As Short
        KeyCode = Asc(e.KeyChar)
        ' condicion stays True only for Backspace or Delete while the table still has the row
        ' count it loaded with; any other key clears it so row moves no longer overwrite the typed
        ' text.
        If Not (condicion And (KeyCode = Keys.Back Or KeyCode = Keys.Delete) And (dtResultado.Rows.Count = RegistroTotalCargado)) Then condicion = False

        If KeyCode = Keys.Escape Then
            encontrado = False
            Me.Close()
        End If

        ' A key character with code 0 is swallowed.
        If KeyCode = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TxtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBuscar.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Down  'Tecla down
                ' Down and Up wrap around the rows: with 10 rows, Down on row 9 moves to row 0 and
                ' Up on row 0 moves to row 9. The handler marks the key handled so the caret stays
                ' put.
                If dtResultado.Rows.Count > 0 Then
                    dgResultado.UnSelect(dgResultado.CurrentRowIndex)
                    If dgResultado.CurrentRowIndex = dtResultado.Rows.Count - 1 Then
                        dgResultado.CurrentRowIndex = 0
                    Else
                        dgResultado.CurrentRowIndex += 1
                    End If
                    condicion = False
                End If
                e.Handled = True
            ' 38 is the value of Keys.Up.
            Case 38     'Tecla up
                If dtResultado.Rows.Count > 0 Then
                    dgResultado.UnSelect(dgResultado.CurrentRowIndex)
                    If dgResultado.CurrentRowIndex = 0 Then
                        dgResultado.CurrentRowIndex = dtResultado.Rows.Count - 1
                    Else
                        dgResultado.CurrentRowIndex -= 1
                    End If
                    condicion = False
                End If
                e.Handled = True
            Case Else
                'Nada
        End Select
        ' Enter takes the current row when there is one and closes the active form either way;
        ' BuscadoresGrilla_Closing then turns encontrado into OK or Cancel.
        If e.KeyCode = Keys.Enter Then
            If dgResultado.CurrentRowIndex >= 0 Then
                encontrado = True
                ' Grid column indexes follow the style order built in MakeStyle: 0 code, 1 number,
                ' 2 description, 3 to 6 the optional columns.
                Codigo = dgResultado.Item(dgResultado.CurrentRowIndex, 0).ToString.Trim
                NumCodigo = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
                Descripcion = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim

                If Not opCampo1.Trim = "" Then
                    Campo1_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
                End If
                If Not opCampo2.Trim = "" Then
                    Campo2_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
                End If
                If Not opCampo3.Trim = "" Then
                    Campo3_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
                End If
                If Not opCampo4.Trim = "" Then
                    Campo4_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
                End If
                Form.ActiveForm.Close()
            Else
                Form.ActiveForm.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the grid style for the "dtResultado" table; unused optional columns and the internal
    ''' code column get width 0, so they stay hidden but keep their index.
    ''' </summary>
    Private Sub MakeStyle()
        Dim m_TS As New DataGridTableStyle
        m_TS.MappingName = "dtResultado" ' de donde genera el esquema
        m_TS.AlternatingBackColor = Color.SkyBlue
        m_TS.AllowSorting = False
        ' The description column takes the form width left after 90 pixels plus the visible
        ' columns: with only Campo1 set, 90 + 70 + 230 = 390, so an 800-wide form gives it 410.
        Dim newWidth As Integer = 90

        Dim Col1 As New DataGridTextBoxColumn()
        Col1.MappingName = "CODIGO"
        Col1.HeaderText = "Codigo"
        Col1.Width = 0

        Dim Col2 As New DataGridTextBoxColumn()
        Col2.MappingName = "NUMCODIGO"
        Col2.HeaderText = "Codigo"
        Col2.Width = 70
        newWidth = newWidth + 70

        Dim Col3 As New DataGridTextBoxColumn()
        Col3.MappingName = "CAMPO1"
        Col3.HeaderText = opCampo1Text
        If Not opCampo1.Trim = "" Then
            Col3.Width = 230
            newWidth = newWidth + 230
        Else
            Col3.Width = 0
        End If
        Dim Col4 As New DataGridTextBoxColumn()
        Col4.MappingName = "CAMPO2"
        Col4.HeaderText = opCampo2Text
        If Not opCampo2.Trim = "" Then
            Col4.Width = 65
            newWidth = newWidth + 65
        Else
            Col4.Width = 0
        End If
        Dim Col5 As New DataGridTextBoxColumn()
        Col5.MappingName = "CAMPO3"
        Col5.HeaderText = opCampo3Text
        If Not opCampo3.Trim = "" Then
            Col5.Width = 70
            newWidth = newWidth + 70
        Else
            Col5.Width = 0
        End If
        Dim Col6 As New DataGridTextBoxColumn()
        Col6.MappingName = "CAMPO4"
        Col6.HeaderText = opCampo4Text
        If Not opCampo4.Trim = "" Then
            Col6.Width = 150
            newWidth = newWidth + 150
        Else
            Col6.Width = 0
        End If


        Dim ColResto As New DataGridTextBoxColumn()
        ColResto.MappingName = "DESCRIPCION"
        ColResto.HeaderText = "Descripción"
        ColResto.Width = Me.Width - newWidth

        ' DESCRIPCION is added third so the row readers find it at index 2; changing this order
        ' shifts every dgResultado.Item index in the handlers.
        m_TS.GridColumnStyles.Add(Col1)
        m_TS.GridColumnStyles.Add(Col2)
        m_TS.GridColumnStyles.Add(ColResto)
        m_TS.GridColumnStyles.Add(Col3)
        m_TS.GridColumnStyles.Add(Col4)
        m_TS.GridColumnStyles.Add(Col5)
        m_TS.GridColumnStyles.Add(Col6)

        m_TS.SelectionBackColor = Color.YellowGreen

        m_TS.PreferredRowHeight = 20

        ' Any earlier style is cleared first, since the method runs after every reload.
        dgResultado.TableStyles.Clear()
        dgResultado.TableStyles.Add(m_TS)
        dgResultado.AllowSorting = False
        dgResultado.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Binding errors are shown in a message box with the full exception text instead of being
    ''' raised.
    ''' </summary>
    Private Sub Mostrar_datagrid()
        Try
            dgResultado.DataSource = dtResultado
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Highlights the current row and copies its values into the result fields; when condicion is
    ''' set it also writes the value of the checked search column into the box.
    ''' </summary>
    Private Sub dgResultado_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.CurrentCellChanged
        dgResultado.Select(dgResultado.CurrentRowIndex)
        If condicion Then
            If (opCodigo.Checked = True) Then
                TxtBuscar.Text = (dgResultado.Item(dgResultado.CurrentRowIndex, 1)).ToString.Trim
            End If

            If (opDescripcion.Checked) Then
                TxtBuscar.Text = (dgResultado.Item(dgResultado.CurrentRowIndex, 2)).ToString.Trim
            End If

            If optCampo1.Checked Then
                TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
            End If

            If optCampo2.Checked Then
                TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
            End If

            If optCampo3.Checked Then
                TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
            End If

            If optCampo4.Checked Then
                TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
            End If


        End If
        Codigo = dgResultado.Item(dgResultado.CurrentRowIndex, 0).ToString.Trim
        NumCodigo = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
        Descripcion = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim

        If Not opCampo1.Trim = "" Then
            Campo1_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
        End If
        If Not opCampo2.Trim = "" Then
            Campo2_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
        End If
        If Not opCampo3.Trim = "" Then
            Campo3_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
        End If
        If Not opCampo4.Trim = "" Then
            Campo4_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
        End If

        ' Counter is one-based: row 0 of 25 shows "1  de 25".
        Label2.Text = CStr(dgResultado.CurrentRowIndex + 1) & "  de " & dtResultado.Rows.Count
        ' Puts the caret at the end of the trimmed text and returns focus so typing can go on.
        TxtBuscar.SelectionStart = TxtBuscar.Text.Trim.Length
        TxtBuscar.Focus()
    End Sub

    Private Sub dgResultado_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgResultado.MouseUp
        Dim hti As DataGrid.HitTestInfo
        Dim rowi As Integer
        Dim myPoint As Point

        ' A right click changes nothing.
        If e.Button = MouseButtons.Right Then Exit Sub
        myPoint = New Point(e.X, e.Y)
        hti = dgResultado.HitTest(myPoint)
        ' A click on a cell makes that row current and the only selected row.
        If hti.Type = DataGrid.HitTestType.Cell Then
            dgResultado.CurrentCell = New DataGridCell(hti.Row, hti.Column)
            For rowi = 0 To dtResultado.Rows.Count - 1
                dgResultado.UnSelect(rowi)
            Next
            dgResultado.Select(hti.Row)
        End If


        rowi = dgResultado.CurrentRowIndex
        If rowi >= 0 Then
            Codigo = dgResultado.Item(dgResultado.CurrentRowIndex, 0).ToString.Trim
            NumCodigo = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
            Descripcion = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim

            If Not opCampo1.Trim = "" Then
                Campo1_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
            End If
            If Not opCampo2.Trim = "" Then
                Campo2_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
            End If
            If Not opCampo3.Trim = "" Then
                Campo3_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
            End If
            If Not opCampo4.Trim = "" Then
                Campo4_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
            End If
        End If

        ' The search counts as found only when the row's code is not empty.
        If Codigo <> "" Then
            encontrado = True
        Else
            encontrado = False
        End If
        ' Set so later cell changes also copy the row value into the box.
        condicion = True

        ' Writing the checked column's value into the box raises TextChanged, which starts Timer1
        ' and re-runs the query with that value.
        If (opCodigo.Checked = True) Then
            TxtBuscar.Text = NumCodigo
        End If

        If (opDescripcion.Checked) Then
            TxtBuscar.Text = Descripcion
        End If

        If optCampo1.Checked Then
            TxtBuscar.Text = Campo1_clave
        End If

        If optCampo2.Checked Then
            TxtBuscar.Text = Campo2_clave
        End If

        If optCampo3.Checked Then
            TxtBuscar.Text = Campo3_clave
        End If

        If optCampo4.Checked Then
            TxtBuscar.Text = Campo4_clave
        End If

        TxtBuscar.Focus()
    End Sub

    ''' <summary>
    ''' The preceding MouseUp has already captured the row and set encontrado, so closing returns
    ''' that row.
    ''' </summary>
    Private Sub dgResultado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.DoubleClick
        Me.Close()
    End Sub

    Private Sub dgResultado_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.Scroll
        TxtBuscar.Focus()
    End Sub

#End Region
    ''' <summary>
    ''' Does nothing until NumCodigoBus is set. The checked option picks the filtered column and the
    ''' codigoColumnaFija value: 0 code, 1 description, 2 to 5 Campo1 to Campo4.
    ''' </summary>
    Public Sub CargarGrillaRegistros()
        If NumCodigoBus = "" Then Exit Sub
        Filtro = ""
        Dim codigoColumnaFija As Integer
        Dim camposDeBus As String
        If opCodigo.Checked Then
            Filtro += NumCodigoBus
            codigoColumnaFija = 0
        End If

        If opDescripcion.Checked Then
            Filtro += DescripcionBus
            codigoColumnaFija = 1
        End If

        If optCampo1.Checked Then
            Filtro += opCampo1
            codigoColumnaFija = 2
        End If

        If optCampo2.Checked Then
            Filtro += opCampo2
            codigoColumnaFija = 3
        End If

        If optCampo3.Checked Then
            Filtro += opCampo3
            codigoColumnaFija = 4
        End If

        If optCampo4.Checked Then
            Filtro += opCampo4
            codigoColumnaFija = 5
        End If


        ' With a GROUP BY the column may be an aggregate, so MAX and MIN are dropped from it:
        ' "MAX(NOMBRE)" becomes "(NOMBRE)".
        If Not group_by = "" Then Filtro = Filtro.Replace("MAX", "").Replace("MIN", "")

        ' Single quotes are doubled for the SQL literal: with DescripcionBus "NOMBRE" and text
        ' "ab'c" the filter becomes "NOMBRE LIKE '%ab''c%' ".
        Filtro += " LIKE '%" & TxtBuscar.Text.Trim.Replace("'", "''") & "%' "

        If sentencia_where = "" Then
            Filtro += " AND CODEMPRESA = "
        Else
            Filtro += " AND " & sentencia_where
        End If

        ' TOP 500 limits the rows. In SQL Server DISTINCT must come before TOP, so every DISTINCT
        ' is removed from CodigoBus and one is placed ahead of TOP 500.
        If Contiene("DISTINCT", CodigoBus) Then
            camposDeBus = "DISTINCT TOP 500 " & CodigoBus.Replace("DISTINCT", "")
        Else
            camposDeBus = " TOP 500 " & CodigoBus
        End If

        dtResultado = funcion.CargarBuscadorGrilla(NombretablaBus, camposDeBus, NumCodigoBus, DescripcionBus, CStr(EmpCodigo), codigoColumnaFija, Filtro, group_by, having, "", opCampo1, opCampo2, opCampo3, opCampo4)
        ' Stored so TxtBuscar_KeyPress can tell whether the table is still the one just loaded.
        RegistroTotalCargado = dtResultado.Rows.Count
        Mostrar_datagrid()
        ' The style goes on after binding; MakeStyle clears and replaces the grid's styles each
        ' time.
        MakeStyle() 'formato de la grilla
        ' The first row is made current and selected when there are results; with none, the
        ' counter shows "0  de 0".
        If dtResultado.Rows.Count > 0 Then
            dgResultado.CurrentRowIndex = 0
            dgResultado.Select(0)
        End If

        MostrarTotalRegistro()
        dgResultado.Refresh()
        TxtBuscar.Focus()

    End Sub

    Private Sub MostrarTotalRegistro()
        Label2.Text = CStr(dgResultado.CurrentRowIndex + 1) & "  de " & dtResultado.Rows.Count
    End Sub

    ''' <summary>
    ''' One handler for all six options: checking any of them reloads the grid with the new column.
    ''' </summary>
    Private Sub opCodigo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opCodigo.CheckedChanged, optCampo1.CheckedChanged, optCampo2.CheckedChanged, optCampo3.CheckedChanged, optCampo4.CheckedChanged, opDescripcion.CheckedChanged
        CargarGrillaRegistros()
    End Sub

#Region "Propiedades"
    ''' <summary>
    ''' Returns a new parametros built from the values last captured from a grid row; the Campo keys
    ''' are filled only for configured columns and may be Nothing otherwise.
    ''' </summary>
    Public ReadOnly Property ResultadoBusqueda() As parametros
        Get
            Dim parm As New parametros
            parm.CodigoBuscar = Codigo
            parm.NumeroBuscar = NumCodigo
            parm.DescripcionBuscar = Descripcion

            parm.Campo1 = Campo1_clave
            parm.Campo2 = Campo2_clave
            parm.Campo3 = Campo3_clave
            parm.Campo4 = Campo4_clave

            Return parm
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Loads once and stops, so the next load waits for another text change.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        CargarGrillaRegistros()
        Timer1.Stop()
    End Sub

    Private Sub dgResultado_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgResultado.Navigate

    End Sub
End Class
