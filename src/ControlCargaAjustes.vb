''' <summary>
''' Collects filter ranges for a report over the AJUSTE records: branch, voucher type, adjustment
''' number, currency, adjustment and due dates, and concept. It validates the ranges, turns them
''' into an SQL condition string and hands everything to a report opened in a separate viewer
''' window. On load it clears the inputs, picks a default report currency with its quotation, sets
''' captions and restores window state and gradient colors from ElriVo.xml; on closing it writes
''' those same settings back. Each code box keeps its selection in three places: Tag holds the key,
''' Text holds the number, and a neighbouring label holds the description. ArmarCondicion fills the
''' shared condiciones field, so it must run before Mostrar.
''' </summary>
Public Class ControlCargaAjustes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' SQL fragment built by ArmarCondicion from the filter boxes and passed to the report data
    ''' call in Mostrar. It is emptied at the start of every build, so no earlier selection carries
    ''' over.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal places for report amounts, set by DecimalMoneda from the selected currency: 0 when
    ''' its DECIMALES column reads "0", otherwise CANDECIMALESIMPORTE. It is read only when Mostrar
    ''' passes it to the report.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Names of the two gradient colors as last recorded by ColorChanged.
    ''' ControlCargaAjustes_Closing writes Color1 and Color2 under the keys Name &amp; "Color1" and
    ''' Name &amp; "Color2".
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shared handler for both color pickers, so a change in either one repaints and re-records
    ''' both names. Color.Name yields the name of a known color, or the ARGB value in hex for any
    ''' other color.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Refresh() ' Trigger a repaint when the user selects a color

        ' The names are kept so ControlCargaAjustes_Closing can write them to the file and Configuraciones can read
        ' them back with ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Replaces the default background fill with a ForwardDiagonal gradient over the whole client
    ''' area. The brush is sized to ClientRectangle, so it is rebuilt on every paint; this is why
    ''' the Resize handler forces a repaint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim LinearBrush As Drawing.Brush
        Try

            ' Create a rectangular-shaped gradient brush
            ' from TopLeftColor to BottomRightColor

            ' - whose gradient mode Is ForwardDiagonal

            LinearBrush = New Drawing.Drawing2D.LinearGradientBrush( _
            MyBase.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            ' Fill the rectangular region using the brush.
            e.Graphics.FillRectangle(LinearBrush, MyBase.ClientRectangle)

        Catch


        Finally

            ' The brush wraps a GDI+ object, so it is released here whether or not the fill
            ' succeeded.
            If Not LinearBrush Is Nothing Then _
           LinearBrush.Dispose()

        End Try

    End Sub


    ''' <summary>
    ''' A resize alone repaints only the newly exposed areas, which would leave a gradient sized for
    ''' the old client rectangle; a full Refresh redraws it across the new size.
    ''' </summary>
    Private Sub ControlCargaAjustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder. Each add node under configuration/Usuario
    ''' must carry key and value. The key equal to the form's Name sets the window state: "1" means
    ''' maximized, anything else means normal. The keys Name &amp; "Color1" and Name &amp; "Color2"
    ''' set the gradient colors. Setting a color fires ColorChanged, which records it in Color1 or
    ''' Color2.
    ''' </summary>
    Private Sub Configuraciones()

        Dim Archivos As Reflection.Assembly
        Dim myFile As IO.FileInfo
        Dim Carpeta As String
        ' The settings file is located next to the running assembly, not in the current working
        ' directory.
        Archivos = Reflection.Assembly.GetExecutingAssembly
        Carpeta = Archivos.Location
        Carpeta = IO.Path.GetDirectoryName(Carpeta)
        myFile = New IO.FileInfo(Carpeta + "\ElriVo.xml")

        Dim mydoc As New Xml.XmlDocument
        mydoc.Load(myFile.FullName)
        ' A missing configuration or Usuario element makes Item return Nothing and the loop
        ' throws. A missing key or value attribute on an add node also throws, and Load does not
        ' catch either failure.
        For Each node As Xml.XmlNode In mydoc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then


                ' The three key tests are independent Ifs, so each add node is checked against all
                ' of them. For a form whose Name is "ControlCargaAjustes", the keys matched are
                ' "ControlCargaAjustes", "ControlCargaAjustesColor1" and
                ' "ControlCargaAjustesColor2".
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then

                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado((node.Attributes.GetNamedItem("value").Value.ToString))
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado((node.Attributes.GetNamedItem("value").Value.ToString))
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reverses Configuraciones: it reloads ElriVo.xml, overwrites the value of the same three keys
    ''' and saves the file. Only existing add nodes are updated; a key that is absent from the file
    ''' is not created, so that setting is simply not kept.
    ''' </summary>
    Private Sub ControlCargaAjustes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Archivos As Reflection.Assembly
        Dim myFile As IO.FileInfo
        Dim Carpeta As String
        Archivos = Reflection.Assembly.GetExecutingAssembly
        Carpeta = Archivos.Location
        Carpeta = IO.Path.GetDirectoryName(Carpeta)
        myFile = New IO.FileInfo(Carpeta + "\ElriVo.xml")

        Dim mydoc As New Xml.XmlDocument
        mydoc.Load(myFile.FullName)
        For Each node As Xml.XmlNode In mydoc.Item("configuration").Item("Usuario")
            If node.Name = "add" Then


                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Stored as "1" or "0" so Configuraciones can read it back. A minimized window
                    ' is saved as "0" and later restored as normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2

                End If
            End If
        Next
        ' The whole document is rewritten, so the other entries loaded from the file are written
        ' back together with the three updated values.
        mydoc.Save(myFile.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in texto rather than with Handles. It closes the form on
    ''' Escape (character code 27), which raises Closing and so saves window state and colors.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Resets every filter to its default. Code ranges and descriptions are emptied, the adjustment
    ''' start date and both due dates are left blank, and the adjustment end date is set to today.
    ''' "Título en Todas las Páginas" is checked and the Unitario cost option is selected, then the
    ''' default currency is reloaded. Used on load and by cmdLimpiar.
    ''' </summary>
    Sub Limpiar()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        ' Label12, the report currency description, is not cleared here because
        ' MonedaPredeterminada refills it below.
        Label15.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label22.Text = ""
        Label30.Text = ""
        Label32.Text = ""
        Label34.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()

        Fecha3.ResetText()
        Fecha4.ResetText()
        Fecha3.Text = " "
        Fecha4.Text = " "

        TextBox3.Text = ""
        TextBox4.Text = ""
        Label9.Text = ""
        Label21.Text = ""
        FlatCheckBox1.Checked = True
        RadioButton4.Checked = True
        ' Fecha2 must hold today's date before MonedaPredeterminada runs, because MonedaCotizacion
        ' looks up the quotation for the date in Fecha2.
        Fecha2.Text = Now.ToShortDateString
        ' Clears the shared lookup key that the KeyPress handlers read after Buscar_Tabla.
        Campo_clave_tablas = 0
        MonedaPredeterminada()
        ' After a cmdLimpiar click this leaves the caret in the first branch box. During Load, the
        ' later cmdMostrar.Focus overrides it.
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Sets captions and tooltips in code and attaches Salir to the form's KeyPress. AddHandler
    ''' adds one more subscription on each call; texto is called only from Load, so Salir is
    ''' attached once.
    ''' </summary>
    Sub texto()

        Label1.Text = "Desde Sucursal"
        Label4.Text = "Hasta Sucursal"
        Label3.Text = "Desde Comprobante"
        Label10.Text = "Hasta Comprobante"
        Label17.Text = "Desde Número"
        Label14.Text = "Hasta Número"
        Label5.Text = "Desde Moneda"
        Label11.Text = "Hasta Moneda"
        Label8.Text = "Desde Fecha Ajuste"
        Label13.Text = "Hasta Fecha Ajuste"
        Label38.Text = "Moneda Informe"
        Label39.Text = "Cotizacion"
        Label2.Text = "Desde Vencimiento"
        Label6.Text = "Hasta Vencimiento"
        Label7.Text = "Desde Concepto"
        Label19.Text = "Hasta Concepto"

        CheckBox2.Text = "&Mostrar Detalles"
        FlatCheckBox1.Text = "Título en Todas las Páginas"
        GroupBox1.Text = "Costo"
        RadioButton3.Text = "Promedio"
        RadioButton4.Text = "Unitario"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler MyBase.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order matters here. Limpiar fills the defaults and the default currency, then texto sets
    ''' captions, and Configuraciones runs last so the saved window state and colors are applied
    ''' over the designer values. Focus then goes to cmdMostrar, so Enter runs the report straight
    ''' away.
    ''' </summary>
    Private Sub ControlCargaAjustes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        cmdMostrar.Focus()

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click

        Limpiar()

    End Sub

    ''' <summary>
    ''' Validaciones stops at the first failing rule. Only when every rule passes is condiciones
    ''' rebuilt and the report shown, so the condition string always matches the boxes as they are
    ''' at that moment.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() = True Then
            ArmarCondicion()
            Mostrar()
        End If

    End Sub

    ''' <summary>
    ''' Pattern shared by the code boxes. A character that is not in StringCadena becomes 0 and is
    ''' swallowed, Enter moves to the next box, and '*' (code 42) opens the SUCURSAL lookup. A
    ''' non-zero key returned by the lookup fills Tag, Text and Label18. The '*' test runs on the
    ''' already filtered code, so the lookup opens only if '*' itself is in StringCadena; Enter must
    ''' be in it too for focus to move.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Example: for a character that is absent from StringCadena, InStr returns 0, KeyAscii
        ' becomes 0, and e.Handled keeps the character out of the box.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' The '*' is never typed into the box, whether or not a record was picked.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Upper bound of the branch range. It uses the same lookup as TextBox1 and shows the
    ''' description in Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then

                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Lower bound of the concept range. The lookup fills Label9, and Enter continues to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            Buscar_Tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO", "Buscar Concepto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Last box in the Enter chain, which runs TextBox1, TextBox2, TextBox5 to TextBox10, Fecha1,
    ''' Fecha2, TextBox19, TxtMoneda1, Fecha3, Fecha4, TextBox3, TextBox4; Enter here moves to
    ''' cmdMostrar.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If

        If KeyAscii = 42 Then

            Buscar_Tabla("CONCEPTO", "DESCONCEPTO", "CODCONCEPTO", "NUMCONCEPTO", "Buscar Concepto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Lower bound of the voucher type range, looked up in TIPOCOMPROBANTE with its description
    ''' shown in Label20.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Upper bound of the voucher type range; its description goes to Label32.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobantes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Lower bound of the adjustment number range. The lookup's description column is FECHAAJUSTE
    ''' converted with SQL Server style 103 (day/month/year text), so Label16 shows the adjustment's
    ''' date rather than a name.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "CODAJUSTE", "NUMAJUSTE", "Buscar Ajustes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Upper bound of the adjustment number range; its date description goes to Label15.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", "CODAJUSTE", "NUMAJUSTE", "Buscar Ajustes", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Lower bound of the currency range, with its description in Label22. This range filters
    ''' records and is separate from the report currency in TextBox19.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Upper bound of the currency range. Enter leaves the code boxes for the first adjustment
    ''' date.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label34.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub



    ''' <summary>
    ''' The date boxes do not filter characters here. Enter moves on, and '*' shows the control's
    ''' own Mensaje text; the '*' is not marked handled, so it still reaches the control.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If

    End Sub

    ''' <summary>
    ''' Enter goes to TextBox19, the report currency.
    ''' </summary>
    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox19.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If

    End Sub

    ''' <summary>
    ''' Report currency box; the lookup fills its Tag, Text and Label12. Picking a currency here
    ''' does not reload decimals or quotation; that happens in TextBox19_Validated when focus leaves
    ''' the box.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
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
    ''' Quotation box: it uses the same character filter but has no lookup. Enter goes to Fecha3,
    ''' starting the due-date and concept part of the chain.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha3.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Arrow keys follow the Enter order in both directions. TextBox1 to TxtMoneda1 form a ring: Up
    ''' here wraps to TxtMoneda1, and Down from TxtMoneda1 returns to TextBox1. Setting Handled
    ''' keeps the box from also acting on the key.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TxtMoneda1.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TextBox2.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TextBox1.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TextBox5.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                Fecha4.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TextBox4.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TextBox3.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                cmdMostrar.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TextBox2.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TextBox6.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TextBox5.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TextBox7.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TextBox6.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TextBox8.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TextBox7.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TextBox9.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TextBox8.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TextBox10.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Down leaves the code boxes for Fecha1, matching what Enter does in TextBox10.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TextBox9.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                Fecha1.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TextBox10.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                Fecha2.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                Fecha1.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TextBox19.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                Fecha2.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TxtMoneda1.Focus()
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' Down wraps to TextBox1 instead of going to Fecha3, so the due-date and concept boxes can be
    ''' reached from here only with Enter.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TextBox19.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TextBox1.Focus()
                e.Handled = True
        End Select

    End Sub


    ''' <summary>
    ''' Runs after focus leaves the box. descripcion_rango receives the box, its label, and the
    ''' number column, table and description column for the record; any text it returns is passed to
    ''' Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox3, Me.Label9, "NUMCONCEPTO", "CONCEPTO", "DESCONCEPTO", EmpCodigo))
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox4, Me.Label21, "NUMCONCEPTO", "CONCEPTO", "DESCONCEPTO", EmpCodigo))
    End Sub


    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox5, Me.Label20, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox6, Me.Label32, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Uses the same date expression as the TextBox7 lookup for the description.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox7, Me.Label16, "NUMAJUSTE", "AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", EmpCodigo))
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox8, Me.Label15, "NUMAJUSTE", "AJUSTE", "CONVERT(VARCHAR(10),FECHAAJUSTE,103)", EmpCodigo))
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox9, Me.Label22, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox10, Me.Label34, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    ''' <summary>
    ''' An emptied end date is replaced with today's date instead of leaving the adjustment-date
    ''' range open at the top.
    ''' </summary>
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Now.ToShortDateString
        End If

    End Sub
    ''' <summary>
    ''' An empty currency falls back to the default currency along with its decimals and quotation.
    ''' Any other value reloads the decimals first and then the quotation for Fecha2's date.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox19, Me.Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If

    End Sub
    ''' <summary>
    ''' Returns False at the first failed rule, after showing a message and focusing the box to fix.
    ''' Code ranges are compared only when both ends are filled, and only for branch, voucher type
    ''' and currency. Report currency and quotation are required, and the two date ranges are
    ''' checked only after both of those are present.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
            If (TextBox1.Text > TextBox2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox6.Text.Trim.Length <> 0 Then
            If (TextBox5.Text > TextBox6.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If Me.TextBox9.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
            If (TextBox9.Text > TextBox10.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        If TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Return False
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        Else
            ' Equal dates pass; a range is rejected only when its end date is strictly before its
            ' start date.
            If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
                If Fecha2.FechaDate < Fecha1.FechaDate Then
                    Mensaje("La fecha desde debe ser Menor")
                    Fecha2.Focus()
                    Return False
                End If
            End If

            If Me.Fecha3.FechaCadena <> "" And Me.Fecha4.FechaCadena <> "" Then
                If Fecha4.FechaDate < Fecha3.FechaDate Then
                    Mensaje("La fecha desde debe ser Menor")
                    Fecha4.Focus()
                    Return False
                End If
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; for example,
    ''' 12'3 becomes 12''3.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' For each range exactly one of three cases applies: both ends give a &gt;= and &lt;= pair,
    ''' only the start gives &gt;=, and only the end gives &lt;=. When both ends are empty nothing
    ''' is added. Every fragment starts with AND, so the result is empty when no filter is set and
    ''' otherwise begins with AND. Example: with only TextBox1 = 2 filled, the result is AND
    ''' S.NUMSUCURSAL &gt;= '2'.
    ''' </summary>
    Private Sub ArmarCondicion()

        condiciones = ""

        ' Here a box holding only spaces counts as filled, whereas Validaciones trims the text
        ' before testing it.
        If Not Me.TextBox1.Text.Length = 0 And Not Me.TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox2.Text) & "' "
        End If

        If Not Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Comillas(Me.TextBox1.Text) & "'"
        End If

        If Me.TextBox1.Text.Length = 0 And Not Me.TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Comillas(Me.TextBox2.Text) & "' "
        End If

        If Not Me.TextBox7.Text.Length = 0 And Not Me.TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND A.NUMAJUSTE >= '" & Comillas(Me.TextBox7.Text) & "' AND A.NUMAJUSTE <= '" & Comillas(Me.TextBox8.Text) & "' "
        End If

        If Not Me.TextBox7.Text.Length = 0 And Me.TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND A.NUMAJUSTE >= '" & Comillas(Me.TextBox7.Text) & "'"
        End If

        If Me.TextBox7.Text.Length = 0 And Not Me.TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND A.NUMAJUSTE <= '" & Comillas(Me.TextBox8.Text) & "' "
        End If

        If Not Me.TextBox5.Text.Length = 0 And Not Me.TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & Comillas(Me.TextBox5.Text) & "' AND T.NUMTIPOCOMPRO <= '" & Comillas(Me.TextBox6.Text) & "' "
        End If

        If Not Me.TextBox5.Text.Length = 0 And Me.TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO >= '" & Comillas(Me.TextBox5.Text) & "'"
        End If

        If Me.TextBox5.Text.Length = 0 And Not Me.TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND T.NUMTIPOCOMPRO <= '" & Comillas(Me.TextBox6.Text) & "' "
        End If

        If Not Me.TextBox9.Text.Length = 0 And Not Me.TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & Comillas(Me.TextBox9.Text) & "' AND M.NUMMONEDA <= '" & Comillas(Me.TextBox10.Text) & "' "
        End If

        If Not Me.TextBox9.Text.Length = 0 And Me.TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA >= '" & Comillas(Me.TextBox9.Text) & "'"
        End If

        If Me.TextBox9.Text.Length = 0 And Not Me.TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND M.NUMMONEDA <= '" & Comillas(Me.TextBox10.Text) & "' "
        End If


        ' Date bounds are inserted as the control's FechaCadena text and cast to DATETIME on the
        ' server, so the server's date settings decide how that text is read. BETWEEN includes
        ' both end dates.
        If Not Me.Fecha1.FechaCadena = "" And Not Me.Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND A.FECHAAJUSTE BETWEEN CAST('" & Comillas(Me.Fecha1.FechaCadena) & "' AS DATETIME ) AND CAST('" & Comillas(Me.Fecha2.FechaCadena) & "' AS DATETIME ) "
        End If

        If Not Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND  A.FECHAAJUSTE  >= CAST('" & Comillas(Me.Fecha1.FechaCadena) & "' AS DATETIME ) "
        End If
        If Me.Fecha1.FechaCadena = "" And Not Me.Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND A.FECHAAJUSTE   <= CAST('" & Comillas(Me.Fecha2.FechaCadena) & "' AS DATETIME ) "
        End If
        ' Due dates use FECHAVENCIMIENTO with the same three cases. Limpiar leaves Fecha3 and
        ' Fecha4 blank, so by default no due-date filter is added.
        If Not Me.Fecha3.FechaCadena = "" And Not Me.Fecha4.FechaCadena = "" Then
            condiciones = condiciones & " AND A.FECHAVENCIMIENTO BETWEEN CAST('" & Comillas(Me.Fecha3.FechaCadena) & "' AS DATETIME ) AND CAST('" & Comillas(Me.Fecha4.FechaCadena) & "' AS DATETIME ) "
        End If

        If Not Me.Fecha3.FechaCadena = "" And Me.Fecha4.FechaCadena = "" Then
            condiciones = condiciones & " AND  A.FECHAVENCIMIENTO  >= CAST('" & Comillas(Me.Fecha3.FechaCadena) & "' AS DATETIME ) "
        End If

        If Me.Fecha3.FechaCadena = "" And Not Me.Fecha4.FechaCadena = "" Then
            condiciones = condiciones & " AND A.FECHAVENCIMIENTO   <= CAST('" & Comillas(Me.Fecha4.FechaCadena) & "' AS DATETIME ) "
        End If

        ' The concept range is added last and uses the C.NUMCONCEPTO column.
        If Not Me.TextBox3.Text.Length = 0 And Not Me.TextBox4.Text.Length = 0 Then
            condiciones = condiciones & "AND C.NUMCONCEPTO >= '" & Comillas(Me.TextBox3.Text) & "' AND C.NUMCONCEPTO <= '" & Comillas(Me.TextBox4.Text) & "' "
        End If

        If Not Me.TextBox3.Text.Length = 0 And Me.TextBox4.Text.Length = 0 Then
            condiciones = condiciones & "AND C.NUMCONCEPTO >= '" & Comillas(Me.TextBox3.Text) & "'"
        End If

        If Me.TextBox3.Text.Length = 0 And Not Me.TextBox4.Text.Length = 0 Then
            condiciones = condiciones & "AND C.NUMCONCEPTO <= '" & Comillas(Me.TextBox4.Text) & "' "
        End If

    End Sub

    ''' <summary>
    ''' Converts the options to 0/1 flags, builds the report's data source with
    ''' informe.infControlCargaAjustes and opens it in a maximized viewer. Besides condiciones, the
    ''' raw range texts and their descriptions are passed as separate arguments.
    ''' </summary>
    Sub Mostrar()

        Dim mostrardetalle As Byte
        Dim mostratit As Byte
        Dim mostrarcosto As Byte
        If FlatCheckBox1.Checked Then
            mostratit = 1
        Else
            mostratit = 0
        End If

        If CheckBox2.Checked Then
            mostrardetalle = 1
        Else
            mostrardetalle = 0
        End If

        ' The cost flag is 0 for RadioButton3 (captioned Promedio) and 1 otherwise, so the Limpiar
        ' default, RadioButton4, gives 1.
        If RadioButton3.Checked = True Then
            mostrarcosto = 0
        Else
            mostrarcosto = 1
        End If

        ' A new viewer and report are created on every click, and Show does not block, so several
        ' reports can be open at once.
        Ver = New VerInformes
        reporte = New Reportes.infControlCargaAjustes
        ' Arguments are positional, so their order must match informe.infControlCargaAjustes.
        ' canDecimales comes from the latest DecimalMoneda call, and the quotation is passed as
        ' TxtMoneda1's text.
        reporte.SetDataSource(informe.infControlCargaAjustes(CLng(TextBox19.Tag), Label12.Text, TxtMoneda1.Text, canDecimales, Me.TextBox1.Text, Me.Label18.Text, Me.TextBox2.Text, Me.Label30.Text, Me.TextBox5.Text, Me.Label20.Text, Me.TextBox6.Text, Me.Label32.Text, Me.TextBox7.Text, Me.TextBox8.Text, Me.TextBox9.Text, Me.Label22.Text, Me.TextBox10.Text, Me.Label34.Text, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, condiciones, TARJETAS, ESN, SIMCARD, CARGAEXPRES, mostrardetalle, mostratit, mostrarcosto, Me.Fecha3.FechaCadena, Me.Fecha4.FechaCadena, Me.TextBox3.Text, Me.Label9.Text, Me.TextBox4.Text, Me.Label21.Text))


        ' The group tree panel is hidden in the viewer.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Loads the first row that funcion.Predeterminado returns for MONEDA into TextBox19's Tag and
    ''' Text and into Label12, then sets decimals and quotation. Any exception, including Rows(0) on
    ''' an empty result, is caught. Finally decides whether to warn only by checking whether
    ''' TextBox19 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim tb As New DataTable
            tb = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = tb.Rows(0)("CODMONEDA")
            TextBox19.Text = tb.Rows(0)("NUMMONEDA")
            Label12.Text = tb.Rows(0)("DESMONEDA")
            ' Decimals are set on TxtMoneda1 before MonedaCotizacion loads the quotation value
            ' into it.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the quotation of the currency in TextBox19.Tag for the date in Fecha2 and loads
    ''' COTIZACION1VENTA from the first row into TxtMoneda1. Exceptions are ignored, and the Finally
    ''' check decides whether the user is warned.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim tb As New DataTable
            tb = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox19.Tag), Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(tb.Rows(0)("COTIZACION1VENTA"))

        Catch ex As Exception
        Finally
            ' OrElse keeps the Double conversion from running on an empty box. A quotation of 0
            ' triggers the same message as no quotation at all.
            If TxtMoneda1.Text = "" OrElse CType(TxtMoneda1.Text, Double) = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If


        End Try
    End Sub
    ''' <summary>
    ''' Holds two separate settings. The quotation box's decimals follow the company-wide
    ''' funcion.DecimalPrincipal result, while canDecimales, which is passed to the report, follows
    ''' the DECIMALES column of the selected currency. In both cases the non-zero branch uses
    ''' CANDECIMALESIMPORTE rather than a count per currency.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Compared as the string "0"; any other returned text selects CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If


    End Sub

    ''' <summary>
    ''' Enter moves to Fecha4, and '*' shows the control's message, as in the other date boxes.
    ''' </summary>
    Private Sub fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Fecha4.Focus()
        End If

        If KeyAscii = 42 Then
            Mensaje(Fecha3.Mensaje)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other date boxes, this one filters keys through StringCadena like the code boxes
    ''' and has no '*' handling. Enter goes on to TextBox3.
    ''' </summary>
    Private Sub Fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Shows the message the date control holds once editing is finished, as the other date boxes
    ''' do.
    ''' </summary>
    Private Sub Fecha3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha3.Validated
        Mensaje(Fecha3.Mensaje)
    End Sub

    Private Sub Fecha4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha4.Validated
        Mensaje(Fecha4.Mensaje)
    End Sub

    ''' <summary>
    ''' Up returns to TxtMoneda1, the box whose Enter leads here; Down continues to Fecha4.
    ''' </summary>
    Private Sub Fecha3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha3.KeyDown
        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                TxtMoneda1.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                Fecha4.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down leads into the concept range, so the arrow chain Fecha3, Fecha4, TextBox3, TextBox4
    ''' ends at cmdMostrar.
    ''' </summary>
    Private Sub Fecha4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha4.KeyDown
        Select Case e.KeyCode

            Case 38 'FLECHA ARRIBA
                Fecha3.Focus()
                e.Handled = True

            Case 40 ' FLECHA ABAJO
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
End Class
