' Collects an optional currency range and date range, validates them, turns them into an SQL
' filter fragment, and opens the cotización report in a maximized viewer. On load the form binds
' both currency combos, sets its captions, then restores its window state and gradient colours
' from ElriVo.xml beside the executing assembly. On close it writes the same entries back to that
' file. The colour fields and condicion are shared state filled by event handlers and read by the
' closing and reporting steps.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Reflection
Imports System.Xml
Public Class RangoMonedaCotizacion
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Supplies the currency list for the current company through ComBoMonedas.
    ''' </summary>
    Private Moneda As New sentMonedas.Monedas
    ''' <summary>
    ''' ds1 feeds FlatComboBox1, and ds2, a copy, feeds FlatComboBox2. Two separate DataSets give
    ''' the combos separate currency managers, so choosing in one does not move the other.
    ''' </summary>
    Private ds1 As DataSet
    Private ds2 As DataSet
    Private newRow1 As DataRow
    Private i As Integer
    ''' <summary>
    ''' Filter fragment built by ArmarCondicion and passed unchanged to the report query; Limpiar
    ''' resets it to empty.
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Set only by ColorChanged; RangoMonedaCotizacion_Closing writes them under the form name plus "Color1" and
    ''' "Color2".
    ''' </summary>
    Private Color1, Color2 As String

