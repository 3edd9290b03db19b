' Runs a modal lookup dialog over a DataGrid. Text typed in TxtBuscar starts Timer1, whose tick
' calls CargarGrillaRegistros to build a LIKE filter on the column chosen by the option buttons
' and bind the rows returned by Principal.funcion.CargarBuscadorGrilla_Dig to dgResultado. Arrow
' keys, clicks and cell changes copy the current row's columns 0 to 7 into Codigo, NumCodigo,
' Descripcion and Campo1_clave to Campo5_clave, which ResultadoBusqueda hands back as a
' parametros. The encontrado flag decides the DialogResult when the form closes, and the preferred
' search option and gradient colours are read from ElriVo.xml in the constructor and written back
' on closing. Callers set the public fields before the form loads, since Texto, MakeStyle and
' CargarGrillaRegistros read them.
Imports System.Drawing.Drawing2D
Imports System.Xml

Public Class BuscadoresGrilla2

    ''' <summary>
    ''' Current result rows. Texto gives it an empty table before the first load so the key handlers
    ''' can read Rows.Count, and each load replaces it with the loader's table.
    ''' </summary>
    Dim dtResultado As DataTable
    Dim ds As New DataSet
    Dim Filtro As String
    ''' <summary>
    ''' Set true when Enter accepts a row, or when a mouse release leaves a current row with a
    ''' non-empty Codigo. Escape clears it, and the Closing handler turns it into the DialogResult.
    ''' </summary>
    Dim encontrado As Boolean
    Dim Codigo, NumCodigo, Descripcion As String
    ''' <summary>
    ''' Values copied from grid columns 3 to 7 of the current row. The first four are refreshed only
    ''' when the matching opCampo field is set, so otherwise they keep earlier values or stay
    ''' Nothing.
    ''' </summary>
    Dim Campo1_clave, Campo2_clave, Campo3_clave, Campo4_clave, Campo5_clave As String
    ''' <summary>
    ''' Set by a mouse pick so that CurrentCellChanged copies the chosen column into TxtBuscar.
    ''' Arrow keys and most typed characters clear it.
    ''' </summary>
    Dim condicion As Boolean = False
    Public Titulo_Buscador As String = ""
    ''' <summary>
    ''' Field expressions for the extra search columns. A non-blank one shows its option button and
    ''' grid column, and it becomes the left side of the LIKE filter when that option is checked.
    ''' </summary>
    Public opCampo1 As String = ""
    Public opCampo2 As String = ""
    Public opCampo3 As String = ""
    Public opCampo4 As String = ""
    ''' <summary>
    ''' Captions for the extra option buttons and grid column headers. When blank, the option button
    ''' falls back to the field expression in proper case, and the grid header stays blank.
    ''' </summary>
    Public opCampo1Text As String = ""
    Public opCampo2Text As String = ""
    Public opCampo3Text As String = ""
    Public opCampo4Text As String = ""
    ''' <summary>
    ''' Prefix placed before CodigoBus in the query. When empty, CargarGrillaRegistros fills it once
    ''' with a TOP 500 prefix, and that value then persists for later loads.
    ''' </summary>
    Public codigotop As String = ""

    ''' <summary>
    ''' Initial search text whose leading D or C chooses description or code. The search text taken
    ''' from it starts at its third character.
    ''' </summary>
    Public PrimerasPalabras As String = ""
    Dim PrimeraLetra As String = ""
    ''' <summary>
    ''' When set, this replaces the CODEMPRESA condition appended to the filter.
    ''' </summary>
    Public sentencia_where As String = ""
    ''' <summary>
    ''' When non-empty, MAX and MIN are stripped from the filter column, and the value is passed to
    ''' the loader together with having.
    ''' </summary>
    Public group_by As String = ""
    Public having As String = ""

    Private Color1, Color2 As String

    ''' <summary>
    ''' Row count of the last load, compared with the current count in TxtBuscar_KeyPress.
    ''' </summary>
    Private RegistroTotalCargado As Long
    Private EsFecha As Boolean

    ''' <summary>
    ''' Search option preference from ElriVo.xml, applied at the end of Load.
    ''' </summary>
    Private selectCodigo As Boolean
    Private selectDescripcion As Boolean


    ''' <summary>
    ''' Configuraciones must follow InitializeComponent because it assigns colours to TopLeftColor
    ''' and BottomRightColor. XmlDocument.Load throws if ElriVo.xml is missing or malformed, so
    ''' construction fails in that case.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        Me.Configuraciones()

    End Sub

    ''' <summary>
    ''' Color1 and Color2 are set only here, and BuscadoresGrilla2_Closing saves them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        ' Refresh repaints the gradient with the new colours. Color.Name gives a known colour name
        ' or, for a custom colour, its hexadecimal ARGB text, and that text is what
        ' Configuraciones later passes to ColorGuardado.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor to BottomRightColor over the whole client area
    ''' instead of the plain background. Exceptions are swallowed, such as LinearGradientBrush
    ''' rejecting the zero-sized rectangle of a minimized form, and the brush is disposed either
    ''' way.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            brush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. BuscarCodigo 2 preselects code and 1
    ''' preselects description. The colour keys are names passed to ColorGuardado. Other keys are
    ''' ignored.
    ''' </summary>
    Public Sub Configuraciones()
        Dim Config As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim valFile As String = Config.Location
        Dim sPath As String = valFile
        sPath = System.IO.Path.GetDirectoryName(valFile)
        Dim myFile As New System.IO.FileInfo(sPath & "\ElriVo.xml")

        Dim myXmlDocument As XmlDocument
        Dim myNode As XmlNode

        myXmlDocument = New XmlDocument()
        ' With no resolver, external DTDs and entities referenced by the file are not fetched
        ' while loading.
        myXmlDocument.XmlResolver = Nothing
        ' Load and parse the XML file
        myXmlDocument.Load(myFile.FullName)
        ' Walks the children of configuration/Usuario. Only add elements are read, and each needs
        ' a key attribute. A BuscarCodigo value other than 1 or 2 leaves both preferences false.
        For Each myNode In myXmlDocument.Item("configuration").Item("Usuario")
            If myNode.Name = "add" Then
                If myNode.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    If myNode.Attributes.GetNamedItem("value").Value = "2" Then selectCodigo = True
                    If myNode.Attributes.GetNamedItem("value").Value = "1" Then selectDescripcion = True
                End If
                If myNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then _
                TopLeftColor.Color = ColorGuardado(myNode.Attributes.GetNamedItem("value").Value.ToString)
                If myNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then _
                BottomRightColor.Color = ColorGuardado(myNode.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next

    End Sub


    ''' <summary>
    ''' DialogResult comes only from encontrado, whichever way the form was closed. The search
    ''' option and colours are then written back to ElriVo.xml.
    ''' </summary>
    Private Sub BuscadoresGrilla2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If encontrado Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If

        Dim Config As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim valFile As String = Config.Location
        Dim sPath As String = valFile
        sPath = System.IO.Path.GetDirectoryName(valFile)
        Dim myFile As New System.IO.FileInfo(sPath & "\ElriVo.xml")
        Dim myXmlDocument As XmlDocument
        Dim myNode As XmlNode
        myXmlDocument = New XmlDocument()
        myXmlDocument.XmlResolver = Nothing
        ' Load and parse the XML file
        myXmlDocument.Load(myFile.FullName)
        For Each myNode In myXmlDocument.Item("configuration").Item("Usuario")
            If myNode.Name = "add" Then
                If myNode.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    ' Any option other than description, including the extra field options, is
                    ' saved as 2, so the code option is preselected next time.
                    If opDescripcion.Checked Then myNode.Attributes.GetNamedItem("value").Value = "1" Else : myNode.Attributes.GetNamedItem("value").Value = "2"
                End If
                If myNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then _
                myNode.Attributes.GetNamedItem("value").Value = Color1
                If myNode.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then _
                myNode.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        ' ElriVo.xml is rewritten in place on every close, including closes by Escape.
        myXmlDocument.Save(myFile.FullName)
    End Sub
    Private Sub BuscadoresGrilla2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            encontrado = False
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The gradient depends on the client size, so a resize forces a full repaint.
    ''' </summary>
    Private Sub BuscadoresGrilla2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Clears the position label and unbinds the grid before Load sets up captions and the first
    ''' search.
    ''' </summary>
    Private Sub Limpiar()

        Label2.Text = ""

        dgResultado.DataSource = Nothing

    End Sub
    ''' <summary>
    ''' Sets captions and shows only the extra option buttons whose opCampo field is non-blank. For
    ''' example, opCampo2 'LISTA PRECIO' with a blank opCampo2Text gives a visible button labelled
    ''' 'Lista Precio'.
    ''' </summary>
    Private Sub Texto()

        ' Named dtResultado to match the MappingName that MakeStyle uses, since a table style
        ' applies only to a bound table with that TableName.
        dtResultado = New DataTable("dtResultado")

        opCodigo.Text = "&Codigo"
        opDescripcion.Text = "&Descripción"

        ' Without Titulo_Buscador, the form and grid caption use NombretablaBus.
        If Titulo_Buscador = String.Empty Then
            Text = NombretablaBus
            dgResultado.CaptionText = NombretablaBus

        Else
            Text = Titulo_Buscador
            dgResultado.CaptionText = Titulo_Buscador
        End If

        If opCampo1.Trim <> "" Then
            If opCampo1Text.Trim <> "" Then
                optCampo1.Text = StrConv(opCampo1Text, VbStrConv.ProperCase)
            Else
                optCampo1.Text = StrConv(opCampo1.Trim, VbStrConv.ProperCase)
            End If
            optCampo1.Visible = True
        End If

        If opCampo2.Trim <> "" Then
            If opCampo2Text.Trim <> "" Then
                optCampo2.Text = StrConv(opCampo2Text, VbStrConv.ProperCase)
            Else
                optCampo2.Text = StrConv(opCampo2.Trim, VbStrConv.ProperCase)
            End If
            optCampo2.Visible = True
        End If

        If opCampo3.Trim <> "" Then
            If opCampo3Text.Trim <> "" Then
                optCampo3.Text = StrConv(opCampo3Text, VbStrConv.ProperCase)
            Else
                optCampo3.Text = StrConv(opCampo3.Trim, VbStrConv.ProperCase)
            End If
            optCampo3.Visible = True
        End If

        If opCampo4.Trim <> "" Then
            If opCampo4Text.Trim <> "" Then
                optCampo4.Text = StrConv(opCampo4Text, VbStrConv.ProperCase)
            Else
                optCampo4.Text = StrConv(opCampo4.Trim, VbStrConv.ProperCase)
            End If
            optCampo4.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Limpiar and Texto run first. Setting Checked or TxtBuscar.Text below fires the handlers that
    ''' load the grid, so the initial search starts from here.
    ''' </summary>
    Private Sub BuscadoresGrilla2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Limpiar()
        Me.Texto() 'Pasar los nombres correctos. 
        'Comprobar si se definió PrimerasPalabras y en caso de ser así, dar a la variable el contenido completo.
        If PrimerasPalabras <> "" Then
            'Obtener solo la primera letra
            PrimeraLetra = PrimerasPalabras.Trim()(0)
            'Comprobar si es D, C o alguna otra campo.
            If PrimeraLetra.Trim.ToUpper = "D" Then
                ' Setting Checked fires the shared CheckedChanged handler only when the state
                ' changes, loading with the current text, and the text assignment after it starts
                ' Timer1 for another load. For example, 'D mesa' checks description and searches
                ' for 'mesa'. The string needs at least two characters, since Substring(2) is
                ' taken from the untrimmed value.
                opDescripcion.Checked = True
                TxtBuscar.Text = PrimerasPalabras.Substring(2)
            ElseIf PrimeraLetra.Trim.ToUpper = "C" Then
                opCodigo.Checked = True
                TxtBuscar.Text = PrimerasPalabras.Substring(2)
            End If
        End If

        ' The saved preference is applied last, so it overrides the option chosen by a D or C
        ' prefix.
        If selectCodigo Then opCodigo.Checked = True Else If selectDescripcion Then opDescripcion.Checked = True

    End Sub

    ''' <summary>
    ''' The load does not run on each keystroke; the tick handler performs it and stops the timer.
    ''' Text set from the grid by mouse picks also arrives here, so the grid reloads with the picked
    ''' value.
    ''' </summary>
    Private Sub TxtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBuscar.TextChanged


        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Asc gives the character code of the typed key.
    ''' </summary>
    Private Sub TxtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBuscar.KeyPress
        Dim num As Short = Microsoft.VisualBasic.Asc(e.KeyChar)

        ' condicion survives only when it was already set, the key is code 8 (backspace) or 46,
        ' and the table still holds as many rows as the last load. Any other key clears it, so
        ' CurrentCellChanged stops overwriting the typed text.
        If Not (condicion = True And (num = 8 Or num = 46) And dtResultado.Rows.Count = RegistroTotalCargado) Then
            condicion = False
        End If
        ' Code 27 is Escape, which closes without a selection, as the form's KeyDown does.
        If num = 27 Then
            encontrado = False
            Me.Close()
        End If
        ' Character code 0 is swallowed so it never reaches the text box.
        If num = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down move the grid selection while focus stays in TxtBuscar, wrapping at both ends.
    ''' Enter accepts the current row.
    ''' </summary>
    Private Sub TxtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBuscar.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                If dtResultado.Rows.Count > 0 Then
                    dgResultado.UnSelect(dgResultado.CurrentRowIndex)
                    ' Down from the last row wraps to the first. For example, with 5 rows index 4
                    ' goes to 0, and Up from index 0 goes to 4.
                    If dgResultado.CurrentRowIndex = dtResultado.Rows.Count - 1 Then
                        dgResultado.CurrentRowIndex = 0
                    Else
                        dgResultado.CurrentRowIndex += 1
                    End If
                    ' Cleared so the row change does not replace the typed search text.
                    condicion = False
                End If
                ' Handled keeps the text box from also treating the arrow as caret movement.
                e.Handled = True
            Case Keys.Up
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

        End Select

        ' With a current row, its columns are copied and encontrado is set before closing. With
        ' none, the form closes and encontrado keeps its previous value.
        If e.KeyCode = Keys.Enter Then
            If dgResultado.CurrentRowIndex >= 0 Then
                encontrado = True
                Codigo = dgResultado.Item(dgResultado.CurrentRowIndex, 0).ToString.Trim
                NumCodigo = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
                Descripcion = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim
                If opCampo1.Trim <> "" Then
                    Campo1_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
                End If
                If opCampo2.Trim <> "" Then
                    Campo2_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
                End If
                If opCampo3.Trim <> "" Then
                    Campo3_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
                End If
                If opCampo4.Trim <> "" Then
                    Campo4_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
                End If
                Campo5_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 7).ToString.Trim

                Form.ActiveForm.Close()
            Else
                Form.ActiveForm.Close()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the grid's table style after each load. CODIGO and CAMPO5 always have width 0, and
    ''' each extra field column is shown only when its opCampo field is set. newWidth sums the fixed
    ''' 90 and the width of each visible column.
    ''' </summary>
    Private Sub MakeStyle()
        'ESTILOS DE GRILLA
        Dim TS As New DataGridTableStyle
        Dim ColResto As New DataGridTextBoxColumn
        Dim newWidth As Integer

        TS.MappingName = "dtResultado"
        TS.AlternatingBackColor = Color.SkyBlue
        TS.AllowSorting = False
        newWidth = 90

        Dim CODIGO As New DataGridTextBoxColumn
        CODIGO.MappingName = "CODIGO"
        CODIGO.HeaderText = "Codigo"
        CODIGO.Width = 0

        Dim NUMCODIGO As New DataGridTextBoxColumn
        NUMCODIGO.MappingName = "NUMCODIGO"
        NUMCODIGO.HeaderText = "Codigo"
        NUMCODIGO.Width = 70
        newWidth += 70

        Dim CAMPO1 As New DataGridTextBoxColumn
        CAMPO1.MappingName = "CAMPO1"
        CAMPO1.HeaderText = opCampo1Text

        If opCampo1.Trim <> "" Then
            CAMPO1.Width = 70
            newWidth += 70
        Else
            CAMPO1.Width = 0
        End If

        Dim CAMPO2 As New DataGridTextBoxColumn
        CAMPO2.MappingName = "CAMPO2"
        CAMPO2.HeaderText = opCampo2Text

        If opCampo2.Trim <> "" Then
            CAMPO2.Width = 65
            newWidth += 65
        Else
            CAMPO2.Width = 0
        End If


        Dim CAMPO3 As New DataGridTextBoxColumn
        CAMPO3.MappingName = "CAMPO3"
        CAMPO3.HeaderText = opCampo3Text

        If opCampo3.Trim <> "" Then
            CAMPO3.Width = 70
            newWidth += 70
        Else
            CAMPO3.Width = 0
        End If


        Dim CAMPO4 As New DataGridTextBoxColumn
        CAMPO4.MappingName = "CAMPO4"
        CAMPO4.HeaderText = opCampo4Text

        If opCampo4.Trim <> "" Then
            CAMPO4.Width = 120
            newWidth += 120
        Else
            CAMPO4.Width = 0
        End If

        Dim CAMPO5 As New DataGridTextBoxColumn
        CAMPO5.MappingName = "CAMPO5"
        CAMPO5.HeaderText = ""

        CAMPO5.Width = 0

        ColResto.MappingName = "DESCRIPCION"
        ColResto.HeaderText = "Descripción"
        ' The description takes the width left after the other visible columns. For example, with
        ' only Campo1 shown, newWidth is 90 + 70 + 70 = 230, so a form Width of 700 gives 700 - 230 -
        ' 5 = 465.
        ColResto.Width = Me.Width - newWidth - 5

        ' Styles are added in this order so that grid columns 0 to 7 are CODIGO, NUMCODIGO,
        ' DESCRIPCION and CAMPO1 to CAMPO5, the indexes that every row-copying handler reads.
        TS.GridColumnStyles.Add(CODIGO)
        TS.GridColumnStyles.Add(NUMCODIGO)
        TS.GridColumnStyles.Add(ColResto)
        TS.GridColumnStyles.Add(CAMPO1)
        TS.GridColumnStyles.Add(CAMPO2)
        TS.GridColumnStyles.Add(CAMPO3)
        TS.GridColumnStyles.Add(CAMPO4)
        TS.GridColumnStyles.Add(CAMPO5)

        TS.SelectionBackColor = Color.YellowGreen
        TS.PreferredRowHeight = 20

        ' Clearing first is needed on each reload, because adding a second style with the same
        ' MappingName would be rejected.
        dgResultado.TableStyles.Clear()
        dgResultado.TableStyles.Add(TS)

        dgResultado.AllowSorting = False
        dgResultado.ReadOnly = True

    End Sub


    ''' <summary>
    ''' Binds dtResultado to the grid. A binding failure is shown in a message box with the full
    ''' exception text rather than passed on.
    ''' </summary>
    Private Sub Mostrar_datagrid()
        Try

            dgResultado.DataSource = dtResultado

        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Runs whenever the current cell moves, whether from code or from the user. It highlights the
    ''' current row, mirrors the checked option's column into TxtBuscar only while condicion is set,
    ''' and always refreshes the result fields and the position label.
    ''' </summary>
    Private Sub dgResultado_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.CurrentCellChanged
        dgResultado.Select(dgResultado.CurrentRowIndex)
        ' Column indexes follow the option: 1 for code, 2 for description, and 3 to 6 for the
        ' extra fields.
        If condicion = True Then
            If opCodigo.Checked = True Then
                TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
            End If
            If opDescripcion.Checked = True Then
                TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim
            End If
            If optCampo1.Checked = True Then
                TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
            End If
            If optCampo2.Checked = True Then
                TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
            End If
            If optCampo3.Checked = True Then
                TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
            End If
            If optCampo4.Checked = True Then
                TxtBuscar.Text = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
            End If
        End If
        Codigo = dgResultado.Item(dgResultado.CurrentRowIndex, 0).ToString.Trim
        NumCodigo = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
        Descripcion = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim

        If opCampo1.Trim <> "" Then
            Campo1_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
        End If
        If opCampo2.Trim <> "" Then
            Campo2_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
        End If
        If opCampo3.Trim <> "" Then
            Campo3_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
        End If
        If opCampo4.Trim <> "" Then
            Campo4_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
        End If

        Campo5_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 7).ToString.Trim

        ' Shows a one-based position; for example, current row index 2 with 10 rows reads '3  de
        ' 10'.
        Label2.Text = dgResultado.CurrentRowIndex + 1 & "  de " & dtResultado.Rows.Count
        ' Puts the caret after the trimmed text so that typing continues at the end.
        TxtBuscar.SelectionStart = TxtBuscar.Text.Trim.Length
        TxtBuscar.Focus()

    End Sub
    ''' <summary>
    ''' Right-button releases are ignored. Otherwise a click on a cell makes it current, and only
    ''' the clicked row stays selected. The current row is then copied, encontrado follows whether
    ''' Codigo is non-empty, and condicion is set so the checked option's value is written into
    ''' TxtBuscar.
    ''' </summary>
    Private Sub dgResultado_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgResultado.MouseUp
        If e.Button = MouseButtons.Right Then
        Else
            Dim pt As Point
            Dim hti As DataGrid.HitTestInfo
            pt = New Point(e.X, e.Y)
            hti = dgResultado.HitTest(pt)
            If hti.Type = DataGrid.HitTestType.Cell Then
                dgResultado.CurrentCell = New DataGridCell(hti.Row, hti.Column)
                ' Unselects each row index so that earlier highlights do not remain beside the
                ' clicked row.
                For c As Integer = 0 To dtResultado.Rows.Count - 1
                    dgResultado.UnSelect(c)
                Next
                dgResultado.Select(hti.Row)
            End If

            Dim row As Integer = dgResultado.CurrentRowIndex
            If row >= 0 Then
                Codigo = dgResultado.Item(dgResultado.CurrentRowIndex, 0).ToString.Trim
                NumCodigo = dgResultado.Item(dgResultado.CurrentRowIndex, 1).ToString.Trim
                Descripcion = dgResultado.Item(dgResultado.CurrentRowIndex, 2).ToString.Trim

                If opCampo1.Trim <> "" Then
                    Campo1_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 3).ToString.Trim
                End If
                If opCampo2.Trim <> "" Then
                    Campo2_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 4).ToString.Trim
                End If
                If opCampo3.Trim <> "" Then
                    Campo3_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 5).ToString.Trim
                End If
                If opCampo4.Trim <> "" Then
                    Campo4_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 6).ToString.Trim
                End If

                Campo5_clave = dgResultado.Item(dgResultado.CurrentRowIndex, 7).ToString.Trim
            End If

            ' Codigo may still hold a value from an earlier row if no row is current now.
            If Codigo <> "" Then
                encontrado = True
            Else
                encontrado = False

            End If
            ' A changed TxtBuscar.Text below starts Timer1, so the grid is reloaded, filtered by
            ' the picked value.
            condicion = True
            If opCodigo.Checked = True Then
                TxtBuscar.Text = NumCodigo
            End If
            If opDescripcion.Checked = True Then
                TxtBuscar.Text = Descripcion
            End If
            If optCampo1.Checked = True Then
                TxtBuscar.Text = Campo1_clave
            End If
            If optCampo2.Checked = True Then
                TxtBuscar.Text = Campo2_clave
            End If
            If optCampo3.Checked = True Then
                TxtBuscar.Text = Campo3_clave
            End If
            If optCampo4.Checked = True Then
                TxtBuscar.Text = Campo4_clave
            End If

            TxtBuscar.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Closes with the DialogResult decided by encontrado, which the mouse release of the click has
    ''' already set.
    ''' </summary>
    Private Sub dgResultado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.DoubleClick
        Me.Close()
    End Sub
    ''' <summary>
    ''' Keeps keyboard focus in the search box while the grid scrolls.
    ''' </summary>
    Private Sub dgResultado_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.Scroll
        TxtBuscar.Focus()
    End Sub

    ''' <summary>
    ''' Builds the filter and reloads the grid. tipo records the checked option as 0 for code, 1 for
    ''' description and 2 to 5 for the extra fields, and it is passed with the filter to the loader.
    ''' </summary>
    Public Sub CargarGrillaRegistros()
        Dim tipo As Integer

        ' Without a code column name nothing is loaded, and the grid keeps its current rows.
        If NumCodigoBus = "" Then Exit Sub

        Filtro = ""

        ' Each checked option appends its field expression. With one option checked, Filtro is
        ' just that field, and tipo takes the last checked one.
        If opCodigo.Checked Then
            Filtro = Filtro + NumCodigoBus
            tipo = 0
        End If
        If opDescripcion.Checked Then
            Filtro = Filtro + DescripcionBus
            tipo = 1
        End If
        If optCampo1.Checked Then
            Filtro = Filtro + opCampo1
            tipo = 2
        End If

        If optCampo2.Checked Then
            Filtro = Filtro + opCampo2
            tipo = 3
        End If

        If optCampo3.Checked Then
            Filtro = Filtro + opCampo3
            tipo = 4
        End If

        If optCampo4.Checked Then
            Filtro = Filtro + opCampo4
            tipo = 5
        End If

        ' Aggregate wrappers are stripped for grouped queries; for example, 'MAX(NOMBRE)' becomes
        ' '(NOMBRE)'.
        If group_by <> "" Then Filtro = Filtro.Replace("MAX", "").Replace("MIN", "")

        ' Single quotes are doubled inside the SQL literal. For example, field NOMBRE and text "
        ' o'a " give NOMBRE LIKE '%o''a%' followed by the company condition.
        Filtro = Filtro & " LIKE '%" & TxtBuscar.Text.Trim.Replace("'", "''") & "%' "

        ' Without sentencia_where, the filter ends with 'AND CODEMPRESA = ', and EmpCodigo goes to
        ' the loader as its own argument.
        If sentencia_where = "" Then
            Filtro = Filtro & " AND CODEMPRESA = "
        Else
            Filtro = Filtro & " AND " & sentencia_where
        End If


        ' DISTINCT is moved out of CodigoBus into the prefix. CodigoBus stays changed afterwards,
        ' so later loads find no DISTINCT and rely on codigotop, which keeps the prefix it was
        ' first given.
        If Global.Funcion.Cadenas.Contiene("DISTINCT", CodigoBus) Then
            CodigoBus = CodigoBus.Replace("DISTINCT", "")
            If codigotop = "" Then codigotop = "DISTINCT TOP 500 "
        Else
            If codigotop = "" Then codigotop = " TOP 500 "
        End If


        dtResultado = Principal.funcion.CargarBuscadorGrilla_Dig(NombretablaBus, codigotop & CodigoBus, NumCodigoBus, DescripcionBus, CStr(EmpCodigo), tipo, Filtro, group_by, having, "", opCampo1, opCampo2, opCampo3, opCampo4)

        ' Recorded for the row count check in TxtBuscar_KeyPress.
        RegistroTotalCargado = dtResultado.Rows.Count

        ' The table is bound before its style is rebuilt, and the first row is made current and
        ' selected when any rows exist.
        Mostrar_datagrid()
        MakeStyle()

        If dtResultado.Rows.Count > 0 Then
            dgResultado.CurrentRowIndex = 0
            dgResultado.Select(0)
        End If

        MostrarTotalRegistro()

        dgResultado.Refresh()

        TxtBuscar.Focus()

    End Sub

    Private Sub MostrarTotalRegistro()
        Label2.Text = dgResultado.CurrentRowIndex + 1 & "  de " & dtResultado.Rows.Count
    End Sub

    ''' <summary>
    ''' Shared by all six option buttons: any change of their checked state reloads the grid with
    ''' the same text under the newly chosen column.
    ''' </summary>
    Private Sub opDescripcion_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opDescripcion.CheckedChanged, opCodigo.CheckedChanged, optCampo1.CheckedChanged, optCampo2.CheckedChanged, optCampo3.CheckedChanged, optCampo4.CheckedChanged
        CargarGrillaRegistros()
    End Sub

    ''' <summary>
    ''' Builds a new parametros on each read from the values last copied from the grid; fields never
    ''' copied are Nothing.
    ''' </summary>
    Public ReadOnly Property ResultadoBusqueda() As parametros
        Get

            Dim p As New parametros

            p.CodigoBuscar = Codigo
            p.NumeroBuscar = NumCodigo
            p.DescripcionBuscar = Descripcion
            p.Campo1 = Campo1_clave
            p.Campo2 = Campo2_clave
            p.Campo3 = Campo3_clave
            p.Campo4 = Campo4_clave
            p.Campo5 = Campo5_clave

            Return p

        End Get
    End Property

    ''' <summary>
    ''' Loads and then stops, so each Start from TxtBuscar_TextChanged results in one load at the
    ''' next tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        CargarGrillaRegistros()
        Timer1.Stop()
    End Sub
End Class
