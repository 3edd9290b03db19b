' Windows form that gathers filter ranges (branch, supplier, family, line, rubro, bar code and
' price list), a currency, a client type, two amounts and a decimal count, and passes them in one
' call to sentActualizacionPrecio.actualizaPrecio. Load styles the controls, clears the fields,
' fills both combo boxes, sets captions and restores window state and gradient colors from
' OndaNet.xml; Closing writes them back. Each field moves focus on Enter or arrow keys along a
' fixed chain that ends at cmdProceso. A '*' keystroke opens a lookup whose result comes back
' through the shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas globals.
' cmdProceso_Click checks the inputs and asks for confirmation; Procesar then has ArmarCondicion
' build the SQL condition strings, runs the update and reports the returned count.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Data
Imports System.Math
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Public Class ProcesoActualizacionPrecio
    Inherits System.Windows.Forms.Form
    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' sentFuncion supplies the currency and client-type lists, the description lookups, the
    ''' range-order checks and the combo-box code lookups used throughout the form.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' sentActualizacionPrecio runs the update in Procesar and receives every condition string and
    ''' lookup key gathered on this form.
    ''' </summary>
    Private sentActualizacionPrecio As New SentActualizacionPrecio.ActualizacionPrecio
    ''' <summary>
    ''' condiciones holds the range filters built by ArmarCondicion, price-list filters included.
    ''' condicionesAfecta is the same text captured just before the price-list filters are added.
    ''' ArmarCondicion rebuilds both from empty on each run.
    ''' </summary>
    Private condiciones As String = ""
    Private condicionMoneda As String = ""
    Private condicionTipoCliente As String = ""
    Private condicionesAfecta As String = ""
    Private orden As String = ""
    Private decimales As Integer
    Private canDecimales As Integer
    Private CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As New DataSet
    ''' <summary>
    ''' One reader is shared by both combo loaders. Each loader closes it before the next one reuses
    ''' the field, so the loaders must run one after the other, as Limpiar calls them.
    ''' </summary>
    Private dr As SqlDataReader
    ''' <summary>
    ''' Color1 and Color2 hold the color names recorded in ColorChanged. These are the values
    ''' Closing writes back to OndaNet.xml.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private mostrar As Boolean = True

    ''' <summary>
    ''' Either color picker triggers the same update: the form repaints with the new gradient and
    ''' both colors are recorded by name so the closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString()
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient across the whole client area, from
    ''' TopLeftColor at the top-left corner to BottomRightColor at the bottom-right.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
        ByVal e As PaintEventArgs)
        Dim fondoBrush As Brush

        ' Any drawing failure is swallowed so painting does not throw. The Finally block still
        ' disposes the brush whenever it was created.
        Try
            fondoBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(fondoBrush, Me.ClientRectangle)
        Catch
        Finally
            If (Not fondoBrush Is Nothing) Then fondoBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Repainting on resize makes OnPaintBackground redraw the gradient for the new client
    ''' rectangle.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads OndaNet.xml from the folder of the running assembly and applies the settings stored as
    ''' add nodes under configuration/Usuario. The window-state key maximizes the form for value "1"
    ''' and gives Normal for anything else. The two color keys are converted through ColorGuardado.
    ''' A key absent from the file leaves the current setting untouched.
    ''' </summary>
    Sub Configuraciones()
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = ensamblado.Location
        Dim localDir As String = path
        localDir = System.IO.Path.GetDirectoryName(path)
        ' The path is built from the assembly folder, so the settings file is found beside the
        ' program regardless of the current directory.
        Dim ArchivoXML As New System.IO.FileInfo(localDir + "\OndaNet.xml")
        Dim DocumentoXML As New System.Xml.XmlDocument()
        DocumentoXML.Load(ArchivoXML.FullName)
        Dim nodo As System.Xml.XmlNode
        ' Only add elements are inspected. The indexers return the first configuration and Usuario
        ' elements; if either is missing they return Nothing, and the For Each then throws.
        For Each nodo In DocumentoXML("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecio" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioColor1" Then
                    Me.TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioColor2" Then
                    Me.BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reloads OndaNet.xml, rewrites the same three keys from the
    ''' current window state and the stored color names, and saves the document. Keys not already in
    ''' the file are not created, so only existing entries change.
    ''' </summary>
    Private Sub ProcesoActualizacionPrecio_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = ensamblado.Location
        Dim localDir As String = path
        localDir = System.IO.Path.GetDirectoryName(path)
        Dim ArchivoXML As New System.IO.FileInfo(localDir + "\OndaNet.xml")
        Dim DocumentoXML As New System.Xml.XmlDocument()
        DocumentoXML.Load(ArchivoXML.FullName)
        Dim nodo As System.Xml.XmlNode
        For Each nodo In DocumentoXML("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecio" Then
                    ' Window state is stored as "1" for maximized and "0" otherwise, the values
                    ' Configuraciones reads back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionPrecioColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The document is saved once, after the loop, so all three keys are written together.
        DocumentoXML.Save(ArchivoXML.FullName)
    End Sub

    ''' <summary>
    ''' Styles the direct children of elControl by runtime type name and hooks Salir to every
    ''' child's KeyPress. It does not recurse into nested containers, which is why Load calls it
    ''' once for the form and again for GroupBox2.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim Control As System.Windows.Forms.Control
        Dim Fun As New Funcion.Funcion
        Dim TAM1, TAM2, TAM3, TAM4 As Single
        ' Font sizes come from the globals TAMANO1 to TAMANO4 plus a quarter point. For example,
        ' TAMANO1 = 8 gives 8.25 pt for text boxes, radio buttons, TxtConta controls, combo boxes
        ' and check boxes.
        TAM1 = TAMANO1 + 0.25
        TAM2 = TAMANO2 + 0.25
        TAM3 = TAMANO3 + 0.25
        TAM4 = TAMANO4 + 0.25
        For Each Control In elControl.Controls
            ' Matching compares GetType.Name exactly, so a control whose class has any other name
            ' keeps its own font and color.
            If Control.GetType.Name = "TextBox" Or Control.GetType.Name = "RadioButton" Or Control.GetType.Name = "TxtConta" Or Control.GetType.Name = "ComboBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", TAM1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Each color is rebuilt from the red, green and blue parts that Fun extracts from
                ' the matching CONCOLOR global.
                Control.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(CONCOLOR1), Fun.ColorGreen(CONCOLOR1), Fun.ColorBlue(CONCOLOR1))
            End If
            If Control.GetType.Name = "Label" Or Control.GetType.Name = "GroupBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", TAM2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(CONCOLOR2), Fun.ColorGreen(CONCOLOR2), Fun.ColorBlue(CONCOLOR2))
            End If
            If Control.GetType.Name = "CheckBox" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", TAM1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(CONCOLOR4), Fun.ColorGreen(CONCOLOR4), Fun.ColorBlue(CONCOLOR4))
            End If
            If Control.GetType.Name = "Button" Then
                Control.Font = New System.Drawing.Font("Microsoft Sans Serif", TAM3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Control.ForeColor = System.Drawing.Color.FromArgb(Fun.ColorRed(CONCOLOR3), Fun.ColorGreen(CONCOLOR3), Fun.ColorBlue(CONCOLOR3))
            End If
            ' Every child gets Salir, styled or not, so Escape in any of these controls closes the
            ' form. Salir runs alongside any KeyPress handler the control already has.
            AddHandler Control.KeyPress, AddressOf Salir
        Next
    End Sub

    ''' <summary>
    ''' Closes the form when the character code is 27, the Escape key; every other key passes
    ''' through unchanged.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim aux2 As Short
        aux2 = Asc(e.KeyChar)
        If aux2 = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows text in the WinPopup1 notification, which appears and hides by itself at the fade
    ''' speed set here. The string "0" means "nothing to show", so callers can pass sentFuncion
    ''' results straight in and only real messages appear.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "OndaNet"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Resets every range field and description label, puts 0 into both amounts, empties the
    ''' decimals field, rebuilds both combo boxes and unchecks CheckBox1.
    ''' </summary>
    Sub Limpiar()
        'ACTUALIZAMOS SI LIMPIAMOS LA PANTALLA
        TextBox3.Text = ""
        TextBox7.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox10.Text = ""
        TextBox12.Text = ""
        Label4.Text = ""
        Label6.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label12.Text = ""
        Label14.Text = ""
        TxtMoneda1.Text = "0"
        TxtMoneda3.Text = ""
        TxtMoneda2.Text = "0"
        Label26.Text = ""
        TextBox11.Text = ""
        TextBox9.Text = ""
        TextBox8.Text = ""
        TextBox2.Text = ""
        TextBox1.Text = ""
        TextBox4.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        Label23.Text = ""
        Label22.Text = ""
        Label17.Text = ""
        Label16.Text = ""
        Label11.Text = ""
        Label7.Text = ""
        Label34.Text = ""
        Label35.Text = ""
        ' Items are cleared before reloading because both loaders only append. Without this, each
        ' Limpiar would add another full copy of each list.
        ComboBox5.Items.Clear()
        ComboBox1.Items.Clear()
        cargarcombobox5()
        cargarcombobox1()
        ComboBox5.Enabled = True
        ' Resets the shared lookup key, so a key left from an earlier '*' search is not read as a
        ' new result.
        Campo_clave_tablas = 0
        CheckBox1.Checked = False
    End Sub

    ''' <summary>
    ''' Sets captions and tool tips, the decimal count of two amount fields and Label26's own style.
    ''' Load runs it after AsignarEventos, so its values override the generic styling.
    ''' </summary>
    Sub texto()
        Label1.Text = "Hasta Sucursal"
        Label29.Text = "Desde Linea"
        Label24.Text = "Hasta Linea"
        Label20.Text = "Desde Producto"
        Label25.Text = "Hasta Producto"
        Label21.Text = "Desde Rubro"
        Label27.Text = "Hasta Rubro"
        Label1.Text = "Porcentaje a Procesar"
        Label9.Text = "Cantidad Decimales"
        Label8.Text = "Moneda del Precio"
        Label3.Text = "Tipo Cliente"
        Label5.Text = "%"
        CheckBox3.Text = "Actualizar Todos los Productos"
        ' TxtMoneda1 and TxtMoneda3 take their decimal count from the global CANDECIMALESCANTIDAD.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        cmdProceso.Text = "&Procesar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdProceso, "Procesar esta tarea")
        Tool.SetToolTip(cmdLimpiar, "Limpia los parametros de selección")
        cmdSalir.Text = "&Salir"
        Tool.SetToolTip(cmdSalir, "Salir del formulario")
        ' Label26 gets a bold font and its own color here, replacing the generic label style
        ' applied earlier in Load.
        Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label26.ForeColor = Color.IndianRed
    End Sub

    ''' <summary>
    ''' Builds the current date as day/month/year, with a two-digit day and month and a four-digit
    ''' year. Each part is read from Now separately.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String
        Fecha = VB.Format(Now, "dd")
        Fecha = Fecha + "/" + VB.Format(Now, "MM")
        Fecha = Fecha + "/" + VB.Format(Now, "yyyy")
        Return Fecha
    End Function

    ''' <summary>
    ''' The order of these calls matters. Controls are styled first. Limpiar then fills the combos
    ''' and zeroes the amounts, and texto sets captions and decimals. Configuraciones finally
    ''' applies the stored window state and colors, and focus goes to the first branch field.
    ''' </summary>
    Private Sub ProcesoActualizacionPrecio_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox2)
        Limpiar()
        texto()
        Configuraciones()
        TextBox11.Focus()
    End Sub

    Private Sub cargarcombobox5()
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox5.Tag = "0"
        ComboBox5.Items.Add("------ TODOS -------")
        While dr.Read
            ComboBox5.Items.Add(dr("DESMONEDA"))
            If dr("PRIORIDAD") = 1 Then
                ComboBox5.Tag = dr("CODMONEDA")
            End If
        End While
        ComboBox5.SelectedIndex = 0
        dr.Close()
    End Sub

    ''' <summary>
    ''' Follows the currency pattern for client types, except that Tag is overwritten on every row.
    ''' After the loop it holds the code of the last row read, or "0" when there are no rows.
    ''' </summary>
    Private Sub cargarcombobox1()
        dr = sentFuncion.lista_TipoCliente(EmpCodigo)
        ComboBox1.Tag = "0"
        ComboBox1.Items.Add("------ TODOS -------")
        While dr.Read
            ComboBox1.Items.Add(dr("TIPOCLIENTE"))
            ComboBox1.Tag = dr("CODTIPOCLIENTE")
        End While
        ComboBox1.SelectedIndex = 0
        dr.Close()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Limpiar()
    End Sub

    ''' <summary>
    ''' Trims the text and doubles each single quote, so the value can sit inside a quoted SQL
    ''' literal; for example " AB'C " becomes "AB''C".
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Trim.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds the four filter strings from the form. For each range pair, filling only the Desde
    ''' box adds &gt;=, filling only the Hasta box adds &lt;=, and filling both adds both bounds; an
    ''' empty pair adds nothing. Values are written as quoted string literals.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionesAfecta = ""

        ' With CheckBox3 checked, every range filter is skipped and condiciones and
        ' condicionesAfecta stay empty. The currency and client-type filters below still apply.
        If Me.CheckBox3.Checked = False Then
            If Me.TextBox11.Text.Trim.Length <> 0 And Me.TextBox9.Text.Trim.Length <> 0 Then
                ' Example: TextBox11 = "01" and TextBox9 = "05" produce "AND S.NUMSUCURSAL >= '01'
                ' AND S.NUMSUCURSAL <= '05' ". Every fragment starts with AND and ends with a
                ' space, so fragments join with no extra separator.
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextoSql(Me.TextBox11.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(Me.TextBox9.Text) & "' "
            End If
            If Me.TextBox11.Text.Trim.Length <> 0 And Me.TextBox9.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & TextoSql(Me.TextBox11.Text) & "' "
            End If
            If Me.TextBox11.Text.Trim.Length = 0 And Me.TextBox9.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & TextoSql(Me.TextBox9.Text) & "' "
            End If
            If Me.TextBox8.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND PR.NUMPROVEEDOR >= '" & TextoSql(Me.TextBox8.Text) & "' AND PR.NUMPROVEEDOR <= '" & TextoSql(Me.TextBox2.Text) & "' "
            End If
            If Me.TextBox8.Text.Trim.Length <> 0 And Me.TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND PR.NUMPROVEEDOR >= '" & TextoSql(Me.TextBox8.Text) & "' "
            End If
            If Me.TextBox8.Text.Trim.Length = 0 And Me.TextBox2.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND PR.NUMPROVEEDOR <= '" & TextoSql(Me.TextBox2.Text) & "' "
            End If
            If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextoSql(Me.TextBox1.Text) & "' AND F.NUMFAMILIA <= '" & TextoSql(Me.TextBox4.Text) & "' "
            End If
            If Me.TextBox1.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA >= '" & TextoSql(Me.TextBox1.Text) & "' "
            End If
            If Me.TextBox1.Text.Trim.Length = 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA <= '" & TextoSql(Me.TextBox4.Text) & "' "
            End If
            If Me.TextBox6.Text.Trim.Length <> 0 And Me.TextBox5.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(Me.TextBox6.Text) & "' AND L.NUMLINEA <= '" & TextoSql(Me.TextBox5.Text) & "' "
            End If
            If Me.TextBox6.Text.Trim.Length <> 0 And Me.TextBox5.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & TextoSql(Me.TextBox6.Text) & "' "
            End If
            If Me.TextBox6.Text.Trim.Length = 0 And Me.TextBox5.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA <= '" & TextoSql(Me.TextBox5.Text) & "' "
            End If
            If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(Me.TextBox7.Text) & "' AND R.NUMRUBRO <= '" & TextoSql(Me.TextBox10.Text) & "' "
            End If
            If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox10.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & TextoSql(Me.TextBox7.Text) & "' "
            End If
            If Me.TextBox7.Text.Trim.Length = 0 And Me.TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO <= '" & TextoSql(Me.TextBox10.Text) & "' "
            End If
            If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextoSql(Me.TextBox3.Text) & "' AND P.CODIGOBARRA <= '" & TextoSql(Me.TextBox12.Text) & "' "
            End If
            If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextoSql(Me.TextBox3.Text) & "' "
            End If
            If Me.TextBox3.Text.Trim.Length = 0 And Me.TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA <= '" & TextoSql(Me.TextBox12.Text) & "' "
            End If
            ' The snapshot is taken here, before the price-list range is appended.
            ' condicionesAfecta therefore carries the branch, supplier, family, line, rubro and
            ' bar-code filters but never the TL.NUMLISTA filter.
            condicionesAfecta = condiciones
            If Me.TextBox13.Text.Trim.Length <> 0 And Me.TextBox14.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND TL.NUMLISTA >= '" & TextoSql(Me.TextBox13.Text) & "' AND TL.NUMLISTA <= '" & TextoSql(Me.TextBox14.Text) & "' "
            End If
            If Me.TextBox13.Text.Trim.Length <> 0 And Me.TextBox14.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND TL.NUMLISTA >= '" & TextoSql(Me.TextBox13.Text) & "' "
            End If
            If Me.TextBox13.Text.Trim.Length = 0 And Me.TextBox14.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND TL.NUMLISTA <= '" & TextoSql(Me.TextBox14.Text) & "' "
            End If
        End If
        condicionMoneda = ""
        If Me.ComboBox5.SelectedIndex <> 0 Then
            condicionMoneda = condicionMoneda & "AND PC.CODMONEDA = '" & Me.ComboBox5.Tag & "' "
        End If
        condicionTipoCliente = ""
        ' The client-type filter uses ComboBox1.Tag in the same way and is skipped at index 0.
        If Me.ComboBox1.SelectedIndex <> 0 Then
            condicionTipoCliente = condicionTipoCliente & "AND PC.CODTIPOCLIENTE = '" & Me.ComboBox1.Tag & "' "
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox12. Character code 42, the asterisk, opens the product lookup. When
    ''' the lookup returns a nonzero key, the key goes into Tag (the value Procesar passes for this
    ''' bound), the bar code into Text and the description into Label4. Zeroing aux marks the
    ''' keystroke handled, so the asterisk is not typed.
    ''' </summary>
    Private Sub TextBox3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TextBox12.Focus()
        End If
        If aux = 42 Then
            aux = 0
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs the same product lookup for the upper bound and fills Label12. Enter continues to the
    ''' currency combo.
    ''' </summary>
    Private Sub TextBox12_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            ComboBox5.Focus()
        End If
        If aux = 42 Then
            aux = 0
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Rubro lookup for the lower bound, filling Label6. Both the explicit Handled and the final
    ''' check stop the asterisk from being typed.
    ''' </summary>
    Private Sub TextBox7_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TextBox10.Focus()
        End If
        If aux = 42 Then
            aux = 0
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper rubro bound, filling Label14. Enter jumps to the product field TextBox3, continuing
    ''' the focus chain.
    ''' </summary>
    Private Sub TextBox10_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TextBox3.Focus()
        End If
        If aux = 42 Then
            aux = 0
            Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up and Down walk the same field order that Enter follows, in both directions.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                ComboBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' When a non-empty product field is left, descripcion_rango fills Label4 and
    ''' validacion_rango_informe checks the TextBox3/TextBox12 pair; any returned text other than
    ''' "0" is shown. An empty field only clears its label.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox3, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else
            Label4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Both ends run the same pair check, so the order is rechecked whichever bound was edited
    ''' last.
    ''' </summary>
    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox12, Label12, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else
            Label12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Rubro lower bound: the description goes into Label6, then the TextBox7/TextBox10 pair is
    ''' checked.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label6.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Rubro upper bound: the description goes into Label14, with the same pair check as TextBox7.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label14.Text = ""
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TxtMoneda3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Line lookup for the lower bound, filling Label30. Enter goes to TextBox5.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TextBox5.Focus()
        End If
        If aux = 42 Then
            aux = 0
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper line bound, filling Label31. Enter goes on to the rubro range.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TextBox7.Focus()
        End If
        If aux = 42 Then
            aux = 0
            Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Line lower bound: the description goes into Label30, then the TextBox6/TextBox5 pair is
    ''' checked.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox6, Label30, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label30.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Line upper bound: the description goes into Label31, with the same pair check.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox5, Label31, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label31.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Up from the first line field returns to the last family field, TextBox4.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to the client-type combo; Down goes to the decimals field TxtMoneda3.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox1.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Guards run in order, and each stops at its first failure with a message and focus on the
    ''' field concerned: both amounts blank, both amounts zero, decimals blank, decimals above 5.
    ''' Procesar runs only after the user answers Yes in frmMensaje.
    ''' </summary>
    Private Sub cmdProceso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceso.Click
        Dim frmmsg As New frmMensaje
        ' Limpiar and the Validated handlers put "0" into empty amount fields, so this length
        ' check fires only when both fields are actually blank. The zero check below covers the
        ' usual "0" and "0" case.
        If TxtMoneda1.Text.Trim.Length = 0 And TxtMoneda2.Text.Trim.Length = 0 Then
            Mensaje("Por favor, Ingrese un Porcentaje o un Importe fijo a ser Procesado")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' At least one value must be non-zero; when both are non-zero, both are passed on.
        If Val(TxtMoneda1.TxtMonedaBase) = 0 And Val(TxtMoneda2.TxtMonedaBase) = 0 Then
            Mensaje("Por favor, Ingrese un Porcentaje o un Importe fijo a ser Procesado")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        If TxtMoneda3.Text.Trim.Length = 0 Then
            Mensaje("Por favor, Ingrese la cantidad de decimales")
            TxtMoneda3.Focus()
            Exit Sub
        End If
        ' Val reads the leading number of the text; for example "6" is rejected and "5" passes.
        If Val(TxtMoneda3.Text) > 5 Then
            Mensaje("Error, Solamente se acéptan hasta 5 decimales")
            TxtMoneda3.Focus()
            Exit Sub
        End If
        frmmsg.lblMensaje.Text = "Desea Actualizar los Precios?"
        ' The dialog is modal. Its DialogResult is read after it closes, and it is disposed
        ' whatever the answer.
        frmmsg.ShowDialog()
        If frmmsg.DialogResult = Windows.Forms.DialogResult.Yes Then
            Procesar()
        End If
        frmmsg.Dispose()
    End Sub

    ''' <summary>
    ''' ArmarCondicion must run first so the four condition strings match the current fields. The
    ''' update receives the base values of both amounts and the decimal count, CheckBox1, the user
    ''' code, the lookup keys held in each range field's Tag and the condition strings, and returns
    ''' a Long.
    ''' </summary>
    Sub Procesar()
        Dim NumProceso As Long
        ArmarCondicion()
        NumProceso = sentActualizacionPrecio.actualizaPrecio(EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, CheckBox1.Checked, UsuCodigo, TextBox1.Tag, TextBox4.Tag, TextBox6.Tag, TextBox5.Tag, TextBox7.Tag, TextBox10.Tag, TextBox3.Tag, TextBox12.Tag, TextBox13.Tag, TextBox14.Tag, condicionTipoCliente, condicionMoneda, condiciones, condicionesAfecta)
        ' Cases are tested top to bottom, so 1000000001 shows the retry message even though it
        ' also satisfies Is >= 2. For example, 1 gives the singular message, 0 or 7 the plural
        ' one, and a negative value shows no message.
        Select Case NumProceso
            Case "1000000001"
                Mensaje("La actualización no se ha procesado, vuelva a intentarlo")
            Case 0
                Mensaje("Se han actualizado exitosamente !!")
            Case 1
                Mensaje("Se ha actualizado exitosamente !!")
            Case Is >= 2
                Mensaje("Se han actualizado exitosamente !!")
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TxtMoneda3.Focus()
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text.Trim.Length <> 0 And ComboBox5.SelectedIndex <> 0 Then
            ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox5.Text, EmpCodigo)
        End If
    End Sub

    Private Sub cmdLimpiar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Combo boxes move focus with Left and Right because Up and Down already change their
    ''' selection.
    ''' </summary>
    Private Sub ComboBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Left
                TextBox12.Focus()
            Case Keys.Right
                ComboBox1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves from the currency combo to the client-type combo.
    ''' </summary>
    Private Sub ComboBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox5.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            ComboBox1.Focus()
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter skips from the first amount to the decimals field; the aux = 0 test only suppresses a
    ''' null character.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TxtMoneda3.Focus()
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves from the decimals field to TxtMoneda2, the second amount.
    ''' </summary>
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TxtMoneda2.Focus()
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Down from the decimals field jumps straight to cmdProceso, while Enter goes to TxtMoneda2.
    ''' </summary>
    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                cmdProceso.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Leaving the first amount reapplies the decimal count and turns an empty entry into "0", so
    ''' cmdProceso_Click's Val check always reads a number.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        If TxtMoneda1.Text.Length = 0 Then
            TxtMoneda1.Text = "0"
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length <> 0 And ComboBox1.SelectedIndex <> 0 Then
            ComboBox1.Tag = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", ComboBox1.Text, EmpCodigo)
        End If
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Left returns to the currency combo; Right moves on to the first amount.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Left
                ComboBox5.Focus()
            Case Keys.Right
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves from the client-type combo to the first amount.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TxtMoneda1.Focus()
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    End Sub

    ''' <summary>
    ''' Family fields only fetch the description into Label11. Unlike the product, rubro, line and
    ''' price-list fields, they run no pair check and call descripcion_rango even when empty.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Me.Mensaje(funcion.descripcion_rango(TextBox1, Label11, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Me.Mensaje(funcion.descripcion_rango(TextBox4, Label7, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Up goes back to the supplier range. Handled stops the text box from also processing the
    ''' arrow.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Supplier fields take their description from the APELLIDO column into Label17; there is no
    ''' pair check.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Me.Mensaje(funcion.descripcion_rango(TextBox8, Label17, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Me.Mensaje(funcion.descripcion_rango(TextBox2, Label16, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Up from the first supplier field returns to the upper branch field, TextBox9.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Characters not found in the global StringCadena are swallowed by zeroing aux, so only
    ''' allowed characters can trigger Enter or the lookup. The supplier lookup also offers NOMBRE,
    ''' NUMCEDULA and RUC as extra search columns.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(aux)) = 0 Then
            aux = 0
        Else
            If aux = Keys.Enter Then
                TextBox2.Focus()
            End If
        End If
        If aux = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label17.Text = Campo_descripcion_tablas
            End If
            aux = 0
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)

        ' Same filter and supplier lookup for the upper bound, filling Label16; Enter goes to the
        ' family range.
        If InStr(StringCadena, Chr(aux)) = 0 Then
            aux = 0
        Else
            If aux = Keys.Enter Then
                TextBox1.Focus()
            End If
        End If
        If aux = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            aux = 0
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Family lookup, with a title built from the global PRODUCTO1 caption; uses the same
    ''' StringCadena filter as the supplier fields.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(aux)) = 0 Then
            aux = 0
        Else
            If aux = Keys.Enter Then TextBox4.Focus()
        End If
        If aux = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            aux = 0
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper family bound, filling Label7; Enter continues to the line range.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(aux)) = 0 Then
            aux = 0
        Else
            If aux = Keys.Enter Then TextBox6.Focus()
        End If
        If aux = 42 Then
            Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            aux = 0
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Branch fields fetch their description into Label23 or Label22 without a pair check.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Me.Mensaje(funcion.descripcion_rango(TextBox11, Label23, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Me.Mensaje(funcion.descripcion_rango(TextBox9, Label22, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Up from the first branch field wraps back to the decimals field TxtMoneda3.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same StringCadena filter as the supplier fields, but the lookup sits inside the
    ''' allowed-character branch, and its key is compared with the string "0".
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(aux)) = 0 Then
            aux = 0
        Else
            If aux = Keys.Enter Then
                TextBox9.Focus()
            End If
            If aux = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox11.Tag = Campo_clave_tablas
                    TextBox11.Text = Campo_numero_tablas
                    Label23.Text = Campo_descripcion_tablas
                End If
                aux = 0
            End If
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper branch bound, filling Label22; Enter moves on to the supplier range.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(aux)) = 0 Then
            aux = 0
        Else
            If aux = Keys.Enter Then
                TextBox8.Focus()
            End If
            If aux = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label22.Text = Campo_descripcion_tablas
                End If
                aux = 0
            End If
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged
    End Sub

    ''' <summary>
    ''' An empty second amount becomes "0" when the field is left, matching the first amount's
    ''' handling.
    ''' </summary>
    Private Sub TxtMoneda2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.Validated
        If TxtMoneda2.Text.Length = 0 Then
            TxtMoneda2.Text = "0"
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
    End Sub

    ''' <summary>
    ''' A non-empty lower price-list field gets its description from TIPOLISTA into Label34, then
    ''' the TextBox13/TextBox14 pair is checked.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox13, Label34, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox13, TextBox14))
        Else
            Label34.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged

    End Sub

    ''' <summary>
    ''' Upper price-list bound: the description goes into Label35, with the same pair check.
    ''' </summary>
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        If TextBox14.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox14, Label35, "NUMLISTA", "TIPOLISTA", "DESLISTA", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox13, TextBox14))
        Else
            Label35.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
    End Sub

    ''' <summary>
    ''' Up from the first price-list field returns to TxtMoneda2.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox14.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down from the last price-list field wraps to the first branch field, closing the arrow-key
    ''' cycle.
    ''' </summary>
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to the decimals field; Down continues into the price-list range.
    ''' </summary>
    Private Sub TxtMoneda2_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter continues from the second amount into the price-list range.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TextBox13.Focus()
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
    End Sub

    ''' <summary>
    ''' Price-list lookup on TIPOLISTA. A nonzero key fills Tag, Text and Label34, and the asterisk
    ''' is swallowed.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            TextBox14.Focus()
        End If
        If aux = 42 Then
            aux = 0
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label34.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If aux = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper price-list bound, filling Label35. Enter ends the focus chain on cmdProceso.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim aux As Short
        aux = Asc(e.KeyChar)
        If aux = Keys.Enter Then
            cmdProceso.Focus()
        End If
        If aux = 42 Then
            aux = 0
            Buscar_Tabla("TIPOLISTA", "DESLISTA", "CODLISTA", "NUMLISTA", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label35.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If aux = 0 Then e.Handled = True
    End Sub
End Class
