' Maintains exchange-rate entries, each a date with a buy factor and a sell factor, for one
' currency at a time in a Windows form. The currency list is loaded once into dtCodigo and
' navigated through the form's BindingContext. Each move briefly binds the header controls to the
' current row and reloads that currency's rates into dtCotizacion, which feeds the grid. The date
' and amount controls act as a staging area: loading a rate passes it through them into a grid
' row, clicking a grid row copies it back and switches estadoDetalle to edit mode, and saving or
' deleting reads them again. The background gradient colours and the window state are read from
' and written back to ElriVo.xml beside the executable.
Option Strict Off
Option Explicit On
Imports sentCotizaciones.Cotizaciones
Public Class Cotizacion
    ''' <summary>
    ''' Shared data-access object: it supplies the currency list and a currency's rates, and it
    ''' performs every insert, modify and delete made from this form.
    ''' </summary>
    Dim sentCotizacion As New sentCotizaciones.Cotizaciones

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#Region "Gradiente"

    ''' <summary>
    ''' Colour names captured by ColorChanged and written back to the settings file by
    ''' Cotizacion_Closing.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
#Region "Fondo degradado"

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh forces OnPaintBackground to run again, so the gradient is redrawn with the newly
        ' picked colour.
        Me.Refresh()
        ' Colour names are stored so Configuraciones can rebuild them by name or from their ARGB hex.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    'metodo que crea un objeto LinearGradientBrush
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' Declared outside the Try so the Finally block can see it; it stays Nothing if
        ' construction throws.
        Dim myLinearGradientBrush As System.Drawing.Brush

        Try

            ' The gradient runs diagonally from the top-left colour to the bottom-right colour
            ' across the whole client area. A zero-width or zero-height rectangle, as when the
            ' form is minimized, also makes this constructor throw, and the empty Catch swallows
            ' that case too.
            myLinearGradientBrush = _
                New System.Drawing.Drawing2D.LinearGradientBrush( _
                    Me.ClientRectangle, _
                    Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
                    System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal _
                )
            e.Graphics.FillRectangle(myLinearGradientBrush, Me.ClientRectangle)


        Catch
            'catches an exception because as the form is loading the ColorPicker
            'controls are not yet created.
        Finally
            ' Only a brush that was actually created is disposed; the brush holds a GDI+ handle.
            If myLinearGradientBrush Is Nothing = False Then
                'dispose of it.
                myLinearGradientBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so any size change needs a full repaint or the old
    ''' gradient would remain in the newly exposed area.
    ''' </summary>
    Private Sub Cotizacion_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Refresh()

    End Sub

#End Region
    ''' <summary>
    ''' Reads this form's saved settings from the add elements under configuration/Usuario. For a
    ''' form whose Name is Cotizacion, the keys are Cotizacion for the window state ("1" maximizes,
    ''' any other value restores to normal), CotizacionColor1 for the top-left colour and
    ''' CotizacionColor2 for the bottom-right colour.
    ''' </summary>
    Private Sub Configuraciones()
        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim strAssemblyLocation As String

        strAssemblyLocation = myAssembly.Location
        ' The settings file is looked up in the folder of the running assembly, not in the current
        ' working directory.
        Dim file As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(strAssemblyLocation) & "\ElriVo.xml")

        'Create and open a document
        Dim myDocument As New System.Xml.XmlDocument
        ' With no resolver, Load does not fetch any external DTD or entity that the file refers
        ' to.
        myDocument.XmlResolver = Nothing
        myDocument.Load(file.FullName)

        Dim myNode As System.Xml.XmlNode

        For Each myNode In myDocument("configuration")("Usuario")
            ' The name test also skips comment and text nodes, whose Attributes collection would
            ' be Nothing.
            If myNode.Name = "add" Then
                If myNode.Attributes.GetNamedItem("key").Value() = Me.Name.ToString Then
                    If myNode.Attributes.GetNamedItem("value").Value() = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If myNode.Attributes.GetNamedItem("key").Value() = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(myNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If myNode.Attributes.GetNamedItem("key").Value() = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(myNode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Holds the one-based line number computed by MakeDatasetCotizacion for the row it is adding.
    ''' </summary>
    Private i As Integer

    Private tipo As Integer
    Private adicional As Integer
    ''' <summary>
    ''' Currency list used for record navigation; it is replaced wholesale each time VerificarDatos
    ''' reloads it.
    ''' </summary>
    Private dtCodigo As DataTable
    ''' <summary>
    ''' Backing table of the rate grid; its name must match the table style's MappingName set in
    ''' MakeStyleCotizacion.
    ''' </summary>
    Private dtCotizacion As DataTable

    ''' <summary>
    ''' Mirrors Configuraciones: it rewrites the value of each matching add entry and saves the
    ''' whole document back. A key missing from the file is not created, so only settings that
    ''' already exist are persisted.
    ''' </summary>
    Private Sub Cotizacion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim strAssemblyLocation As String

        strAssemblyLocation = myAssembly.Location
        Dim file As New System.IO.FileInfo(System.IO.Path.GetDirectoryName(strAssemblyLocation) & "\ElriVo.xml")

        'Create and open a document
        Dim myDocument As New System.Xml.XmlDocument
        myDocument.XmlResolver = Nothing
        myDocument.Load(file.FullName)

        Dim myNode As System.Xml.XmlNode

        For Each myNode In myDocument("configuration")("Usuario")
            If myNode.Name = "add" Then
                If myNode.Attributes.GetNamedItem("key").Value() = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        myNode.Attributes.GetNamedItem("value").Value() = "1"
                    Else
                        myNode.Attributes.GetNamedItem("value").Value() = "0"
                    End If
                End If
                If myNode.Attributes.GetNamedItem("key").Value() = Me.Name.ToString & "Color1" Then
                    myNode.Attributes.GetNamedItem("value").Value() = Me.Color1
                End If
                If myNode.Attributes.GetNamedItem("key").Value() = Me.Name.ToString & "Color2" Then
                    myNode.Attributes.GetNamedItem("value").Value() = Me.Color2
                End If
            End If
        Next

        myDocument.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Index into dtCotizacion of the grid row last clicked; CargarLineaCotizacion reads it.
    ''' </summary>
    Private linea As Integer
    Private canDecimales As Integer
    ''' <summary>
    ''' The value 2 means a grid row is loaded for editing, so AgregarCotizacion modifies instead of
    ''' inserting. MakeDatasetCotizacion and EliminarCotizacion set it back to 0.
    ''' </summary>
    Private estadoDetalle As Integer
    Private newRow1 As DataRow

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; the Esc key (ASCII 27) closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The currency list is fetched only while CargarDatos is True, which is the first call or
    ''' after FlatCheckBox2_CheckedChanged sets the flag again. Replacing dtCodigo gives the
    ''' BindingContext a new data source, so navigation restarts at its first row.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos Then

            dtCodigo.Rows.Clear()
            dtCodigo = sentCotizacion.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    Private Sub Limpiar()
        ' A Tag of 0 means no currency is selected; Eliminar refuses to delete while it is 0.
        TextBox1.Tag = 0
        TextBox1.Text = ""
        Label2.Text = ""
        Fecha1.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        dtCotizacion.Rows.Clear()
        dgCotizacion.DataSource = Nothing
        dgCotizacion.TableStyles.Clear()
    End Sub

    ''' <summary>
    ''' Starts True so the first VerificarDatos, from Cotizacion_Load, loads the list.
    ''' </summary>
    Private CargarDatos As Boolean = True


    ''DEFINICION DE TEXTOS
    Private Sub Texto()
        ' Created empty here so that VerificarDatos can clear it on its first call; Texto must
        ' therefore run before VerificarDatos.
        dtCodigo = New DataTable("CODIGO")

        MakeTableCotizacion()

        Label1.Text = "Moneda"
        Label3.Text = "Fecha"

        Label4.Text = "Compra"
        Label5.Text = "Venta"

        ' Both amount boxes take their decimal count from the currency in MONEDA1: none if that
        ' currency's DECIMALES value is 0, otherwise CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", MONEDA1, CStr(EmpCodigo)) = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

        TxtMoneda1.TxtMonedaDecimales = canDecimales
        TxtMoneda2.TxtMonedaDecimales = canDecimales

        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"

        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Me.Tool1.SetToolTip(cmdEliminar, "Elimina un registro")
        Me.Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Me.Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Me.Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Me.Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Me.Tool1.SetToolTip(cmdBuscar, "Busca registros")
        Me.Tool1.SetToolTip(cmdReporte, "Haga clik derecho para seleccionar el tipo de informe")

        AddHandler Me.KeyPress, AddressOf Salir


    End Sub

    ''EVENTOS PRINCIPALES DEL FORM "LOAD"
    Private Sub Cotizacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters: Texto creates both tables, Limpiar clears dtCotizacion,
        ' Configuraciones restores layout and colours, and VerificarDatos loads and displays the
        ' first currency.
        Principal.AsignarEventos(Me)
        Me.Texto()

        Limpiar()
        Configuraciones()
        VerificarDatos()


    End Sub

#Region "Botones"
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

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click


    End Sub
#End Region

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        AgregarCotizacion()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarCotizacion()
    End Sub

    Private Sub Eliminar()
        ' With an empty grid there is nothing to delete, so only focus moves.
        If dtCotizacion.Rows.Count = 0 Then
            cmdEliminar.Focus()
        Else
            If Val(TextBox1.Tag) <> 0 Then
                Dim formMens As New frmMensaje
                formMens.lblMensaje.Text = "¿Está seguro de eliminar todos los registros?"
                formMens.ShowDialog()
                If formMens.DialogResult = Windows.Forms.DialogResult.Yes Then
                    ' The header currency and whatever is currently in the date and amount boxes
                    ' are passed to the data layer; on success the grid is reloaded.
                    If sentCotizacion.Eliminar(Val(TextBox1.Tag), TextBox1.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, principal.UsuCodigo, EmpCodigo) Then
                        Mensaje("Registros Eliminados")
                        CargarCotizacion()
                    Else
                        Mensaje("Registro no fue Eliminado")
                    End If
                End If
                formMens.Dispose()
            End If
            ' The entry line is cleared whatever the user answered.
            AgregarNuevaCotizacion()
        End If
    End Sub

    Private Sub Primero()
        VerificarDatos()
        ' The CurrencyManager clamps Position to the range 0 to Count − 1, so these moves never go
        ' out of range. For example, with 5 currencies at position 4, Siguiente asks for 5 and
        ' stays at 4.
        MyBase.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()


    End Sub

    Private Sub Anterior()
        VerificarDatos()
        MyBase.BindingContext(dtCodigo).Position = MyBase.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()

    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        MyBase.BindingContext(dtCodigo).Position = MyBase.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()

    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        MyBase.BindingContext(dtCodigo).Position = MyBase.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()

    End Sub

    Private Sub Buscar()
        Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "PRIORIDAD <> 1 AND CODEMPRESA = ", "", "", "SIMBOLO", "Simbolo", "", "", "", "", "", "", "")

        ' Buscar_Tabla reports the chosen key through Campo_clave_tablas; 0 means nothing was
        ' chosen, and the form is left as it was.
        If Campo_clave_tablas = 0 Then

        Else
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar()

        End If
    End Sub

    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' The bindings exist only long enough to copy the current dtCodigo row into the header
    ''' controls and load its rates. They are then removed, so the controls keep those values but
    ''' later edits do not write back into dtCodigo.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODMONEDA"))
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "NUMMONEDA"))
        Label2.DataBindings.Add(New Binding("Text", dtCodigo, "DESMONEDA"))
        CargarCotizacion()
        LimpiarDatabinds()
    End Sub

    ''' <summary>
    ''' Used after a search, when there is no bound row: the number and description are looked up by
    ''' the key in TextBox1.Tag.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar()
        LimpiarDatabinds()
        TextBox1.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox1.Tag), CStr(EmpCodigo))
        Label2.Text = funcion.Descripcion_Tabla("LTRIM(DESMONEDA)", "MONEDA", "CODMONEDA", Val(TextBox1.Tag), CStr(EmpCodigo))
        CargarCotizacion()
        LimpiarDatabinds()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any character not in StringCadena is dropped. Enter and * therefore work only if
        ' StringCadena contains them.
        If InStr(StringCadena, CStr(Chr(keyAscii))) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                Fecha1.Focus()
            End If
            If keyAscii = 42 Then
                ' The lookup dialog is configured through the shared Bus variables, which are
                ' assigned before it is shown.
                Dim frmBus As New BuscarCodigo
                CodigoBus = "CODMONEDA"
                DescripcionBus = "DESMONEDA"
                NumCodigoBus = "NUMMONEDA"
                NombretablaBus = "MONEDA"

                frmBus.ShowDialog()
                If frmBus.DialogResult = Windows.Forms.DialogResult.OK Then

                    Dim Datos As parametros
                    Datos = frmBus.ResultadoBusqueda
                    TextBox1.Tag = Datos.CodBuscar
                    TextBox1.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Datos.CodBuscar, CStr(EmpCodigo))
                    Label2.Text = funcion.Descripcion_Tabla("LTRIM(DESMONEDA)", "MONEDA", "CODMONEDA", Datos.CodBuscar, CStr(EmpCodigo))
                    CargarCotizacion()
                End If
                frmBus.Dispose()
                ' The * that opened the lookup is suppressed so it never appears in the box.
                keyAscii = 0
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#Region "Foco"

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If keyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If keyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(keyAscii))) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TxtMoneda2.Focus()
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, CStr(Chr(keyAscii))) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                ' Enter in the last amount box saves the entry line, the same as clicking Volcar2.
                AgregarCotizacion()
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        ' Up and Down move focus around a ring of the three entry controls: Down goes Fecha1 →
        ' TxtMoneda1 → TxtMoneda2 → Fecha1, and Up goes the reverse way.
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region


    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdEliminar, TextBox1, Label2, "CODMONEDA", "MONEDA", "LTRIM(DESMONEDA)", "NUMMONEDA", CStr(EmpCodigo)))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the currency in TextBox1.Tag. Each stored rate is written into the
    ''' entry controls and then copied from them by MakeDatasetCotizacion, so grid values carry the
    ''' controls' formatting and decimal count. Afterwards the entry line is cleared again.
    ''' </summary>
    Private Sub CargarCotizacion()
        Dim dtDatos As New DataTable

        dtDatos = sentCotizacion.DsRecorrerDescripcion(Val(TextBox1.Tag))

        AgregarNuevaCotizacion()

        ' Cleared before the loop because MakeDatasetCotizacion numbers new rows from the current
        ' row count.
        dtCotizacion.Rows.Clear()
        Try
            For i As Integer = 0 To dtDatos.Rows.Count - 1
                Fecha1.Text = CStr(dtDatos.Rows(i)("FECHAMOVIMIENTO"))

                TxtMoneda1.TextoSQL(CDec(dtDatos.Rows(i)("VENTA")))
                TxtMoneda2.TextoSQL(CDec(dtDatos.Rows(i)("COBRO")))

                MakeDatasetCotizacion()

                AgregarNuevaCotizacion()
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dtDatos.Dispose()
            ' The style is added before the table is bound so that the grid shows only the styled
            ' columns.
            MakeStyleCotizacion()
            If dtCotizacion.Rows.Count <> 0 Then
                dgCotizacion.DataSource = dtCotizacion
                ' Moves the grid cursor to the last loaded rate. For example, with 3 rows the
                ' current cell becomes (2, 0).
                Dim celda0 As New DataGridCell(dtCotizacion.Rows.Count - 1, 0)
                dgCotizacion.CurrentCell = celda0
            Else
                dgCotizacion.TableStyles.Clear()
                dgCotizacion.DataSource = Nothing
            End If
            AgregarNuevaCotizacion()
        End Try
    End Sub

    ''' <summary>
    ''' The factor columns are strings, so they hold the text shown in the amount boxes rather than
    ''' numbers. LIN is not part of the grid style and stays hidden.
    ''' </summary>
    Private Sub MakeTableCotizacion()
        dtCotizacion = New DataTable("dtCotizacion")

        dtCotizacion.Clear()

        Dim colLin As New DataColumn("LIN", GetType(Int64))
        Dim colFechaMov As New DataColumn("FECHAMOVIMIENTO", GetType(String))
        Dim colFac1 As New DataColumn("FACTORVENTA", GetType(String))
        Dim colFac2 As New DataColumn("FACTORCOBRO", GetType(String))

        dtCotizacion.Columns.Add(colLin)
        dtCotizacion.Columns.Add(colFechaMov)
        dtCotizacion.Columns.Add(colFac1)
        dtCotizacion.Columns.Add(colFac2)

    End Sub

    ''' <summary>
    ''' Appends one grid row from the entry controls. It also resets linea and estadoDetalle, so any
    ''' reload leaves the form in insert mode. For example, with 2 existing rows the new row gets
    ''' LIN 3 and is filled at index 2.
    ''' </summary>
    Private Sub MakeDatasetCotizacion()
        linea = 0
        estadoDetalle = 0

        i = dtCotizacion.Rows.Count + 1

        newRow1 = dtCotizacion.NewRow()
        newRow1("LIN") = i
        dtCotizacion.Rows.Add(newRow1)

        dtCotizacion.Rows(i - 1)("FECHAMOVIMIENTO") = Fecha1.FechaCadena
        dtCotizacion.Rows(i - 1)("FACTORVENTA") = TxtMoneda1.Text
        dtCotizacion.Rows(i - 1)("FACTORCOBRO") = TxtMoneda2.Text

    End Sub

    Private Sub MakeStyleCotizacion()
        Dim TableStyle As New DataGridTableStyle()
        ' Must equal the DataTable name given in MakeTableCotizacion, or the grid ignores this
        ' style.
        TableStyle.MappingName = "dtCotizacion"
        TableStyle.AlternatingBackColor = Color.LightGray
        TableStyle.AllowSorting = False
        TableStyle.ReadOnly = True


        Dim colfechamov As New DataGridTextBoxColumn()
        colfechamov.MappingName = "FECHAMOVIMIENTO"
        colfechamov.HeaderText = "Fecha"
        colfechamov.Width = 100
        TableStyle.GridColumnStyles.Add(colfechamov)

        Dim colFac1 As New DataGridTextBoxColumn()
        colFac1.MappingName = "FACTORCOBRO"
        colFac1.HeaderText = "Compra"
        colFac1.Width = 150
        TableStyle.GridColumnStyles.Add(colFac1)

        Dim colFac2 As New DataGridTextBoxColumn()
        colFac2.MappingName = "FACTORVENTA"
        colFac2.HeaderText = "Venta"
        colFac2.Width = 150
        TableStyle.GridColumnStyles.Add(colFac2)

        TableStyle.SelectionBackColor = Color.PaleGreen

        dgCotizacion.ReadOnly = True
        dgCotizacion.TableStyles.Clear()
        dgCotizacion.TableStyles.Add(TableStyle)
    End Sub

    ''' <summary>
    ''' Checks run in order, and the first failure shows a message, focuses the offending control
    ''' and stops. The order is: a currency is present, a date is present, each factor is numeric
    ''' and not zero, a principal-currency factor above 1 is confirmed, and the date is not already
    ''' taken.
    ''' </summary>
    Private Sub AgregarCotizacion()

        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese una Moneda")
            TextBox1.Focus()
            Exit Sub
        End If

        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha de Movimiento")
            Fecha1.Focus()
            Exit Sub
        End If

        If IsNumeric(TxtMoneda1.Text) = False Then
            Mensaje("Ingrese un factor")
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda1.Text) = 0 Then
            Mensaje("El factor debe ser mayor a 0")
            TxtMoneda1.Focus()
            Exit Sub
        End If

        If IsNumeric(TxtMoneda2.Text) = False Then
            Mensaje("Ingrese un factor")
            TxtMoneda2.Focus()
            Exit Sub
        End If

        If CDec(TxtMoneda2.Text) = 0 Then
            Mensaje("El factor debe ser mayor a 0")
            TxtMoneda2.Focus()
            Exit Sub
        End If

        ' For the principal currency (MONEDA1), a factor above 1 asks for confirmation, and Cancel
        ' abandons the save.
        If TextBox1.Text = MONEDA1 Then
            If CDec(TxtMoneda1.Text) > 1 Or CDec(TxtMoneda2.Text) > 1 Then
                If MsgBox("El factor ingresado pertenece a la moneda principal, " + Chr(13) + Chr(10) + "se recomienda que este factor se ingrese con valor 1. " + Chr(13) + Chr(10) + "¿Desea ingresar el factor de todos modos?", CType(MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, MsgBoxStyle), "ElriVo®") = MsgBoxResult.Cancel Then
                    Fecha1.Focus()
                    Exit Sub
                End If
            End If
        End If
        ' Only one rate is allowed per currency and date. This check runs before the insert
        ' branch only, since a modified row keeps its own date.
        If estadoDetalle <> 2 AndAlso funcion.Validar_Tabla("CODMONEDA", "COTIZACION", "CODMONEDA = " & Val(TextBox1.Tag) & " AND FECHAMOVIMIENTO", Fecha1.FechaCadena, CStr(EmpCodigo)) > 0 Then
            Mensaje("Ya existe una cotización en esta fecha")
            Fecha1.Focus()
            Exit Sub
        End If

        If estadoDetalle <> 2 Then
            If sentCotizacion.Insertar(Val(TextBox1.Tag), TextBox1.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, principal.UsuCodigo, EmpCodigo) Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                ' On failure the entry line is left as typed so the user can retry.
                Exit Sub
            End If
        Else

            If (sentCotizacion.Modificar(TextBox1.Tag, TextBox1.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, principal.UsuCodigo, EmpCodigo)) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        ' After a successful save the grid is reloaded; each reloaded row passes through
        ' MakeDatasetCotizacion, which sets estadoDetalle back to 0.
        AgregarNuevaCotizacion()
        CargarCotizacion()

    End Sub

    Private Sub AgregarNuevaCotizacion()

        ' Puts the entry line back to a blank state ready for a new rate.
        Fecha1.Tag = 0
        Fecha1.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        Fecha1.Focus()

    End Sub

    Private Sub CargarLineaCotizacion()

        ' Copies grid row linea back into the entry controls; the stored factor strings are parsed
        ' with CDec.
        Fecha1.Text = CStr(dtCotizacion.Rows(linea)("FECHAMOVIMIENTO"))
        TxtMoneda1.TextoSQL(CDec(dtCotizacion.Rows(linea)("FACTORCOBRO")))
        TxtMoneda2.TextoSQL(CDec(dtCotizacion.Rows(linea)("FACTORVENTA")))

    End Sub

    Private Sub EliminarCotizacion()
        If linea >= 0 Then
            ' An empty date means no row is loaded into the entry line, so the grid selection is
            ' dropped and nothing is deleted.
            If Fecha1.FechaCadena = "" Then
                Try
                    ' UnSelect can throw when there is no current row; that error is ignored and
                    ' focus still returns to the date.
                    dgCotizacion.UnSelect(dgCotizacion.CurrentRowIndex)
                Catch ex As Exception

                Finally
                    Fecha1.Focus()
                End Try

                Exit Sub
            End If

            Dim frmMens As New frmMensaje
            frmMens.lblMensaje.Text = "Desea eliminar este detalle?"
            frmMens.ShowDialog()

            If frmMens.DialogResult = Windows.Forms.DialogResult.Yes Then

                Try
                    ' The rate to delete is identified by the values in the entry controls, which
                    ' are the ones loaded by the last grid click.
                    If sentCotizacion.Eliminar(Val(TextBox1.Tag), TextBox1.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, principal.UsuCodigo, EmpCodigo) Then
                        AgregarNuevaCotizacion()
                        CargarCotizacion()
                        Mensaje("Registro Eliminado")
                    Else
                        Mensaje("Registro no fue Eliminado")
                    End If
                Catch ex As Exception
                    ' Any exception from the delete is reported as a missing line selection.
                    Mensaje("Seleccione una Linea!")

                End Try

                estadoDetalle = 0
            Else
                dgCotizacion.UnSelect(dgCotizacion.CurrentRowIndex)
            End If
            frmMens.Dispose()
        End If


    End Sub

    ''' <summary>
    ''' A click on a grid row selects it, switches to edit mode and loads it into the entry
    ''' controls. If any step throws, as when the click falls outside the rows, linea returns to its
    ''' previous value.
    ''' </summary>
    Private Sub dgCotizacion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCotizacion.MouseUp

        Dim LineaAux As Integer
        Try
            Dim hti As System.Windows.Forms.DataGrid.HitTestInfo = CType(sender, System.Windows.Forms.DataGrid).HitTest(e.X, e.Y)
            LineaAux = linea
            linea = hti.Row
            dgCotizacion.Select(hti.Row)
            estadoDetalle = 2
            CargarLineaCotizacion()

        Catch ex As Exception
            linea = LineaAux

        Finally

            Fecha1.Focus()

        End Try

    End Sub

    ''' <summary>
    ''' Volcar1 and Volcar2 swap visibility on hover; only Volcar2 carries the Click handler that
    ''' saves. Borrar1 and Borrar2 below work the same way for deleting.
    ''' </summary>
    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Clears the form and sets CargarDatos so that VerificarDatos fetches the currency list again
    ''' and shows its first record.
    ''' </summary>
    Private Sub FlatCheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Limpiar()
        CargarDatos = True
        VerificarDatos()
    End Sub
End Class