#Region " Colores del formulario "
    ''' <summary>
    ''' Refresh repaints the gradient with the new colour. Only this handler fills Color1 and
    ''' Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Stored by name because Configuraciones restores it with ColorGuardado, e.g. "Moccasin".
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient instead of a plain background. Any
    ''' failure while painting is swallowed. Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush
        Try

            ' The gradient depends on ClientRectangle, which is why RangoMonedaCotizacion_Resize repaints the whole
            ' form.
            br = New LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, _
                LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)

        Catch
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    Private Sub RangoMonedaCotizacion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Matching entries must already exist in the Usuario section; none are created here. For a key
    ''' equal to the form name, "1" means maximized and anything else means normal. Keys named after
    ''' the form plus Color1 or Color2 restore the gradient colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim a As Assembly = Assembly.GetExecutingAssembly ' setting to a variable
        Dim stPath As String = a.Location
        Dim flArchivodeConfiguracion As New FileInfo(System.IO.Path.GetDirectoryName(stPath) & "\ElriVo.xml")
        Dim XmlDocument As New XmlDocument
        ' With no resolver, external DTDs and entities referenced by the file are not fetched.
        XmlDocument.XmlResolver = Nothing
        XmlDocument.Load(flArchivodeConfiguracion.FullName)
        Dim nodoHijo As XmlNode
        ' Only "add" elements are examined, and each is expected to carry both "key" and "value"
        ' attributes.
        For Each nodoHijo In XmlDocument.Item("configuration").Item("Usuario")
            If nodoHijo.Name = "add" Then
                If nodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodoHijo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If

                If nodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(nodoHijo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If nodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(nodoHijo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It overwrites the values of the existing window-state and colour
    ''' entries, then saves the whole document back to the same path.
    ''' </summary>
    Private Sub RangoMonedaCotizacion_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim a As Assembly = Assembly.GetExecutingAssembly ' setting to a variable
        Dim stPath As String = a.Location
        Dim flArchivodeConfiguracion As New FileInfo(System.IO.Path.GetDirectoryName(stPath) & "\ElriVo.xml")
        Dim XmlDocument As New XmlDocument
        XmlDocument.XmlResolver = Nothing
        XmlDocument.Load(flArchivodeConfiguracion.FullName)
        Dim nodoHijo As XmlNode
        For Each nodoHijo In XmlDocument.Item("configuration").Item("Usuario")
            If nodoHijo.Name = "add" Then
                If nodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        nodoHijo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodoHijo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodoHijo.Attributes.GetNamedItem("value").Value = Color1
                End If

                If nodoHijo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodoHijo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        XmlDocument.Save(flArchivodeConfiguracion.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 (Escape) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Int16 = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Appends an empty row with CODMONEDA "0" as the "no limit" choice and selects it, since it is
    ''' last. Example: 3 currencies give i = 4, and the new row sits at index 3, which becomes
    ''' SelectedIndex. ds2 is copied after the blank row is added, so both combos offer it.
    ''' </summary>
    Sub CargarMoneda()
        ds1 = Moneda.ComBoMonedas(CInt(EmpCodigo))
        ' i is computed before Add, so after Add row i - 1 is exactly the appended row.
        i = ds1.Tables("Table").Rows.Count + 1
        newRow1 = ds1.Tables("Table").NewRow()
        ds1.Tables("Table").Rows.Add(newRow1)
        ds1.Tables("Table").Rows(i - 1)("NUMMONEDA") = ""
        ds1.Tables("Table").Rows(i - 1)("DESMONEDA") = ""
        ds1.Tables("Table").Rows(i - 1)("CODMONEDA") = "0"
        Me.FlatComboBox1.DataSource = ds1
        Me.FlatComboBox1.DisplayMember = "Table.NUMMONEDA"
        Me.FlatComboBox1.ValueMember = "Table.CODMONEDA"
        Me.FlatComboBox1.SelectedIndex = Me.FlatComboBox1.Items.Count - 1
        ds2 = ds1.Copy
        Me.FlatComboBox2.DataSource = ds2
        Me.FlatComboBox2.DisplayMember = "Table.NUMMONEDA"
        Me.FlatComboBox2.ValueMember = "Table.CODMONEDA"
        Me.FlatComboBox2.SelectedIndex = Me.FlatComboBox2.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Reloading the combos raises SelectedValueChanged, which refills Label2 and Label4 after they
    ''' are blanked here.
    ''' </summary>
    Private Sub Limpiar()
        condicion = ""
        Label2.Text = ""
        Label4.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        CargarMoneda()
    End Sub

    ''' <summary>
    ''' Also registers the Escape handler. It runs only from Load, so the handler is added once.
    ''' </summary>
    Private Sub Texto()
        ds1 = New DataSet("MONEDA")
        ds2 = New DataSet("MONEDA")
        Label1.Text = "Desde Moneda"
        Label3.Text = "Hasta Moneda"
        Label5.Text = "Desde Fecha"
        Label6.Text = "Hasta Fecha"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el informe")
        Tool1.SetToolTip(cmdLimpiar, "Limpia los criterios del informe")
        AddHandler KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: Limpiar binds the combos and dates before Configuraciones changes window
    ''' state and colours, which triggers a repaint.
    ''' </summary>
    Private Sub RangoMonedaCotizacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Call Texto()
        Call Configuraciones()
    End Sub

    ''' <summary>
    ''' The filter is rebuilt only after validation passes, so condicion always reflects a valid
    ''' range when the report runs.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            Call infRangoMonedaCotizacion()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Enter (13) moves to the second date. '*' (42) shows whatever Fecha1.Mensaje() returns.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyascii As Int16 = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            Fecha2.Focus()
        End If

        If keyascii = 42 Then
            Call Mensaje(Fecha1.Mensaje(), Nothing)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim keyascii As Int16 = CShort(Asc(e.KeyChar))
        If keyascii = 13 Then
            cmdMostrar.Focus()
        End If

        If keyascii = 42 Then
            Call Mensaje(Fecha2.Mensaje(), Nothing)
        End If
    End Sub

    Private Sub FlatComboBox1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox1.SelectedValueChanged
        Try
            Label2.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", FlatComboBox1.SelectedValue, CStr(EmpCodigo))
            If Label2.Text = "0" Then Label2.Text = "TODOS"
        Catch ex As Exception
            Label2.Text = ""
        End Try
    End Sub

    Private Sub FlatComboBox2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatComboBox2.SelectedValueChanged
        Try
            Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", FlatComboBox2.SelectedValue, CStr(EmpCodigo))
            If Label4.Text = "0" Then Label4.Text = "TODOS"
        Catch ex As Exception
            Label4.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Up and Down both jump to the other date, so the arrows toggle between the two fields.
    ''' Handled keeps the control from acting on the key itself.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Call Mensaje(Fecha1.Mensaje(), Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Call Mensaje(Fecha2.Mensaje(), Nothing)
    End Sub

    ''' <summary>
    ''' A new viewer is created on each click. The report receives the two currency descriptions,
    ''' both date strings and the filter fragment.
    ''' </summary>
    Private Sub infRangoMonedaCotizacion()
        Ver = New VerInformes
        reporte = New Reportes.infMonedaCotizacion
        reporte.SetDataSource(informe.InfRangoMonedaCotizacion(Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' The currency order is checked only when both ends are chosen. It compares the displayed
    ''' NUMMONEDA text, not numbers, so "9" as Desde with "10" as Hasta is rejected because "9"
    ''' sorts after "10".
    ''' </summary>
    Public Function Validaciones() As Boolean
        If FlatComboBox1.SelectedValue <> 0 And FlatComboBox2.SelectedValue <> 0 Then
            If FlatComboBox1.Text > FlatComboBox2.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                FlatComboBox2.Focus()
                Return False
            End If
        End If
        ' Dates are compared as dates only when both fields hold a value.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Call Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each clause starts with "AND", and single quotes are doubled before text is embedded.
    ''' Example: Desde "USD" with Hasta left blank yields "AND M.NUMMONEDA &gt;= 'USD'". Both
    ''' currencies blank add nothing.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If FlatComboBox1.SelectedValue <> 0 And FlatComboBox2.SelectedValue <> 0 Then
            condicion = condicion & "AND M.NUMMONEDA >= '" & Replace(FlatComboBox1.Text, "'", "''") & "' AND M.NUMMONEDA <= '" & Replace(FlatComboBox2.Text, "'", "''") & "' "
        End If
        If FlatComboBox1.SelectedValue <> 0 And FlatComboBox2.SelectedValue = 0 Then
            condicion = condicion & "AND M.NUMMONEDA >= '" & Replace(FlatComboBox1.Text, "'", "''") & "'"
        End If
        If FlatComboBox1.SelectedValue = 0 And FlatComboBox2.SelectedValue <> 0 Then
            condicion = condicion & "AND M.NUMMONEDA <= '" & Replace(FlatComboBox2.Text, "'", "''") & "' "
        End If
        ' Both date bounds are inclusive and are converted to DATETIME by the database from the
        ' FechaCadena text.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND C.FECHAMOVIMIENTO >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & "' AS DATETIME) AND C.FECHAMOVIMIENTO <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND C.FECHAMOVIMIENTO >= CAST('" & Replace(Fecha1.FechaCadena, "'", "''") & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND C.FECHAMOVIMIENTO <= CAST('" & Replace(Fecha2.FechaCadena, "'", "''") & "' AS DATETIME) "
        End If
    End Sub
End Class
