''' <summary>
''' Windows form that lets a user pick client, seller and client-type ranges and then changes the
''' credit limit of every matching client, either by a fixed amount or by a percentage. The six
''' range boxes feed two filter builders: armar_condiciones makes the unaliased filter that Procesar
''' passes to sentLimiteCredito.Actualizar after the user answers Yes in frmMensaje, and
''' ArmarCondicion makes the C.-aliased filter that CargarDetalle passes to Cargar_Grilla to preview
''' rows in dgDetalle. Load must run Texto before anything touches dtDetalle, because Texto builds
''' that table. Window state and the two gradient colours are read from ElriVo.xml on load and
''' written back on closing, and Color1 and Color2 hold the colour names between those two steps.
''' </summary>
Public Class ActualizarLimiteCredito
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data object behind both database calls on this form: Actualizar applies the change in
    ''' Procesar, and Cargar_Grilla fills the preview in CargarDetalle.
    ''' </summary>
    Private sentLimiteCredito As New sentLimiteCredito.LimiteCredito
    ''' <summary>
    ''' Preview table. MakeTableDetalle creates it empty, and CargarDetalle replaces it with
    ''' whatever Cargar_Grilla returns.
    ''' </summary>
    Dim dtDetalle As DataTable
    Dim i As Integer
    ''' <summary>
    ''' Filter text for the update, built by armar_condiciones. Column names are unqualified, and
    ''' each fragment starts with AND.
    ''' </summary>
    Dim condiciones As String
    ''' <summary>
    ''' Filter text for the preview, built by ArmarCondicion. It holds the same tests as
    ''' condiciones, but with every client column prefixed by the C. alias.
    ''' </summary>
    Dim condicion As String
    Dim condicion1 As String
    ''' <summary>
    ''' Number sent to Actualizar. It is read from whichever amount box the radio buttons have
    ''' enabled.
    ''' </summary>
    Dim importes As Decimal
    ''' <summary>
    ''' 0 when the update is by amount (FlatRadioButton1) and 1 when it is by percentage. It travels
    ''' to Actualizar together with importes.
    ''' </summary>
    Dim modo As Integer
    ''' <summary>
    ''' Decimal count passed to Cargar_Grilla. Texto sets it to 0 when the currency has no decimals,
    ''' and to CANDECIMALESCANTIDAD otherwise.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Colour names for the top-left and bottom-right gradient ends. They are kept as strings so
    ''' the closing handler can write them straight into the XML value attributes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Repaints with the new colours and keeps their names so ActualizarLimiteCredito_Closing can write them to the
    ''' settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, _
TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient, running from TopLeftColor to
    ''' BottomRightColor, in place of the normal background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim linearGradientBrush As Drawing.Brush
        ' The empty Catch skips painting when the brush cannot be built, for example when the
        ' client rectangle has no size while the form is minimized. The Finally still disposes any
        ' brush that was created.
        Try
            linearGradientBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linearGradientBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not linearGradientBrush Is Nothing Then
                linearGradientBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid style so the description column tracks the new form width. Refresh then
    ''' repaints the gradient over the new client area.
    ''' </summary>
    Private Sub ActualizarLimiteCredito_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Any exception from restyling is ignored, so a resize never stops the repaint that
        ' follows.
        Try
            Me.MakeStyleDetalle()
        Catch ex As Exception
        End Try

        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. Entries under configuration/Usuario are keyed
    ''' by the form name. The plain key holds "1" for maximized and anything else for normal, and
    ''' the keys ending in Color1 and Color2 hold names for ColorGuardado. The file and these nodes
    ''' must exist, or loading throws.
    ''' </summary>
    Private Sub Configuraciones()
        Dim ensamblado As System.Reflection.Assembly
        ensamblado = System.Reflection.Assembly.GetExecutingAssembly()
        Dim fi As System.IO.FileInfo
        Dim unidad As String = ensamblado.Location
        Dim unidad2 As String = unidad
        unidad2 = System.IO.Path.GetDirectoryName(unidad)
        fi = New System.IO.FileInfo(unidad2 & "\ElriVo.xml")
        Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        ' With no resolver, any external DTD or entity reference in the settings file is not
        ' fetched during loading.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fi.FullName)
        For Each nodoApp As System.Xml.XmlNode In xmlDoc("configuration")("Usuario")
            If (nodoApp.Name = "add") Then
                If (nodoApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If (nodoApp.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If (nodoApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1") Then
                    Me.TopLeftColor.Color = ColorGuardado(nodoApp.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If (nodoApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2") Then
                    Me.BottomRightColor.Color = ColorGuardado(nodoApp.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
        ' Captures the names even when no ColorChanged event has fired. Without this, closing
        ' would write empty strings for colours the user never touched. If the file has no colour
        ' entry, the form's default colours are saved instead.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Writes the window state and the current colour names back into ElriVo.xml while the form
    ''' closes. Only add entries whose key already exists are updated; a missing key is not created.
    ''' A missing file or a missing configuration/Usuario node makes Load throw here, as it does
    ''' when the form opens.
    ''' </summary>
    Private Sub ActualizarLimiteCredito_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As System.Reflection.Assembly
        ensamblado = System.Reflection.Assembly.GetExecutingAssembly()
        Dim fi As System.IO.FileInfo
        Dim unidad As String = ensamblado.Location
        Dim unidad2 As String = unidad
        unidad2 = System.IO.Path.GetDirectoryName(unidad)
        fi = New System.IO.FileInfo(unidad2 & "\ElriVo.xml")
        Dim xmlDoc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load(fi.FullName)

        For Each nodoApp As System.Xml.XmlNode In xmlDoc("configuration")("Usuario")
            If (nodoApp.Name = "add") Then
                If (nodoApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    ' Maximized is stored as "1" and any other state as "0", which matches the "1"
                    ' test in Configuraciones.
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        nodoApp.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodoApp.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If (nodoApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1") Then
                    ' Color1 and Color2 are set in Configuraciones and ColorChanged.
                    nodoApp.Attributes.GetNamedItem("value").Value = Me.Color1
                End If

                If (nodoApp.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2") Then
                    nodoApp.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' Saves to the same path it loaded from, so every other entry in the file stays as it was
        ' read.
        xmlDoc.Save(fi.FullName)
    End Sub


    ''' <summary>
    ''' Closes the form when Escape is pressed. Escape's character code and Keys.Escape are both 27.
    ''' Texto attaches this handler to the form's own KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub
    ''' <summary>
    ''' Resets every range box, description label and amount box, and selects mode by amount.
    ''' Setting FlatRadioButton1.Checked raises CheckedChanged when the mode changes, and that
    ''' handler clears and locks TxtMoneda2. Only TextBox1.Tag is reset to 0.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Tag = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        Label9.Text = ""
        Label10.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        FlatRadioButton1.Checked = True
        dgDetalle.Visible = False
        ' UnSelect can fail when the grid has no current row or no data source. Such an exception
        ' is ignored so clearing always completes.
        Try
            dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
        Catch ex As Exception
        End Try
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets up labels, captions and tooltips, and creates dtDetalle before any call to
    ''' CargarDetalle. It also picks the decimal settings for the two amount boxes and attaches
    ''' Salir to the form's KeyPress.
    ''' </summary>
    Private Sub Texto()
        MakeTableDetalle()
        Label1.Text = "Desde Cliente"
        Label2.Text = "Hasta Cliente"
        Label4.Text = "Desde Vendedor"
        Label5.Text = "Hasta Vendedor"
        Label6.Text = "Desde Tipo de Cliente"
        Label7.Text = "Hasta Tipo de Cliente"
        Label3.Text = "Importe"
        Label8.Text = "Porcentaje"
        Label15.Text = "Tipo"
        FlatRadioButton1.Text = "Por Importe"
        FlatRadioButton2.Text = "Por Porcentaje"
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        cmdProceso.Text = "&Procesar"
        cmdLimpiar.Text = "&Limpiar"
        cmdDetalle.Text = "Ver &Datos"
        Tool1.SetToolTip(Me.cmdDetalle, "Muestra los Valores establecidos como parámetro")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia los parametros establecidos")

        ' When the DECIMALES lookup for currency MONEDA1 returns 0, the amount box gets no
        ' decimals and the preview receives 0. Otherwise the amount box uses CANDECIMALESIMPORTE
        ' and the preview uses CANDECIMALESCANTIDAD.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo) = 0 Then
            TxtMoneda1.TxtMonedaDecimales = 0
            canDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            canDecimales = CANDECIMALESCANTIDAD
        End If
        AddHandler Me.KeyPress, AddressOf Me.Salir

    End Sub
    ''' <summary>
    ''' The order matters. Texto must build dtDetalle and the labels first. Limpiar then resets the
    ''' inputs, and Configuraciones applies the saved window state and colours last. There is no Try
    ''' here, so a missing or malformed ElriVo.xml stops the form from loading.
    ''' </summary>
    Private Sub ActualizarLimiteCredito_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Me.Texto()
        Limpiar()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Builds the update filter, checks that the active amount box is not blank, asks for
    ''' confirmation, and then calls Actualizar once with the amount, the mode and the filter. A
    ''' blank box shows a message and returns before any dialog appears.
    ''' </summary>
    Public Sub Procesar()
        armar_condiciones()
        If FlatRadioButton1.Checked = True Then
            ' Val reads the leading numeric part of TxtMonedaBase, so "15.5" gives 15.5 and a
            ' non-numeric value gives 0. The blank check that follows tests Text, not
            ' TxtMonedaBase.
            importes = Val(TxtMoneda1.TxtMonedaBase)
            modo = 0
            If TxtMoneda1.Text = "" Then
                Mensaje("No ha ingresado un criterio de Actualización")
                TxtMoneda1.Focus()
                Exit Sub
            End If
        Else
            importes = Val(TxtMoneda2.TxtMonedaBase)
            modo = 1
            If TxtMoneda2.Text = "" Then
                Mensaje("No ha ingresado un criterio de Actualización")
                TxtMoneda2.Focus()
                Exit Sub
            End If
        End If
        Dim aux As New frmMensaje
        aux.lblMensaje.Text = "Está seguro de realizar este proceso?"
        aux.ShowDialog()
        ' Only a Yes result runs the update. Any other result returns focus to the process button.
        If aux.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' On success Limpiar clears all filters, so the next run starts from empty ranges. On
            ' failure the inputs stay as they were, so the user can retry.
            If Me.sentLimiteCredito.Actualizar(importes, modo, condiciones, UsuCodigo, EmpCodigo) = True Then
                Mensaje("Proceso realizado correctamente")
                Limpiar()
            Else
                Mensaje("El proceso no se ha realizado")
            End If
        Else
            Me.cmdProceso.Focus()
        End If
        aux.Dispose()
        ' Resets the caption so the next click on cmdDetalle takes its show branch and reloads the
        ' preview.
        cmdDetalle.Text = "Ver &Datos"
    End Sub
    ''' <summary>
    ''' Doubles each single quote so the typed value stays inside its quoted SQL literal. For
    ''' example, O'Neil becomes O''Neil.
    ''' </summary>
    Private Function Comillas(ByVal texto As String) As String
        Return texto.Replace("'", "''")
    End Function
    ''' <summary>
    ''' For each of the three ranges it chooses one of three forms: both ends, from only, or up to
    ''' only. Blank pairs add nothing, and all six boxes blank gives an empty string. For example,
    ''' TextBox1 "100" with TextBox2 blank gives AND NUMCLIENTE &gt;= '100'. Seller and client-type
    ''' ranges are tested through subqueries on NUMVENDEDOR and NUMTIPOCLIENTE, and the matching
    ''' codes are kept.
    ''' </summary>
    Private Sub armar_condiciones()
        condiciones = ""
        ' And in VB does not short-circuit, so both lengths are always read. The three If blocks
        ' for each pair are mutually exclusive, so at most one fragment is added per range.
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            condiciones += "AND NUMCLIENTE >= '" + Comillas(Me.TextBox1.Text) + "' AND NUMCLIENTE <= '" + Comillas(Me.TextBox2.Text) + "' "
        End If
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length = 0 Then
            condiciones += "AND NUMCLIENTE >= '" + Comillas(Me.TextBox1.Text) + "'"
        End If
        If Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length <> 0 Then
            condiciones += "AND NUMCLIENTE <= '" + Comillas(Me.TextBox2.Text) + "' "
        End If
        If Me.TextBox3.Text.Length <> 0 And Me.TextBox4.Text.Length <> 0 Then
            condiciones += "AND CODVENDEDOR IN(SELECT CODVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR >= '" + Comillas(Me.TextBox3.Text) + "') AND CODVENDEDOR IN(SELECT CODVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR <= '" + Comillas(Me.TextBox4.Text) + "') "
        End If
        If Me.TextBox3.Text.Length <> 0 And Me.TextBox4.Text.Length = 0 Then
            condiciones += "AND CODVENDEDOR IN(SELECT CODVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR >= '" + Comillas(Me.TextBox3.Text) + "')"
        End If
        If Me.TextBox3.Text.Length = 0 And Me.TextBox4.Text.Length <> 0 Then
            condiciones += "AND CODVENDEDOR IN(SELECT CODVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR <= '" + Comillas(Me.TextBox4.Text) + "') "
        End If
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length <> 0 Then
            condiciones += "AND CODTIPOCLIENTE IN(SELECT CODTIPOCLIENTE FROM TIPOCLIENTE WHERE NUMTIPOCLIENTE >= '" + Comillas(Me.TextBox5.Text) + "') AND CODTIPOCLIENTE IN(SELECT CODTIPOCLIENTE FROM TIPOCLIENTE WHERE NUMTIPOCLIENTE <= '" + Comillas(Me.TextBox6.Text) + "') "
        End If
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length = 0 Then
            condiciones += "AND CODTIPOCLIENTE IN(SELECT CODTIPOCLIENTE FROM TIPOCLIENTE WHERE NUMTIPOCLIENTE >= '" + Comillas(Me.TextBox5.Text) + "')"
        End If
        If Me.TextBox5.Text.Length = 0 And Me.TextBox6.Text.Length <> 0 Then
            condiciones += "AND CODTIPOCLIENTE IN(SELECT CODTIPOCLIENTE FROM TIPOCLIENTE WHERE NUMTIPOCLIENTE <= '" + Comillas(Me.TextBox6.Text) + "') "
        End If

    End Sub
    ''' <summary>
    ''' Same range logic as armar_condiciones, with every client column qualified as C. to suit the
    ''' preview query. It also clears condicion1.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicion1 = ""
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            condicion += "AND C.NUMCLIENTE >= '" + Comillas(Me.TextBox1.Text) + "' AND C.NUMCLIENTE <= '" + Comillas(Me.TextBox2.Text) + "' "
        End If
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length = 0 Then
            condicion += "AND C.NUMCLIENTE >= '" + Comillas(Me.TextBox1.Text) + "'"
        End If
        If Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length <> 0 Then
            condicion += "AND C.NUMCLIENTE <= '" + Comillas(Me.TextBox2.Text) + "' "
        End If
        If Me.TextBox3.Text.Length <> 0 And Me.TextBox4.Text.Length <> 0 Then
            condicion += "AND C.CODVENDEDOR IN(SELECT CODVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR >= '" + Comillas(Me.TextBox3.Text) + "') AND C.CODVENDEDOR IN(SELECT CODVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR <= '" + Comillas(Me.TextBox4.Text) + "') "
        End If
        If Me.TextBox3.Text.Length <> 0 And Me.TextBox4.Text.Length = 0 Then
            condicion += "AND C.CODVENDEDOR IN(SELECT CODVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR >= '" + Comillas(Me.TextBox3.Text) + "')"
        End If
        If Me.TextBox3.Text.Length = 0 And Me.TextBox4.Text.Length <> 0 Then
            condicion += "AND C.CODVENDEDOR IN(SELECT CODVENDEDOR FROM VENDEDOR WHERE NUMVENDEDOR <= '" + Comillas(Me.TextBox4.Text) + "') "
        End If
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length <> 0 Then
            condicion += "AND C.CODTIPOCLIENTE IN(SELECT CODTIPOCLIENTE FROM TIPOCLIENTE WHERE NUMTIPOCLIENTE >= '" + Comillas(Me.TextBox5.Text) + "') AND C.CODTIPOCLIENTE IN(SELECT CODTIPOCLIENTE FROM TIPOCLIENTE WHERE NUMTIPOCLIENTE <= '" + Comillas(Me.TextBox6.Text) + "') "
        End If
        If Me.TextBox5.Text.Length <> 0 And Me.TextBox6.Text.Length = 0 Then
            condicion += "AND C.CODTIPOCLIENTE IN(SELECT CODTIPOCLIENTE FROM TIPOCLIENTE WHERE NUMTIPOCLIENTE >= '" + Comillas(Me.TextBox5.Text) + "')"
        End If
        If Me.TextBox5.Text.Length = 0 And Me.TextBox6.Text.Length <> 0 Then
            condicion += "AND C.CODTIPOCLIENTE IN(SELECT CODTIPOCLIENTE FROM TIPOCLIENTE WHERE NUMTIPOCLIENTE <= '" + Comillas(Me.TextBox6.Text) + "') "
        End If

    End Sub
    ''' <summary>
    ''' Characters not found in StringCadena are swallowed. Enter moves to the next range box, and *
    ''' opens the client search. Enter and * are acted on only if StringCadena contains them,
    ''' because the filter test runs first.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = Keys.Enter Then
            Me.TextBox2.Focus()
        ElseIf KeyAscii = 42 Then
            ' After the search, a nonzero Campo_clave_tablas means a client was picked. Its key
            ' goes to Tag, its number to the box, and the label shows the trimmed surname and name
            ' joined by two spaces.
            Buscar_Tabla_Complejo("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label9.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+'  '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            ' Zeroing KeyAscii only marks the key for suppression. The actual blocking comes from
            ' e.Handled below, which keeps the * out of the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox1_KeyPress for the upper client bound. Enter moves to the seller range, and
    ''' the label joins surname and name with three spaces.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = Keys.Enter Then
            Me.TextBox3.Focus()
        ElseIf KeyAscii = 42 Then
            Buscar_Tabla_Complejo("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label10.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+'   '+RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", Campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower seller bound. The * search uses Buscar_Tabla on VENDEDOR, and the label is filled from
    ''' Campo_descripcion_tablas.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = Keys.Enter Then
            Me.TextBox4.Focus()
        ElseIf KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox3.Tag = Campo_clave_tablas
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label11.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = Keys.Enter Then
            Me.TextBox5.Focus()
        ElseIf KeyAscii = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox4.Tag = Campo_clave_tablas
                Me.TextBox4.Text = Campo_numero_tablas
                Me.Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower client-type bound. It follows the seller pattern, but searches TIPOCLIENTE.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = Keys.Enter Then
            Me.TextBox6.Focus()
        ElseIf KeyAscii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = Campo_clave_tablas
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label13.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper client-type bound. Enter moves to whichever amount box the selected mode has enabled.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        ElseIf KeyAscii = Keys.Enter Then
            If Me.FlatRadioButton1.Checked = True Then
                Me.TxtMoneda1.Focus()
            Else
                TxtMoneda2.Focus()
            End If
        ElseIf KeyAscii = 42 Then
            Buscar_Tabla("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox6.Tag = Campo_clave_tablas
                Me.TextBox6.Text = Campo_numero_tablas
                Me.Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in either amount box moves focus to the process button. Other keys pass through
    ''' untouched.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            cmdProceso.Focus()
        End If
    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            cmdProceso.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move focus around one loop: TextBox1 through TextBox6, then the active amount
    ''' box, then back to TextBox1. Setting Handled stops the key from also acting inside the box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                If Me.FlatRadioButton1.Checked = True Then
                    Me.TxtMoneda1.Focus()
                Else
                    Me.TxtMoneda2.Focus()
                End If
                e.Handled = True
            Case Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                If Me.FlatRadioButton1.Checked = True Then
                    Me.TxtMoneda1.Focus()
                Else
                    Me.TxtMoneda2.Focus()
                End If
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' The amount boxes close the loop: Up returns to TextBox6 and Down wraps to TextBox1.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    '/////////// VALIDACIONES ///////////////
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' When a range box loses focus after validation, descripcion_rango receives the box, its
        ' paired label, the number column, the table and the description expression, and Mensaje
        ' shows what it returns. The pairs are 1 with Label9 through 6 with Label14.
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label9, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+'  '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+'  '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox3, Me.Label11, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox4, Me.Label12, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox5, Me.Label13, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox6, Me.Label14, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo))
    End Sub


    ''' <summary>
    ''' Empties the current preview table, then asks Cargar_Grilla for rows that match condicion.
    ''' With rows, it binds the grid and selects the last row. With no rows, it unbinds the grid and
    ''' calls Limpiar, which also hides it.
    ''' </summary>
    Private Sub CargarDetalle()
        ' Needs dtDetalle to already exist, which Texto guarantees through MakeTableDetalle.
        dtDetalle.Rows.Clear()
        Try
            dtDetalle = Me.sentLimiteCredito.Cargar_Grilla(condicion, EmpCodigo, canDecimales)
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            MakeStyleDetalle()
            If dtDetalle.Rows.Count <> 0 Then
                dgDetalle.DataSource = dtDetalle
                Dim columna As System.Windows.Forms.DataGridCell
                ' This local i hides the field of the same name. With 5 rows it is 4, so the cell
                ' at row 4, column 0 becomes current.
                Dim i As Integer = dtDetalle.Rows.Count - 1
                columna = New DataGridCell(i, 0)
                dgDetalle.CurrentCell = columna
                cmdProceso.Focus()
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
                Limpiar()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds the table shape the grid style maps to: client number, description and limit, all
    ''' stored as strings.
    ''' </summary>
    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable("VERDETALLE")
        dtDetalle.Clear()
        Dim col0 As New DataColumn("NUMCLIENTE", GetType(String))
        Dim col1 As New DataColumn("DESCLIENTE", GetType(String))
        Dim col2 As New DataColumn("LIMCREDITO", GetType(String))
        dtDetalle.Columns.Add(col0)
        dtDetalle.Columns.Add(col1)
        dtDetalle.Columns.Add(col2)
    End Sub
    ''' <summary>
    ''' Rebuilds the single table style on each call. The description column width is the form width
    ''' minus 450, so a 900-pixel-wide form gives 450. Resize calls this method to keep that width
    ''' in step with the form.
    ''' </summary>
    Private Sub MakeStyleDetalle()
        Dim ts As New DataGridTableStyle
        ts.MappingName = "VerDetalle"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        ts.ReadOnly = True
        Dim tc As DataGridTextBoxColumn
        tc = New DataGridTextBoxColumn
        tc.MappingName = "NUMCLIENTE"
        tc.HeaderText = "Código"
        tc.Width = 100
        tc.ReadOnly = True
        ts.GridColumnStyles.Add(tc)
        tc = New DataGridTextBoxColumn
        tc.MappingName = "DESCLIENTE"
        tc.HeaderText = "Razón Social"
        tc.Width = (Me.Width - 450)
        tc.ReadOnly = True
        ts.GridColumnStyles.Add(tc)
        tc = New DataGridTextBoxColumn
        tc.MappingName = "LIMCREDITO"
        tc.HeaderText = "Límite"
        tc.Width = 150
        tc.ReadOnly = True
        ts.GridColumnStyles.Add(tc)
        ts.SelectionBackColor = Color.PaleGreen
        ts.HeaderFont = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ' Clearing first keeps exactly one style in the collection, however many times the method
        ' has run.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts)
        dgDetalle.ReadOnly = True
    End Sub
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cmdProceso.Focus()
    End Sub
    Private Sub cmdProceso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceso.Click
        Procesar()
    End Sub

    ''' <summary>
    ''' Besides clearing the inputs, this empties condicion1, which is the value cmdDetalle_Click
    ''' tests before rebuilding the preview filter.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
        condicion1 = ""
    End Sub

    ''' <summary>
    ''' The button caption doubles as the show or hide state. Within this class condicion1 is only
    ''' assigned the empty string, so ArmarCondicion runs on every show and the preview reflects the
    ''' current boxes.
    ''' </summary>
    Private Sub cmdDetalle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDetalle.Click
        If cmdDetalle.Text = "Ver &Datos" Then
            cmdDetalle.Text = "Ocultar &Datos"
            If condicion1 = "" Then
                ArmarCondicion()
            End If
            CargarDetalle()
            dgDetalle.Visible = True
        ElseIf cmdDetalle.Text = "Ocultar &Datos" Then
            dgDetalle.Visible = False
            cmdDetalle.Text = "Ver &Datos"
        End If
    End Sub

    ''' <summary>
    ''' Handles both radio buttons, so one switch can raise it twice. Each run reads only
    ''' FlatRadioButton1.Checked, so both runs give the same result. The inactive amount box is
    ''' emptied and made read-only, so Procesar and its blank check see only one mode.
    ''' </summary>
    Private Sub FlatRadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlatRadioButton1.CheckedChanged, FlatRadioButton2.CheckedChanged
        If Me.FlatRadioButton1.Checked = True Then
            TxtMoneda2.Text = ""
            TxtMoneda2.ReadOnly = True
            TxtMoneda1.ReadOnly = False
            TxtMoneda1.Focus()
        Else
            TxtMoneda1.Text = ""
            TxtMoneda1.ReadOnly = True
            TxtMoneda2.ReadOnly = False
            TxtMoneda2.Focus()
        End If

    End Sub
End Class
