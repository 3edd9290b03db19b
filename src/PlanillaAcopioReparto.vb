' Lets the user choose from/to ranges for branch, business line, product, customer, seller, ACOPIO
' date, voucher type and ACOPIO number, plus a currency and exchange rate, and then shows one of
' two Crystal reports filtered by them. Load clears the fields, which also fetches the default
' currency and its rate for today, sets the captions, and restores window state and gradient
' colours from OndaNet.xml; Closing writes those settings back. Range boxes accept only characters
' found in StringCadena. Enter and the arrow keys move between boxes, and '*' opens a lookup whose
' pick arrives through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values. The Mostrar button runs Validaciones, then ArmarCondicion
' builds the SQL text in condiciones, and MovimientoVenta passes it with every field to the
' report.
Imports System.IO
Imports System.Reflection

Public Class PlanillaAcopioReparto
    ''' <summary>
    ''' SQL filter text that ArmarCondicion rebuilds from scratch on each Mostrar click and that
    ''' only MovimientoVenta reads. It is either empty or a run of clauses that each begin with AND.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal places for report amounts, set by DecimalMoneda from the chosen currency. It stays
    ''' at the Integer default of 0 until a currency has been resolved.
    ''' </summary>
    Dim canDecimales As Integer
    Dim senttransferencia As SentTransferencias.Transferencias
    ''' <summary>
    ''' Set only in ColorChanged. PlanillaAcopioReparto_Closing writes these values as they stand.
    ''' </summary>
    Dim Color1 As String
    ''' <summary>
    ''' Counterpart of Color1 for BottomRightColor, stored under the form's Name followed by
    ''' "Color2".
    ''' </summary>
    Dim Color2 As String

