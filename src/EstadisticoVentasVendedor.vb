' Collects the filter ranges for a sales-by-seller statistics report and keeps the window state
' and background gradient colours in ElriVo.xml, next to the executing assembly. On load, Texto
' sets captions and the Escape handler, Limpiar resets the filters and loads the default currency
' and its rate, and Configuraciones applies the saved settings. Closing writes the window state
' and the Color1/Color2 fields back to the same entries. Each code box takes only characters found
' in StringCadena. Enter moves focus along a fixed chain, and an asterisk opens a Buscar_Tabla
' lookup whose result comes back through the shared Campo_*_tablas values.
Imports System.Drawing.Drawing2D

Partial Public Class EstadisticoVentasVendedor
    Inherits System.Windows.Forms.Form

#Region "Redimencionar Formularios"
    ''' <summary>
    ''' Both colour pickers raise this handler, so a change to either one records the current names
    ''' of both.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged

        ' Repainting right away redraws the gradient with the new colour. Color1 and Color2 keep
        ' the colour names that EstadisticoVentasVendedor_Closing writes back, and only this handler assigns them here.
        Refresh()
        ' For a known colour, Color.Name gives its name; for any other colour it gives the ARGB
        ' value in hexadecimal. Configuraciones later passes this text to ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' MyBase is not called, so BackColor is never painted. The whole client area gets a diagonal
    ''' gradient from TopLeftColor to BottomRightColor. The empty Catch swallows any failure, for
    ''' example the exception LinearGradientBrush throws when the client rectangle has zero width or
    ''' height.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        ' br is declared outside the Try so that Finally can reach it. It is still Nothing if the
        ' constructor throws, hence the check before Dispose.
        Dim br As Brush
        Try
            br = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then
                br.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The gradient is stretched over the whole ClientRectangle, so every resize changes every
    ''' pixel. Repainting only the newly exposed strip would leave visible seams.
    ''' </summary>
    Private Sub EstadisticoVentasVendedor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        Refresh()

    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario,
    ''' the "add" entries are matched by key against this form's Name: the bare name gives the
    ''' window state, and Name + "Color1" / Name + "Color2" give the two gradient colours. There is
    ''' no Try, so a missing file or missing configuration/Usuario element makes this throw.
    ''' </summary>
    Private Sub Configuraciones()

        ' The path comes from the assembly's own location, not the working directory, so the XML
        ' file is found wherever the program is started from.
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim sArchivo As String = Asm.Location.ToString
        Dim FDir As String = sArchivo
        FDir = System.IO.Path.GetDirectoryName(sArchivo)
        Dim Fichero As New System.IO.FileInfo(FDir & "\ElriVo.xml")
        Dim Doc As New System.Xml.XmlDocument
        Doc.Load(Fichero.FullName)
        Dim Nodo As System.Xml.XmlNode

        ' For a form named F, the keys that match are "F", "FColor1" and "FColor2". Non-"add"
        ' children are skipped. Every "add" entry must have key and value attributes, or
        ' GetNamedItem returns Nothing and .Value throws.
        For Each Nodo In Doc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" maximizes the form; any other value, including an
                    ' empty one, restores Normal.
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' The file is reloaded from disk rather than kept from Configuraciones. Only the three
    ''' matching entries change, and every other entry is saved back as it is on disk at close.
    ''' Entries that are absent are not created, so a form with no entry in the file never saves its
    ''' settings.
    ''' </summary>
    Private Sub EstadisticoVentasVendedor_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim Asm As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim sArchivo As String = Asm.Location.ToString()
        Dim FDir As String = sArchivo
        FDir = System.IO.Path.GetDirectoryName(sArchivo)
        Dim Fichero As New System.IO.FileInfo(FDir + "\ElriVo.xml")
        Dim Doc As New System.Xml.XmlDocument
        Doc.Load(Fichero.FullName)
        Dim Nodo As Xml.XmlNode

        For Each Nodo In Doc.Item("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized is stored as "0", so the form reopens in the Normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file; a failure to load or save propagates out of this handler
        ' because there is no Try.
        Doc.Save(Fichero.FullName)

    End Sub
#End Region

#Region "Funciones Privadas"
    ''' <summary>
    ''' Texto attaches this to the form's KeyPress. Character code 27 is Escape, and closing runs
    ''' the Closing handler, so the settings are saved.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim N As Short = CShort(Asc(e.KeyChar))

        If N = 27 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Clears every range box and description label, sets the dates to the whole current year and
    ''' selects Neto and Detallado. It then reloads the default currency and rate and leaves focus
    ''' on TextBox9, the first box in the Enter chain.
    ''' </summary>
    Private Sub Limpiar()

        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label10.Text = ""
        Label12.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label14.Text = ""
        Label16.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        TextBox19.Text = ""
        Label21.Text = ""
        Label24.Text = ""
        Label25.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        Label26.Text = ""
        Label28.Text = ""
        Label30.Text = ""
        Label32.Text = ""
        Label36.Text = ""
        Label37.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""
        Label44.Text = ""
        Label45.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' The strings are day/month/year, so CDate depends on a day-first current culture; for
        ' year Y they give 1 January and 31 December of Y, which ToShortDateString then reformats.
        Fecha1.Text = (CDate("01" + "/" + "01" + "/" + CStr(Now.Year))).ToShortDateString
        Fecha2.Text = (CDate("31" + "/" + "12" + "/" + CStr(Now.Year))).ToShortDateString
        RadioButton3.Checked = True
        RadioButton1.Checked = True
        ' This must follow the Fecha2 assignment, because MonedaCotizacion looks up the rate for
        ' Fecha2's date.
        MonedaPredeterminada()
        TextBox9.Focus()

    End Sub
    ''' <summary>
    ''' The three product levels take their wording from PRODUCTO1, PRODUCTO2 and PRODUCTO3. These
    ''' are the same values used in the lookup titles of the TextBox3–TextBox8 handlers, so captions
    ''' and lookups stay consistent.
    ''' </summary>
    Private Sub Texto()

        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label40.Text = "Desde Línea Negocio"
        Label42.Text = "Hasta Línea Negocio"
        Label5.Text = "Desde " + PRODUCTO1
        Label7.Text = "Hasta " + PRODUCTO1
        Label9.Text = "Desde " + PRODUCTO2
        Label11.Text = "Hasta " + PRODUCTO2
        Label13.Text = "Desde " + PRODUCTO3
        Label15.Text = "Hasta " + PRODUCTO3
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        Label22.Text = "Desde Unidad"
        Label23.Text = "Hasta Unidad"
        Label27.Text = "Desde Vendedor"
        Label29.Text = "Hasta Vendedor"
        Label31.Text = "Desde Tipo de Vendedor"
        Label33.Text = "Hasta Tipo de Vendedor"
        Label35.Text = "Desde Tipo de Comprobante"
        Label34.Text = "Hasta Tipo de Comprobante"

        GroupBox1.Text = "Importe"
        RadioButton3.Text = "Neto"
        RadioButton4.Text = "Bruto"
        GroupBox2.Text = "Formato"
        RadioButton1.Text = "Detallado"
        RadioButton2.Text = "Resumido"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        ' Texto runs once from EstadisticoVentasVendedor_Load. Calling it again would attach Salir a second time.
        AddHandler KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' The company's default currency is stored in three places: the code in TextBox19.Tag, the
    ''' number in TextBox19.Text and the description in Label21. Any failure, including an empty
    ''' result where Rows(0) throws, is swallowed. Limpiar has just cleared TextBox19, so an empty
    ''' box in Finally means this lookup failed.
    ''' </summary>
    Private Sub MonedaPredeterminada()

        Try
            Dim dt As New DataTable
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = dt.Rows(0).Item("CODMONEDA")
            TextBox19.Text = dt.Rows(0).Item("NUMMONEDA")
            Label21.Text = dt.Rows(0).Item("DESMONEDA")
            ' DecimalMoneda and MonedaCotizacion both read TextBox19.Tag, so they must run after
            ' the Tag assignment above.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Fetches the currency's rates for Fecha2's date and shows the first row's COTIZACION1VENTA in
    ''' TxtMoneda1. Errors are swallowed and reported only through the check in Finally.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dt As New DataTable
            dt = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dt.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' OrElse short-circuits, so an empty Text is never compared with the number 0; that
            ' comparison would try to convert "" to a number and throw. Either empty or zero
            ' triggers the warning.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Fecha2.FechaCadena + " , por favor ingrese una", Nothing)
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Two separate settings are made here. TxtMoneda1's displayed decimals follow the
    ''' company-level flag, while canDecimales follows the DECIMALES column of the selected
    ''' currency. "0" means none, and any other value gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()

        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub

#End Region

#Region "Clases"
    ''' <summary>
    ''' Order matters: captions and the Escape handler first, then the defaults and currency, then
    ''' AsignarEventos. Configuraciones runs last so the saved window state and colours override the
    ''' initial ones.
    ''' </summary>
    Private Sub EstadisticoVentasVendedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()

    End Sub
    ''' <summary>
    ''' The report runs only when Validaciones returns True, and ArmarCondicion always runs before
    ''' infEstadisticoVentas.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        If Validaciones() Then
            ArmarCondicion()
            infEstadisticoVentas()
        End If

    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click

        Limpiar()

    End Sub
    ''' <summary>
    ''' Every code box handler follows this pattern. A key missing from StringCadena becomes 0 and
    ''' is discarded, including Backspace, Enter or '*' if StringCadena lacks them. Enter (13) moves
    ''' focus along the chain TextBox9, 10, 13, 14, 15, 16, 3, 4, 5, 6, 7, 8, 1. An asterisk (42)
    ''' opens a lookup and is never typed into the box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        ' InStr is 1-based and returns 0 when the character is not found, which is why 0 serves as
        ' the "reject" marker.
        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox10.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' The box keeps its previous Tag, Text and label when Campo_clave_tablas is "0".
            ' Otherwise the key goes to Tag, the visible number to Text and the description to
            ' Label18.
            If Campo_clave_tablas <> "0" Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper sucursal bound. The lookup fills Label20, and Enter moves on to the vendedor range.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox13.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Lower vendedor bound, looked up in VENDEDOR, with the description in Label26.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox14.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label26.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper vendedor bound. The description goes to Label28, and Enter moves on to the tipo de
    ''' vendedor range.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox15.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Lower tipo de vendedor bound, looked up in TIPOVENDEDOR, with the description in Label30.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox16.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("TIPOVENDEDOR", "DESTIPOVENDEDOR", "CODTIPOVENDEDOR", "NUMTIPOVENDEDOR", "Buscar Tipo de VENDEDOR", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper tipo de vendedor bound. The description goes to Label32, and Enter jumps to TextBox3,
    ''' the first PRODUCTO1 box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox3.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("TIPOVENDEDOR", "DESTIPOVENDEDOR", "CODTIPOVENDEDOR", "NUMTIPOVENDEDOR", "Buscar Tipo de VENDEDOR", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Lower PRODUCTO1 bound, looked up in FAMILIA, with the description in Label6.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox4.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " + PRODUCTO1 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' This comparison is numeric, unlike the string "0" test in the sucursal and vendedor
            ' handlers. Campo_clave_tablas is therefore converted to a number, and any value equal
            ' to zero counts as no selection.
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper PRODUCTO1 bound, with the description in Label8; Enter continues to the PRODUCTO2
    ''' range.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox5.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " + PRODUCTO1 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Lower PRODUCTO2 bound, looked up in LINEA, with the description in Label10 and the same
    ''' numeric zero test.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox6.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " + PRODUCTO2 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper PRODUCTO2 bound, with the description in Label12; Enter continues to the PRODUCTO3
    ''' range.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox7.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " + PRODUCTO2 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Lower PRODUCTO3 bound, looked up in RUBRO, with the description in Label14.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox8.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + PRODUCTO3 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Upper PRODUCTO3 bound, with the description in Label16. Enter ends the chain on TextBox1,
    ''' which has no KeyPress handler here.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim N As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(N)) = 0 Then
            N = 0
        End If

        If N = 13 Then
            TextBox1.Focus()
        End If

        If N = 42 Then
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + PRODUCTO3 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            N = 0
        End If

        If N = 0 Then
            e.Handled = True
        End If

    End Sub
#End Region

End Class
