' Collects ranges of branch and seller codes, sale dates, two amounts and a text, builds an SQL
' filter fragment from them and opens one of three reports in a maximized viewer. On load the
' captions are set, the fields cleared, shared events attached, and window state and gradient
' colours restored from ElriVo.xml beside the assembly; closing writes the same three settings
' back. Enter and the Up/Down arrows move focus around a fixed cycle of fields, and '*' in a code
' field opens a lookup whose result comes back through the shared Campo_* variables. cmdMostrar
' runs Validaciones, then ArmarCondicion (which fills condicion and tipo), then the report method
' that tipo selects.
Imports System.Reflection
Imports System.Xml
Imports System.IO

Public Class RangoComisionVendedorTarjetas
    ''' <summary>
    ''' Filter text rebuilt by ArmarCondicion on every Mostrar; each clause starts with "AND ", so
    ''' it only forms valid SQL when appended after an existing condition.
    ''' </summary>
    Dim condicion As String
    Dim condicionDevolucion As String
    ''' <summary>
    ''' Colour names captured in ColorChanged and written to ElriVo.xml by the Closing handler.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' 0 selects the seller report and 1 the supervisor report; set from RadioButton1 at the end of
    ''' ArmarCondicion.
    ''' </summary>
    Dim tipo As Long

    'Redimensión de formularios
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repaints with the new colours and keeps their names for RangoComisionVendedorTarjetas_Closing to save.
        Me.Refresh()
        ' Color.Name is the known-colour name for named colours and an ARGB hex string for others,
        ' the two forms ColorGuardado reads back.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor at the top left
    ''' to BottomRightColor at the bottom right, stretched over the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim blueBrush As System.Drawing.Brush

        Try
            blueBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(blueBrush, Me.ClientRectangle)
        Catch
        Finally

            ' Disposing in Finally releases the brush's GDI resources even when filling throws.
            If Not blueBrush Is Nothing Then _
                   blueBrush.Dispose()
        End Try

    End Sub
    Private Sub RangoComisionVendedorTarjetas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is computed from ClientRectangle, so a full repaint after resizing is
        ' needed to spread it over the new size.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Under configuration/Usuario, the add node
    ''' keyed by the form name gives the window state, and the keys with "Color1" and "Color2"
    ''' appended give the gradient colours. Every add node must carry key and value attributes, or
    ''' GetNamedItem returns Nothing and the read fails.
    ''' </summary>
    Private Sub Configuraciones()

        Dim exePath As Assembly = Assembly.GetExecutingAssembly
        Dim ruta As String
        Dim configFile As FileInfo
        ruta = exePath.Location
        ruta = Path.GetDirectoryName(ruta)
        configFile = New FileInfo(ruta + "\ElriVo.xml")

        Dim Documento As New XmlDocument
        ' With no resolver, external DTDs and entities referenced by the file are not fetched
        ' while loading.
        Documento.XmlResolver = Nothing
        Documento.Load(configFile.FullName)
        Dim Nodo As XmlNode
        ' Item returns the first child element with that name, so only the direct children of the
        ' first Usuario under configuration are read; if either element is absent the loop has
        ' nothing to enumerate and throws.
        For Each Nodo In Documento.Item("configuration").Item("Usuario")
            If (Nodo.Name = "add") Then
                If (Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    ' Only the exact text "1" maximizes; any other value, including empty, gives a
                    ' normal window.
                    If (Nodo.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If (Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    ' Colours are stored by name. Text that is neither a name nor hex gives
                    ' ColorGuardado's unknown colour, whose ARGB value is zero.
                    TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: only add nodes already in the file are updated, so a key missing
    ''' from ElriVo.xml is never created and that setting is not kept.
    ''' </summary>
    Private Sub RangoComisionVendedorTarjetas_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim exePath As Assembly = Assembly.GetExecutingAssembly
        Dim ruta As String
        Dim configFile As FileInfo
        ruta = exePath.Location
        ruta = Path.GetDirectoryName(ruta)
        configFile = New FileInfo(ruta + "\ElriVo.xml")

        Dim Documento As New XmlDocument
        Documento.XmlResolver = Nothing
        Documento.Load(configFile.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In Documento.Item("configuration").Item("Usuario")
            If (Nodo.Name = "add") Then
                If (Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    ' Minimized is stored as "0" like Normal, so a form closed minimized reopens
                    ' in a normal window.
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole file is rewritten in place on every close, even when no setting changed.
        Documento.Save(configFile.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; Escape (27) closes the form, which in turn runs
    ''' the Closing handler and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, _
               ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Returns every input to its starting state and puts focus on TextBox9, the first field of the
    ''' Enter/arrow cycle.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label2.Text = ""
        Label4.Text = ""

        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        RadioButton1.Checked = True
        ' Runs after ResetText so the Hasta date ends up as today while the Desde date stays
        ' empty, giving an open-start date range by default.
        Fecha2.Text = Now.ToShortDateString


        ' Zeroed so a key left by an earlier lookup is not mistaken for a new selection.
        Campo_clave_tablas = 0
        TextBox9.Focus()
    End Sub
    Private Sub Texto()

        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"

        Label1.Text = "Desde Vendedor"
        Label3.Text = "Hasta Vendedor"

        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"

        Label5.Text = "Importe Millón"
        Label6.Text = "Importe Plus"

        Label7.Text = "Descripción Importe"

        RadioButton1.Text = "Vendedor"
        RadioButton2.Text = "Supervisor"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        ' Both amount boxes take their decimal count from CANDECIMALESIMPORTE, so their base
        ' values use the same precision.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        ' Texto runs once per load; calling it again would attach Salir a second time.
        AddHandler Me.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)

    End Sub

    ''' <summary>
    ''' Texto and Limpiar run before Configuraciones, so the saved window state and colours are
    ''' applied last and override designer defaults.
    ''' </summary>
    Private Sub RangoComisionVendedorTarjetas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()
        Me.Limpiar()
        AsignarEventos(Me)

        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles cmdMostrar.Click
        ' A failed validation leaves condicion and tipo as they were and shows no report;
        ' ArmarCondicion must run before either report method because both values it sets are read
        ' there.
        If (Me.Validaciones) Then
            Me.ArmarCondicion()

            If (tipo = 0) Then
                infRangoComisionVendedor()
            Else
                infRangoComisionSupervisor()
            End If
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
             Handles cmdLimpiar.Click

        Me.Limpiar()
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are turned into 0 and swallowed at the end, so Enter
    ''' and '*' only act if StringCadena contains them; Enter moves on but is not suppressed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If

        If KeyAscii = 42 Then
            ' The lookup returns through shared variables: a non-zero Campo_clave_tablas means a
            ' row was picked, whose key goes to Tag, number to Text and description to Label2.
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores" _
                  , "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            ' Zeroing the code marks the event handled, so the '*' itself is not typed into the
            ' box.
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Same filter and seller lookup as TextBox1, filling the Hasta seller and Label4; Enter moves
    ''' to Fecha1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, _
                   ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores" _
                          , "", "", "", "", "", "", "", "", "", "", "", "")

            If Not (Campo_clave_tablas = 0) Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The free-text field has the same character filter but no lookup; Enter moves straight to
    ''' cmdMostrar.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, _
                   ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If


        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Branch lookup for the Desde branch; the chosen key, number and description fill Tag, Text
    ''' and Label18.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal" _
             , "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = "0") Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        ' Same behaviour as TextBox9 written as an If/Else: a rejected character skips the Enter
        ' and '*' checks and is swallowed.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If

            If KeyAscii = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal" _
                  , "", "", "", "", "", "", "", "", "", "", "", "")
                If Not (Campo_clave_tablas = "0") Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Date fields have no character filter; '*' shows the control's own Mensaje text and is not
    ''' suppressed.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, _
                   ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, _
                   ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Amount boxes only handle Enter, moving to the next field in the cycle; other keys are left
    ''' to the control.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, _
                   ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If

    End Sub
    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Up and Down follow the same order as Enter in reverse and forward; marking them handled
    ''' stops the textbox from acting on the arrow itself.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox9 wraps to TextBox3, closing the cycle that Textbox3_KeyDown opens with Down.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the last field wraps to TextBox9, the first.
    ''' </summary>
    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the field with the seller table and column names and EmpCodigo;
    ''' whatever text the call returns is passed to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Shows whatever message the date control holds after validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Each Desde/Hasta pair is checked only when both sides are filled; order is branch, seller,
    ''' then dates, and the first failing pair focuses its Hasta field and returns False.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If Not (Me.TextBox9.Text.Length = 0) And Not (Me.TextBox10.Text.Length = 0) Then
            ' Codes are compared as strings with the < operator, not converted to numbers.
            If (Me.TextBox10.Text < Me.TextBox9.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox10.Focus()
                Return False
            End If
        End If
        If Not (Me.TextBox1.Text.Length = 0) And Not (Me.TextBox2.Text.Length = 0) Then
            If (Me.TextBox2.Text < Me.TextBox1.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox2.Focus()
                Return False
            End If
        End If
        ' Presence is judged by FechaCadena but order by FechaDate, so equal dates pass.
        If Not (Me.Fecha1.FechaCadena = "") And Not (Me.Fecha2.FechaCadena = "") Then
            If (Me.Fecha2.FechaDate < Me.Fecha1.FechaDate) Then
                Mensaje("La fecha debe ser mayor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' For each range the three Ifs are mutually exclusive, so at most one clause per range is
    ''' added: both bounds, only a lower bound, or only an upper bound, and nothing when both fields
    ''' are empty.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""

        If Not Me.TextBox1.Text.Length = 0 And Not Me.TextBox2.Text.Length = 0 Then
            ' Example: TextBox1 "5" and TextBox2 "9" add "AND V.NUMVENDEDOR >= '5' AND
            ' V.NUMVENDEDOR <= '9' ". Replace doubles each single quote so a code containing one
            ' stays inside the literal.
            Me.condicion = condicion & "AND V.NUMVENDEDOR >= '" & Me.TextBox1.Text.Replace("'", "''") & "'" & _
                                       " AND V.NUMVENDEDOR <= '" & Me.TextBox2.Text.Replace("'", "''") & "' "
        End If
        If Not Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & Me.TextBox1.Text.Replace("'", "''") & "'"
        End If
        If Me.TextBox1.Text.Length = 0 And Not Me.TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR <= '" & Me.TextBox2.Text.Replace("'", "''") & "' "
        End If

        If Not Me.TextBox9.Text.Length = 0 And Not Me.TextBox10.Text.Length = 0 Then
            ' Branch bounds use alias S, seller bounds V and sale date VE, so the query that
            ' receives condicion must define all three aliases.
            Me.condicion = condicion & "AND S.NUMSUCURSAL >= '" & Me.TextBox9.Text.Replace("'", "''") & "'" & _
                                       " AND S.NUMSUCURSAL <= '" & Me.TextBox10.Text.Replace("'", "''") & "' "
        End If
        If Not Me.TextBox9.Text.Length = 0 And Me.TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Me.TextBox9.Text.Replace("'", "''") & "'"
        End If
        If Me.TextBox9.Text.Length = 0 And Not Me.TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & Me.TextBox10.Text.Replace("'", "''") & "' "
        End If

        'Para la condicion de la Factura.

        If Not (Me.Fecha1.FechaCadena = "") And Not (Me.Fecha2.FechaCadena = "") Then
            ' Times 00:00:00 and 23:59:59 make both end days inclusive; FechaCadena is inserted
            ' unchanged, so its format must be one the database's CAST to DATETIME accepts.
            Me.condicion = condicion & "AND VE.FECHAVENTA  >= CAST('" & Me.Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME)" & _
                                           " AND VE.FECHAVENTA <= CAST('" & Me.Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Not (Me.Fecha1.FechaCadena = "") And (Me.Fecha2.FechaCadena = "") Then
            condicion = condicion & "AND VE.FECHAVENTA >= CAST('" & Me.Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "

        End If
        If (Me.Fecha1.FechaCadena = "") And Not (Me.Fecha2.FechaCadena = "") Then
            condicion = condicion & "AND VE.FECHAVENTA <= CAST('" & Me.Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        ' The radio choice is read here rather than in cmdMostrar_Click, so tipo only changes when
        ' a validated Mostrar runs.
        If RadioButton1.Checked = True Then
            tipo = 0
        Else
            tipo = 1
        End If
    End Sub

    ''' <summary>
    ''' CheckBox1 only picks the report layout, summary when clear and detail when checked; both get
    ''' the same data call with the codes, descriptions, dates, both amounts, condicion and
    ''' TextBox3.
    ''' </summary>
    Private Sub infRangoComisionVendedor()
        Ver = New VerInformes
        If CheckBox1.Checked = False Then
            reporte = New Reportes.infComisionVendedorTarjetaResumen
            reporte.SetDataSource(informe.infComisionVendedorTarjeta(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, _
                                        Me.TextBox1.Text, Me.TextBox2.Text, Me.Label2.Text, Me.Label4.Text, _
                                        Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, condicion, Me.TxtMoneda2.TxtMonedaBase, Me.TextBox3.Text))
        Else
            reporte = New Reportes.infComisionVendedorTarjetaDetalle
            reporte.SetDataSource(informe.infComisionVendedorTarjeta(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, _
                                        Me.TextBox1.Text, Me.TextBox2.Text, Me.Label2.Text, Me.Label4.Text, _
                                        Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, condicion, Me.TxtMoneda2.TxtMonedaBase, Me.TextBox3.Text))
        End If
        ' Ver and reporte are replaced on each call; Show is non-modal, so this form stays usable
        ' and several report windows can be open at once.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Uses one report with no layout choice; unlike the seller report it passes
    ''' condicionDevolucion and neither TxtMoneda2 nor TextBox3.
    ''' </summary>
    Private Sub infRangoComisionSupervisor()
        Ver = New VerInformes
        reporte = New Reportes.infComisionSupervisor
        reporte.SetDataSource(informe.infComisionSupervisor(Me.TextBox9.Text, Me.TextBox10.Text, Me.Label18.Text, Me.Label20.Text, _
                               Me.TextBox1.Text, Me.TextBox2.Text, Me.Label2.Text, Me.Label4.Text, _
                               Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TxtMoneda1.TxtMonedaBase, condicion, condicionDevolucion))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

End Class