#Region "Funciones y Procedimientos Miembros"
    ''' <summary>
    ''' Repaints with the new colours and keeps their names. PlanillaAcopioReparto_Closing writes Color1 and Color2 back,
    ''' and Configuraciones turns them into colours again with ColorGuardado.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives the name of a known colour, or the ARGB value in hex for any other
        ' colour; for example, Color.FromArgb(255, 16, 32, 48) yields "ff102030".
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient across the client area, running
    ''' from TopLeftColor at the top-left corner to BottomRightColor at the bottom-right corner.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        ' LinearGradientBrush throws when the rectangle has zero width or height, as happens while
        ' the form is minimized. The empty Catch skips painting for that pass.
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch e1 As Exception
        Finally
            ' b is still Nothing if the brush constructor threw, so it is disposed only when it
            ' was actually created.
            If Not (b Is Nothing) Then
                b.Dispose()
            End If
        End Try
    End Sub
    Private Sub PlanillaAcopioReparto_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Forces a full repaint, so the gradient is recomputed for the new client size instead of
        ' only the newly exposed strip being drawn.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads per-form settings from OndaNet.xml and applies them. It only reads, and
    ''' PlanillaAcopioReparto_Closing writes the same keys back.
    ''' </summary>
    Private Sub Configuraciones()
        Dim AppPath As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim xDoc As New System.Xml.XmlDocument()
        Dim xItem As System.Xml.XmlNode
        Dim temp As String = AppPath.Location
        Dim UserFile As String = temp
        ' The file is looked for in the folder of the running assembly, not in the working
        ' directory.
        UserFile = IO.Path.GetDirectoryName(temp)
        Dim myConfigFile As New IO.FileInfo(UserFile + "\OndaNet.xml")
        xDoc.Load(myConfigFile.FullName)
        ' Only direct children of configuration/Usuario are scanned. A missing file, a missing
        ' node, or an add element without a key or value attribute raises an exception, which
        ' leaves this method and reaches the Load handler.
        For Each xItem In xDoc("configuration")("Usuario")
            If xItem.Name = "add" Then
                ' Keys must match the form's Name exactly. The bare name holds the window state,
                ' and the name followed by Color1 or Color2 holds a colour; for a form named
                ' PlanillaAcopioReparto, the key read here is PlanillaAcopioRepartoColor1.
                If xItem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the value "1" maximizes the form. Any other value, including "0" or an
                    ' empty one, gives the Normal state.
                    If xItem.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If xItem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = ColorGuardado(xItem.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xItem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = ColorGuardado(xItem.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones over the same file and nodes, but writes values instead of reading
    ''' them. It updates only add entries that already exist and creates no new keys, so a form with
    ''' no entries in OndaNet.xml saves nothing.
    ''' </summary>
    Private Sub PlanillaAcopioReparto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim AppPath As [Assembly] = [Assembly].GetExecutingAssembly()
        Dim xDoc As New System.Xml.XmlDocument()
        Dim xItem As System.Xml.XmlNode
        Dim temp As String = AppPath.Location
        Dim UserFile As String = temp
        UserFile = IO.Path.GetDirectoryName(temp)
        Dim myConfigFile As New IO.FileInfo(UserFile + "\OndaNet.xml")
        xDoc.Load(myConfigFile.FullName)
        For Each xItem In xDoc("configuration")("Usuario")
            If xItem.Name = "add" Then
                If xItem.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized form counts as not maximized and is stored as "0".
                    If Me.WindowState = Windows.Forms.FormWindowState.Maximized Then
                        xItem.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xItem.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xItem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xItem.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xItem.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xItem.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is rewritten. A load or save failure raises an exception out of the
        ' Closing handler.
        xDoc.Save(myConfigFile.FullName)
    End Sub

    ''' <summary>
    ''' Closes the form when Esc (character code 27) is pressed. Texto attaches this method to the
    ''' form's KeyPress, so each extra call to Texto adds another subscription.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns every criterion to its starting state: range boxes and description labels empty,
    ''' both dates set to today, the title repeated on every page, the acopio report selected, and
    ''' the default currency reloaded. cmdLimpiar uses it too.
    ''' </summary>
    Public Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""

        Label17.Text = ""
        Label20.Text = ""
        Label23.Text = ""
        Label25.Text = ""
        Label28.Text = ""
        Label29.Text = ""
        Label18.Text = ""
        Label21.Text = ""
        Label30.Text = ""
        Label33.Text = ""
        Label5.Text = ""
        Label7.Text = ""
        Label15.Text = ""
        Label14.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()

        ' FlatCheckBox1 sets the Titulo flag in MovimientoVenta, and FlatCheckBox2 chooses
        ' infPlanillaReparto over infPlanillaAcopioReparto there.
        FlatCheckBox1.Checked = True
        FlatCheckBox2.Checked = False

        ' After this line both dates are filled. ArmarCondicion then limits A.FECHAACOPIO to the
        ' single day of today unless the user changes either date.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        ' Puts the shared lookup key back to zero, the value the KeyPress handlers treat as
        ' "nothing picked". It is stored as the string "0" but compared numerically against 0.
        Campo_clave_tablas = CStr(0)
        ' Must come after the dates are set, because MonedaCotizacion looks up the rate for
        ' Fecha2's date. TextBox19, Label12 and TxtMoneda1 are not cleared above; this call
        ' overwrites them when a default currency exists.
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    Public Sub Texto()
        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"
        Label26.Text = "Desde Línea Negocio"
        Label27.Text = "Hasta Línea Negocio"
        Label4.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"
        Label3.Text = "Desde Cliente"
        Label2.Text = "Hasta Cliente"
        Label13.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"

        FlatCheckBox1.Text = "Título en Todas las Páginas"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' Salir is attached here, not through Handles, so it becomes active only once Texto has
        ' run.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
#End Region

    ''' <summary>
    ''' Limpiar fills the dates, currency and rate before any report can be requested.
    ''' Configuraciones runs last, so the saved window state and colours replace whatever the
    ''' earlier steps left.
    ''' </summary>
    Private Sub PlanillaAcopioReparto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call Limpiar()
        Call Texto()
        Call Configuraciones()
    End Sub

    ''' <summary>
    ''' Typing rules shared by the range boxes: a character missing from StringCadena is zeroed and
    ''' swallowed, so Enter (13) and '*' (42) act only if StringCadena contains them. Enter moves to
    ''' TextBox2. '*' opens the branch lookup and, when a row was picked (Campo_clave_tablas
    ''' nonzero), copies its key into Tag, its number into Text and its description into Label18.
    ''' The '*' itself is swallowed in every case.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' Handled = True stops the TextBox from inserting the character; every rejected or
        ' consumed key ends up here.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the Hasta branch: Enter goes to TextBox13, and a lookup pick fills Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Desde business line: the lookup reads LINEANEGOCIO, fills Label28, and Enter goes to
    ''' TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox14.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Hasta business line: a pick fills Label29, and Enter goes to TextBox7.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("LINEANEGOCIO", "DESLINEANEGOCIO", "CODLINEANEGOCIO", "NUMLINEANEGOCIO", "Buscar Línea Negocio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product lookup whose number column is CODIGOBARRA, so Text receives the barcode that
    ''' ArmarCondicion compares against PR.CODIGOBARRA. The later arguments pair extra columns with
    ''' captions: CODIGOORIGINAL, and FECHAINGRESO formatted with SQL Server style 103 (dd/mm/yyyy).
    ''' A pick fills Label21.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Hasta product: a pick fills Label33, and Enter goes to TextBox3.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Customer lookup showing APELLIDO as the description, plus NOMBRE, NUMCEDULA, RUC and
    ''' FECHAINGRESO as extra captioned columns. A pick fills Label7, and Enter goes to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Hasta customer: a pick fills Label5, and Enter goes to TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Seller lookup over VENDEDOR aliased V. The extra column pulls DESUSUARIO from USUARIO
    ''' through a subquery, and ISNULL turns a missing user into ''. A pick fills Label15.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Hasta seller: a pick fills Label14, and Enter goes on to the first date.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            Fecha1.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' There is no StringCadena filter here, so the date control takes its own input. '*' only
    ''' shows Fecha1.Mensaje and is not marked handled, so the control still receives it.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    ''' <summary>
    ''' Enter moves from the Hasta date to the currency box.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If
        If KeyAscii = 42 Then
            Call Mensaje(Fecha2.Mensaje)
        End If
    End Sub


    ''' <summary>
    ''' Currency lookup. Tag receives CODMONEDA, which DecimalMoneda, MonedaCotizacion and the
    ''' report's first argument all read. A pick here does not refresh decimals or rate; that
    ''' happens in TextBox19_Validated when the box is validated.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The rate box has the character filter and Enter handling but no lookup. Enter continues to
    ''' the voucher-type range.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows walk the same order as Enter. Down from TextBox12 wraps to TextBox1,
    ''' but Up from TextBox1 jumps to TxtMoneda1, so the Up cycle never reaches TextBox9 through
    ''' TextBox12.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The date controls take part in the same arrow-key chain, between TextBox6 and TextBox19.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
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
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run before MovimientoVenta because the report reads condiciones. Nothing
    ''' is built or shown when Validaciones returns False.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Me.Validaciones Then
            Call ArmarCondicion()
            Call MovimientoVenta()
        End If
    End Sub

    ''' <summary>
    ''' Builds the chosen report from the current form values and shows it in a new viewer window.
    ''' </summary>
    Private Sub MovimientoVenta()
        ' 1 when the title should repeat on every page, 0 otherwise; passed to the report
        ' unchanged.
        Dim Titulo As Byte
        If FlatCheckBox1.Checked Then
            Titulo = 1
        Else
            Titulo = 0
        End If

        ' A new viewer is created on each call, so every Mostrar click opens another window.
        ver = New VerInformes

        ' Unchecked FlatCheckBox2 gives the acopio-and-delivery report, and checked gives the
        ' delivery-only report. Both receive the identical argument list, so any change to the
        ' list has to be made in both calls.
        If Not FlatCheckBox2.Checked Then
            reporte = New Reportes.infPlanillaAcopioReparto
            ' Argument order: currency key and description, rate text and canDecimales; then each
            ' from/to pair as entered number plus description label; then both dates as
            ' FechaCadena, condiciones, Titulo, and finally the voucher-type and acopio-number
            ' ranges.
            reporte.SetDataSource(informe.infPlanillaAcopioReparto(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, _
            TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, TextBox13.Text, Label28.Text, TextBox14.Text, Label29.Text, TextBox3.Text, Label7.Text, _
            TextBox4.Text, Label5.Text, TextBox5.Text, Label15.Text, TextBox6.Text, Label14.Text, TextBox7.Text, Label21.Text, TextBox8.Text, Label33.Text, _
            Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, Titulo, TextBox9.Text, Label17.Text, TextBox10.Text, Label20.Text, TextBox11.Text, TextBox12.Text))
        Else
            reporte = New Reportes.infPlanillaReparto
            reporte.SetDataSource(informe.infPlanillaReparto(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, _
            TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, TextBox13.Text, Label28.Text, TextBox14.Text, Label29.Text, TextBox3.Text, Label7.Text, _
            TextBox4.Text, Label5.Text, TextBox5.Text, Label15.Text, TextBox6.Text, Label14.Text, TextBox7.Text, Label21.Text, TextBox8.Text, Label33.Text, _
            Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, Titulo, TextBox9.Text, Label17.Text, TextBox10.Text, Label20.Text, TextBox11.Text, TextBox12.Text))
        End If

        ' The group tree is hidden and the viewer is maximized before it is shown.
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the text stays inside the '...' literal that ArmarCondicion
    ''' wraps around it; for example, a'b becomes a''b. Nothing else is changed, and a Nothing
    ''' argument throws.
    ''' </summary>
    Private Function EscaparComillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Each criterion pair has three exclusive cases: both boxes filled gives a closed range, only
    ''' Desde gives &gt;=, only Hasta gives &lt;=, and two empty boxes add nothing. For example,
    ''' TextBox1 "2" with TextBox2 empty appends "AND S.NUMSUCURSAL &gt;= '2' ". Values are compared
    ''' as quoted strings, and the aliases S, LN, PR, CL, VE, A and T must exist in the query that
    ''' receives this text.
    ''' </summary>
    Private Sub ArmarCondicion()

        ' Reset first, so clauses from an earlier click never accumulate.
        condiciones = ""

        If Not TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
            condiciones &= "AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox1.Text.Trim) & "' AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox2.Text.Trim) & "' "
        End If

        If Not TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones &= "AND S.NUMSUCURSAL >= '" & EscaparComillas(TextBox1.Text.Trim) & "' "
        End If

        If TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
            condiciones &= "AND S.NUMSUCURSAL <= '" & EscaparComillas(TextBox2.Text.Trim) & "' "
        End If

        If Not TextBox13.Text.Trim.Length = 0 And Not TextBox14.Text.Trim.Length = 0 Then
            condiciones &= "AND LN.NUMLINEANEGOCIO >= '" & EscaparComillas(TextBox13.Text.Trim) & "' AND LN.NUMLINEANEGOCIO <= '" & EscaparComillas(TextBox14.Text.Trim) & "' "
        End If
        If Not TextBox13.Text.Trim.Length = 0 And TextBox14.Text.Trim.Length = 0 Then
            condiciones &= "AND LN.NUMLINEANEGOCIO >= '" & EscaparComillas(TextBox13.Text.Trim) & "' "
        End If
        If TextBox13.Text.Trim.Length = 0 And Not TextBox14.Text.Trim.Length = 0 Then
            condiciones &= "AND LN.NUMLINEANEGOCIO <= '" & EscaparComillas(TextBox14.Text.Trim) & "' "
        End If

        If Not TextBox7.Text.Trim.Length = 0 And Not TextBox8.Text.Trim.Length = 0 Then
            condiciones &= "AND PR.CODIGOBARRA >= '" & EscaparComillas(TextBox7.Text.Trim) & "' AND PR.CODIGOBARRA <= '" & EscaparComillas(TextBox8.Text.Trim) & "' "
        End If

        If Not TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones &= "AND PR.CODIGOBARRA >= '" & EscaparComillas(TextBox7.Text.Trim) & "' "
        End If

        If TextBox7.Text.Trim.Length = 0 And Not TextBox8.Text.Trim.Length = 0 Then
            condiciones &= "AND PR.CODIGOBARRA <= '" & EscaparComillas(TextBox8.Text.Trim) & "' "
        End If

        If Not TextBox3.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            condiciones &= "AND CL.NUMCLIENTE >= '" & EscaparComillas(TextBox3.Text.Trim) & "' AND CL.NUMCLIENTE <= '" & EscaparComillas(TextBox4.Text.Trim) & "' "
        End If

        If Not TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones &= "AND CL.NUMCLIENTE >= '" & EscaparComillas(TextBox3.Text.Trim) & "' "
        End If

        If TextBox3.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            condiciones &= "AND CL.NUMCLIENTE <= '" & EscaparComillas(TextBox4.Text.Trim) & "' "
        End If

        If Not TextBox5.Text.Trim.Length = 0 And Not TextBox6.Text.Trim.Length = 0 Then
            condiciones &= "AND VE.NUMVENDEDOR >= '" & EscaparComillas(TextBox5.Text.Trim) & "' AND VE.NUMVENDEDOR <= '" & EscaparComillas(TextBox6.Text.Trim) & "' "
        End If
        If Not TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length = 0 Then
            condiciones &= "AND VE.NUMVENDEDOR >= '" & EscaparComillas(TextBox5.Text.Trim) & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And Not TextBox6.Text.Trim.Length = 0 Then
            condiciones &= "AND VE.NUMVENDEDOR <= '" & EscaparComillas(TextBox6.Text.Trim) & "' "
        End If

        ' Emptiness is tested on Text, but the SQL uses FechaCadena, which is the string CAST to
        ' DATETIME. Both bounds are inclusive.
        If Not Fecha1.Text.Trim.Length = 0 And Not Fecha2.Text.Trim.Length = 0 Then
            condiciones &= "AND A.FECHAACOPIO >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND A.FECHAACOPIO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Not Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones &= "AND A.FECHAACOPIO >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length = 0 And Not Fecha2.Text.Trim.Length = 0 Then
            condiciones &= "AND A.FECHAACOPIO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        ' These last two pairs test Length without Trim and insert the text untrimmed, unlike the
        ' pairs above, so a box holding only spaces counts as filled.
        If Not TextBox9.Text.Length = 0 And Not TextBox10.Text.Length = 0 Then
            condiciones &= "AND T.NUMTIPOCOMPRO >= '" & EscaparComillas(TextBox9.Text) & "' AND T.NUMTIPOCOMPRO <= '" & EscaparComillas(TextBox10.Text) & "' "
        End If
        If Not TextBox9.Text.Length = 0 And TextBox10.Text.Length = 0 Then
            condiciones &= "AND T.NUMTIPOCOMPRO >= '" & EscaparComillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And Not TextBox10.Text.Length = 0 Then
            condiciones &= "AND T.NUMTIPOCOMPRO <= '" & EscaparComillas(TextBox10.Text) & "' "
        End If

        ' Acopio number range on A.NUMACOPIO, using the number typed or picked in TextBox11 and
        ' TextBox12.
        If Not TextBox11.Text.Length = 0 And Not TextBox12.Text.Length = 0 Then
            condiciones &= "AND A.NUMACOPIO >= '" & EscaparComillas(TextBox11.Text) & "' AND A.NUMACOPIO <= '" & EscaparComillas(TextBox12.Text) & "' "
        End If
        If Not TextBox11.Text.Length = 0 And TextBox12.Text.Length = 0 Then
            condiciones &= "AND A.NUMACOPIO >= '" & EscaparComillas(TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And Not TextBox12.Text.Length = 0 Then
            condiciones &= "AND A.NUMACOPIO <= '" & EscaparComillas(TextBox12.Text) & "' "
        End If


    End Sub

    ''' <summary>
    ''' Stops at the first problem: it shows a message, focuses the box to correct and returns
    ''' False; True means every check passed. From/to pairs are compared as text, not numbers, so
    ''' From "10" with To "9" passes because "1" sorts before "9", while "9" to "10" is rejected.
    ''' Voucher-type and acopio ranges are not checked here.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If Not TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If Not TextBox13.Text.Trim.Length = 0 And Not TextBox14.Text.Trim.Length = 0 Then
            If TextBox13.Text > TextBox14.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox14.Focus()
                Return False
            End If
        End If

        If Not TextBox7.Text.Trim.Length = 0 And Not TextBox8.Text.Trim.Length = 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If

        If Not TextBox3.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        If Not TextBox5.Text.Trim.Length = 0 And Not TextBox6.Text.Trim.Length = 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If

        ' Currency and rate are both required. ElseIf means only the first missing one is reported
        ' per click.
        If TextBox19.Text.Trim = "" Then
            Call Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Return False
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Call Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        End If

        ' Dates are compared as FechaDate values, not as text, and only when both FechaCadena
        ' strings are non-empty.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Call Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each range box, when validated, hands itself, its description label, the number column, the
    ''' table, the description expression and EmpCodigo to funcion.descripcion_rango, and passes the
    ''' result to Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox13, Label28, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub

    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox14, Label29, "NUMLINEANEGOCIO", "LINEANEGOCIO", "DESLINEANEGOCIO", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox7, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox8, Label33, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' For customers the description expression joins the trimmed APELLIDO and NOMBRE with two
        ' spaces between them.
        Call Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox4, Label5, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo))
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox5, Label15, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox6, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' After the currency check, an empty box falls back to the default currency. Otherwise
    ''' DecimalMoneda runs first, so TxtMonedaDecimales is already set when MonedaCotizacion writes
    ''' the rate into TxtMoneda1.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            Call MonedaPredeterminada()
        Else
            Call DecimalMoneda()
            Call MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Takes the first row of the "Table" result from funcion.Predeterminado and fills
    ''' TextBox19.Tag, TextBox19.Text and Label12, then the decimals and rate. With no rows, Rows(0)
    ''' throws, the Catch skips the remaining steps, and Finally warns only if TextBox19 is still
    ''' empty, so a currency already in the box suppresses the warning.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New DataTable
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = dt.Rows(0)!CODMONEDA
            TextBox19.Text = dt.Rows(0)!NUMMONEDA
            Label12.Text = dt.Rows(0)!DESMONEDA
            DecimalMoneda()
            Call MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then
                Call Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the rate for the currency in TextBox19.Tag on the Hasta date (Fecha2) and writes
    ''' COTIZACION1VENTA from the first row into TxtMoneda1. A missing row is caught, and Finally
    ''' warns when the box is empty or holds zero, naming the date that was used.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New DataTable
            dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dt.Rows(0)!COTIZACION1VENTA)
        Catch ex As Exception
        Finally
            If TxtMoneda1.Text = "" OrElse CDbl(TxtMoneda1.Text) = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Sets two independent precisions. TxtMoneda1 follows funcion.DecimalPrincipal for EmpCodigo,
    ''' while canDecimales, which is sent to the report, follows the chosen currency's DECIMALES
    ''' column. For example, with DecimalPrincipal True and DECIMALES "0", the rate box shows
    ''' CANDECIMALESIMPORTE places but report amounts use 0.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Any DECIMALES result other than the string "0", including an empty one, gives
        ' CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' The voucher-type range boxes describe themselves from TIPOCOMPROBANTE.DESCOMPROBANTE, keyed
    ''' by NUMTIPOCOMPRO, into Label17 and Label20.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox9, Label17, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub

    ''' <summary>
    ''' For acopio numbers the description shown is FECHAACOPIO formatted with SQL Server style 103
    ''' (dd/mm/yyyy), written into Label23 or Label25.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox11, Label23, "NUMACOPIO", "ACOPIO", "CONVERT(VARCHAR(10),FECHAACOPIO,103)", EmpCodigo))
    End Sub

    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox12, Label25, "NUMACOPIO", "ACOPIO", "CONVERT(VARCHAR(10),FECHAACOPIO,103)", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Up from the first voucher box returns to the rate box, which mirrors Down from TxtMoneda1.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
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
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from the last box wraps to TextBox1, closing the Down cycle.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Voucher-type lookup: Tag receives CODCOMPROBANTE and Text receives NUMTIPOCOMPRO, which
    ''' ArmarCondicion compares against T.NUMTIPOCOMPRO. A pick fills Label17, and Enter goes to
    ''' TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label17.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Hasta voucher type: a pick fills Label20, and Enter goes to TextBox11.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox11.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Acopio lookup over ACOPIO joined to TIPOCOMPROBANTE and VENDEDOR. Its description is voucher
    ''' type and acopio number joined by " - ", with extra columns for V.DESVENDEDOR captioned
    ''' Repartidor and the date in style 103. It is the only lookup here that passes a sixth
    ''' argument, "A.CODEMPRESA = ". A pick fills Label23.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("ACOPIO A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            " INNER JOIN VENDEDOR V ON V.CODVENDEDOR = A.CODVENDEDOR", _
            "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(A.NUMACOPIO)", "A.CODACOPIO", "A.NUMACOPIO", "Buscar Acopio", _
            "A.CODEMPRESA = ", "", "", "V.DESVENDEDOR", "Repartidor", "CONVERT(VARCHAR(10), A.FECHAACOPIO, 103)", "Fecha", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Hasta acopio, the end of the Enter chain: Enter moves focus to cmdMostrar, and a pick fills
    ''' Label25.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("ACOPIO A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
            " INNER JOIN VENDEDOR V ON V.CODVENDEDOR = A.CODVENDEDOR", _
            "RTRIM(TC.NUMTIPOCOMPRO) + ' - ' + RTRIM(A.NUMACOPIO)", "A.CODACOPIO", "A.NUMACOPIO", "Buscar Acopio", _
            "A.CODEMPRESA = ", "", "", "V.DESVENDEDOR", "Repartidor", "CONVERT(VARCHAR(10), A.FECHAACOPIO, 103)", "Fecha", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
