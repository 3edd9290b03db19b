' Drives the promotions form. At load it styles the top-level controls, clears and captions the
' fields, restores the window state and gradient colors from ElriVo.xml, and shows the first
' record when the CargarDatos flag asks for it. TextBox11 works as a mode switch read by most
' methods: 0 works on products by bar code, and any other number works on product sub-categories
' by number. Navigation moves the CurrencyManager over the shared DataSet ds, copies the current
' record's key into TextBox1.Tag and reloads the detail grid for that key. On closing, the window
' state and the colors kept in color1 and color2 are written back to the same XML file.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml
Imports System.Reflection

Partial Public Class Promociones
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the "add" entries under configuration/Usuario of ElriVo.xml, which sits beside the
    ''' executing assembly, and applies three keys. PROMOCIONESs set to "1" maximizes the form, and
    ''' any other value gives a normal window. The two color keys are decoded by ColorGuardado into
    ''' the gradient colors. Each "add" element needs a key attribute, and each matched one a value
    ''' attribute, for the attribute lookups to succeed; other keys are ignored.
    ''' </summary>
    Sub Configuraciones()

        Dim asm As [Assembly]
        asm = [Assembly].GetExecutingAssembly()

        Dim fi As FileInfo
        Dim node As XmlNode
        Dim fname As String = asm.Location
        Dim mFname As String = asm.Location
        mFname = Path.GetDirectoryName(fname)
        fi = New FileInfo(mFname & "\ElriVo.xml")
        Dim configtop As New XmlDocument()

        ' ElriVo.xml must exist in the same folder as the running assembly. Load throws if it is
        ' missing, and this runs from the form's Load handler.
        configtop.Load(fi.FullName)

        Dim col As Color

        For Each node In configtop("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "PROMOCIONESs" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "PROMOCIONESsColor1" Then
                    col = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                    TopLeftColor.Color = col
                End If
                If node.Attributes.GetNamedItem("key").Value = "PROMOCIONESsColor2" Then
                    col = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                    BottomRightColor.Color = col
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Gives each direct child of elControl the Escape handler Salir, plus a font and fore color
    ''' chosen by its type name. Controls nested inside group boxes or panels are not visited,
    ''' because the loop does not recurse. Each size is a TAMANO value plus 0.25 points, so a
    ''' TAMANO1 of 8 yields 8.25-point text. Each color comes from splitting a CONCOLOR value into
    ''' red, green and blue through Funcion.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim objfuncion As New Funcion.Funcion
        Dim oControl As Control
        Dim t1 As Single = TAMANO1 + 0.25
        Dim t2 As Single = TAMANO2 + 0.25
        Dim t3 As Single = TAMANO3 + 0.25
        Dim t4 As Single = TAMANO4 + 0.25

        For Each oControl In elControl.Controls
            AddHandler oControl.KeyPress, AddressOf Salir
            ' Matching is on the exact GetType.Name, so a control whose class has any other name
            ' gets no styling, even if it derives from one of these types.
            If oControl.GetType.Name = "TextBox" Or _
              oControl.GetType.Name = "RadioButton" Or _
              oControl.GetType.Name = "TxtConta" Or _
              oControl.GetType.Name = "ComboBox" Or _
              oControl.GetType.Name = "TxtMoneda" Or _
              oControl.GetType.Name = "DataGrid" Then
                oControl.Font = New Font("Microsoft Sans Serif", t1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(objfuncion.ColorRed(CONCOLOR1), objfuncion.ColorGreen(CONCOLOR1), objfuncion.ColorBlue(CONCOLOR1))
            End If

            If oControl.GetType.Name = "Label" Or _
            oControl.GetType.Name = "GroupBox" Then
                oControl.Font = New Font("Microsoft Sans Serif", t2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(objfuncion.ColorRed(CONCOLOR2), objfuncion.ColorGreen(CONCOLOR2), objfuncion.ColorBlue(CONCOLOR2))
            End If

            If oControl.GetType.Name = "CheckBox" Then
                oControl.Font = New Font("Microsoft Sans Serif", t1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(objfuncion.ColorRed(CONCOLOR4), objfuncion.ColorGreen(CONCOLOR4), objfuncion.ColorBlue(CONCOLOR4))
            End If

            If oControl.GetType.Name = "Button" Then
                oControl.Font = New Font("Microsoft Sans Serif", t3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(objfuncion.ColorRed(CONCOLOR3), objfuncion.ColorGreen(CONCOLOR3), objfuncion.ColorBlue(CONCOLOR3))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Refresh repaints the gradient through OnPaintBackground. The color names are kept in color1
    ''' and color2 so the Closing handler can save them. Color.Name gives the known name for named
    ''' colors and a hex ARGB string for the others.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged

        ' Tell the form to redraw itself to account for the new background color
        '
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right, instead of a flat background. A zero-sized client
    ''' rectangle, as when the form is minimized, makes the LinearGradientBrush constructor throw;
    ''' the empty Catch lets that paint pass without a fill. Finally disposes the brush whenever one
    ''' was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim LGBrush As Brush

        Try
            LGBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(LGBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not LGBrush Is Nothing Then
                LGBrush.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' AsignarEventos attaches this to every top-level control. Key code 27 is Escape, which closes
    ''' the form and so reaches the Closing handler that saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim bytKeyAscii As Short
        bytKeyAscii = Asc(e.KeyChar)

        If bytKeyAscii = 27 Then
            Me.Close()
        End If

    End Sub


#Region "Codigo de Botones"

    ''' <summary>
    ''' Enables the delete and search buttons and the four navigation buttons. DeshabilitarBotones
    ''' is its exact opposite: Nuevo calls it, and Cancelar undoes it.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    Public Sub DeshabilitarBotones()
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

#End Region

    ''' <summary>
    ''' Resets the entry fields. The date range defaults to the whole current month, and the five
    ''' amount boxes default to "0" with five decimals.
    ''' </summary>
    Public Sub Limpiar()
        'Limpiamos todas las cajas de texto y la etiqueta que va con el codigo
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TxtMoneda1.Text = ""
        Label2.Text = ""
        Label13.Text = ""
        Label15.Text = ""
        TextBox6.Text = ""
        Label6.Text = ""
        TextBox8.Text = ""
        Label23.Text = ""
        TextBox9.Text = ""
        Label26.Text = ""
        TextBox10.Text = ""
        Label28.Text = ""
        ' Substring(3, 7) takes the month and year from a short date shaped dd/MM/yyyy, so the
        ' start date becomes 01/MM/yyyy. A short date in another shape yields other characters
        ' here.
        TextBox2.Text = "01/" & Now().ToShortDateString.Substring(3, 7)
        ' DaysInMonth gives the last day, for example 30 for a 30-day month. The next statement
        ' joins it to the same month and year to form the end date.
        TextBox6.Text = Date.DaysInMonth(Now.Year, Now.Month)
        TextBox6.Text = TextBox6.Text.Trim & "/" & Now().ToShortDateString.Substring(3, 7)
        TextBox5.Text = ""
        Label21.Text = ""
        TxtMoneda1.Text = "0"
        TxtMoneda2.Text = "0"
        TxtMoneda3.Text = "0"
        TxtMoneda4.Text = "0"
        TxtMoneda5.Text = "0"

        TxtMoneda1.TxtMonedaDecimales = 5
        TxtMoneda2.TxtMonedaDecimales = 5
        TxtMoneda3.TxtMonedaDecimales = 5
        TxtMoneda4.TxtMonedaDecimales = 5
        TxtMoneda5.TxtMonedaDecimales = 5

    End Sub

    ''' <summary>
    ''' Sets the fixed captions, the tooltips and the visible state of the entry fields. The
    ''' ampersand in each button caption makes the letter after it that button's Alt shortcut.
    ''' </summary>
    Sub texto()
        'inicializamos en el texto de cada label los campos correspondientes
        Label1.Text = "Código"
        Label3.Text = "Desde Fecha"
        Label16.Text = "Hasta Fecha"
        Label5.Text = "Moneda"
        Label7.Text = "Importe"
        Label24.Text = "Sub-Cat. Bonificada"
        Label25.Text = "Canal"
        Label27.Text = "Sub-Cat. Promocionada"
        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"

        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")

        Label13.Text = ""
        Label3.Visible = True
        Label5.Visible = True
        Label7.Visible = True
        Label13.Visible = True
        TextBox4.Visible = True
        TextBox2.Visible = True
        TxtMoneda1.Visible = True
        TxtMoneda1.TxtMonedaDecimales = 5
        TxtMoneda3.Visible = True
        TxtMoneda5.Visible = True

        Label2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)

    End Sub

    ''' <summary>
    ''' The string "0" means no message, so nothing is shown. Any other text is loaded into
    ''' WinPopup1 along with its title and its auto-show, auto-hide and fade settings.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)

        If mensaje_desplegar = "0" Then
        Else
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If

    End Sub

    ''' <summary>
    ''' Controls are styled before they are filled, and captions are set after the fields are
    ''' cleared. RadioButton1 is checked before VerificarDatos, which runs last so the first record
    ''' lands on cleared fields.
    ''' </summary>
    Private Sub Promociones_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        RadioButton1.Checked = True
        VerificarDatos()

    End Sub

    ''' <summary>
    ''' Reloads ds for company EmpCodigo and mode TextBox11 only when CargarDatos is True, then
    ''' lowers the flag. Repeated navigation therefore reuses the same data until Cancelar or
    ''' Eliminar raise the flag again. The navigation methods call this first so ds is filled before
    ''' they move the position.
    ''' </summary>
    Sub VerificarDatos()

        If CargarDatos = True Then

            ds.Clear()
            ds = sentPromociones.DsRecorrerCodigo(EmpCodigo, TextBox11.Text)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones by rewriting the same three keys in ElriVo.xml, then saves the file.
    ''' The window key gets "1" when the form is maximized and "0" otherwise, and the two color keys
    ''' get the recorded color names. The file must still exist at closing, since XmlDocument.Load
    ''' throws when it is missing.
    ''' </summary>
    Private Sub Promociones_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing


        Dim asm As [Assembly]
        asm = [Assembly].GetExecutingAssembly()

        Dim fi As FileInfo
        Dim node As XmlNode
        Dim fname As String = asm.Location
        Dim mFname As String = asm.Location
        mFname = Path.GetDirectoryName(fname)
        fi = New FileInfo(mFname & "\ElriVo.xml")
        Dim configtop As New XmlDocument()

        configtop.Load(fi.FullName)


        For Each node In configtop("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "PROMOCIONESs" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "PROMOCIONESsColor1" Then
                    ' color1 and color2 are assigned only in ColorChanged, so what gets saved is
                    ' whatever that handler last recorded from Color.Name. Configuraciones reads
                    ' it back with ColorGuardado.
                    node.Attributes.GetNamedItem("value").Value = color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "PROMOCIONESsColor2" Then
                    node.Attributes.GetNamedItem("value").Value = color2
                End If
            End If

        Next

        configtop.Save(fi.FullName)


    End Sub

    ''' <summary>
    ''' The gradient depends on the client size, so the whole form is repainted after every resize.
    ''' </summary>
    Private Sub Promociones_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

        Me.Refresh()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As EventArgs)

        Nuevo()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As EventArgs)

        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEliminar.Click

        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrimero.Click

        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnterior.Click

        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSiguiente.Click

        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdUltimo.Click

        Ultimo()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdbuscar.Click

        Buscar()
    End Sub

#Region "Metodos"

    ''' <summary>
    ''' Prepares an empty entry: navigation and delete are disabled, the fields are reset and the
    ''' code box gets focus. Any exception is turned into a generic popup instead of propagating.
    ''' </summary>
    Sub Nuevo()
        Try
            'Desabilitamos los Botones
            DeshabilitarBotones()
            'Limpiamos la pantalla
            Limpiar()
            'Le damos Foco al Textbox1 
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns to browsing: TextBox1 becomes editable again and the buttons come back. CargarDatos
    ''' is raised before VerificarDatos so that ds is reloaded after the fields are cleared.
    ''' </summary>
    Sub Cancelar()

        'Habilitamos Botones
        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()

    End Sub

    ''' <summary>
    ''' Does nothing while the code box is empty. Otherwise it asks for confirmation in frmMensaje;
    ''' only Yes continues, and the dialog is disposed on both paths. EliminarTodo receives the key
    ''' held in TextBox1.Tag, not the visible code. On success the form is cleared, ds is reloaded,
    ''' a popup confirms and the grid is refreshed.
    ''' </summary>
    Sub Eliminar()
        'verificamos si la caja de codigo esta vacia
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If
        'Confirmamos la eliminacion del registro
        Dim msgs As New frmMensaje
        msgs.lblMensaje.Text = "Esta seguro de eliminar Lista de PROMOCIONES del Producto " & Label2.Text & "?"
        msgs.ShowDialog()
        If msgs.DialogResult <> Windows.Forms.DialogResult.Yes Then msgs.Dispose() : Exit Sub
        msgs.Dispose()
        'Borramos el registro
        If sentPromociones.EliminarTodo(TextBox1.Tag, EmpCodigo, UsuCodigo) Then
            'Limpiamos la pantalla
            Limpiar()
            CargarDatos = True
            VerificarDatos()
            Mensaje("Registro Eliminado")
            CargarGrilla()
        Else
            Mensaje("Registro no fue Eliminado")
        End If


    End Sub


    ''' <summary>
    ''' Every navigation method follows the same order. It makes sure ds is loaded, moves the
    ''' CurrencyManager for table "Table", copies the new current record into the controls and
    ''' reloads the detail grid.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        'ubicamos en el primer registro
        Me.BindingContext.Item(ds, "Table").Position = 0
        AsignarDataBinds(ds)
        CargarGrilla()

    End Sub

    Sub Anterior()
        VerificarDatos()
        'ubicamos en el registro anterior
        Me.BindingContext.Item(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub

    Sub Siguiente()
        VerificarDatos()
        'ubicamos en el siguiente registro
        Me.BindingContext.Item(ds, "Table").Position += 1
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub

    Sub Ultimo()
        VerificarDatos()
        'ubicamos en el ultimo registro
        Me.BindingContext.Item(ds, "Table").Position = Me.BindingContext.Item(ds, "Table").Count - 1
        AsignarDataBinds(ds)
        CargarGrilla()

    End Sub

    ''' <summary>
    ''' Opens the lookup for the current mode through Buscar_Tabla. Afterwards Campo_clave_tablas
    ''' holds the chosen key; 0 means nothing was picked, and the form is then left as it was.
    ''' </summary>
    Sub Buscar()

        'hacemos la llamada a la pantalla Buscador partiendo del parametro 
        If TextBox11.Text = 0 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "", "", "", "", "", "", "")
        Else
            Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub - Categoria", "", "", "", "", "", "", "", "", "", "", "", "")
        End If


        If Not Campo_clave_tablas = 0 Then
            'en caso de encontrar le asignamos el valor correspondiente
            'al codigo y asignamos los datos a los controles enlazados
            TextBox1.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
        Else
            ' cualquier otro caso salimos
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Uses bindings as a one-off copy. The Tag binding takes the key from the current row of ds,
    ''' and that key fetches DsMover through DsRecorrerDescripcion. DsMover's columns are then bound
    ''' to TextBox1, Label2 and Label6: bar code and product description in product mode,
    ''' sub-category number and description otherwise. Clearing the bindings afterwards leaves the
    ''' copied values in the controls but disconnects them, so later edits or position changes do
    ''' not flow between controls and data.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)

        'esta rutina esta relacionado con la anterior.Cuando esta invoca a las rutinas
        'primero,ultimo,anterior y siguiente consulta la fuente de datos para obtener
        'los registros de la BD,llena un dataset y crea un DataView.La expresion 
        'Me.BindingContext.Item(dv, "View1").Position es el puntero a los registros les
        'llaman el CurrenManager.Al momento de invocar lo anteriormente mencionado
        'la propiedad Index del CurrenManager especifica la posicion actual del 
        'puntero y para determinar el numero total de registros usamos la propiedad 
        'Count
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label6.DataBindings.Clear()

        If TextBox11.Text = 0 Then
            TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODPRODUCTO"))
            DsMover.Dispose()
            DsMover.Clear()
            DsMover = sentPromociones.DsRecorrerDescripcion(TextBox1.Tag, EmpCodigo, TextBox11.Text)
            TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
            Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))
            Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOORIGINAL"))
        Else
            TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODSUBCATEGORIA"))
            DsMover.Dispose()
            DsMover.Clear()
            DsMover = sentPromociones.DsRecorrerDescripcion(TextBox1.Tag, EmpCodigo, TextBox11.Text)
            TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUBCATEGORIA"))
            Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUBCATEGORIA"))
            Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOORIGINAL"))

        End If

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        CargarGrilla()
    End Sub

    ''' <summary>
    ''' Works like AsignarDataBinds but is keyed by the value the lookup returned, converted to
    ''' Long. In product mode the mode argument passed is literally 0, and TextBox1.Tag is also
    ''' bound to the product key.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label6.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        If TextBox11.Text = 0 Then
            DsMover = sentPromociones.DsRecorrerDescripcion(CType(parametro_busqueda, Long), EmpCodigo, 0)
            TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.Codigobarra"))
            TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.Codproducto"))
            Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.Desproducto"))
            Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOORIGINAL"))
        Else
            DsMover = sentPromociones.DsRecorrerDescripcion(CType(parametro_busqueda, Long), EmpCodigo, TextBox11.Text)
            TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUBCATEGORIA"))
            Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUBCATEGORIA"))
            Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.CODIGOORIGINAL"))
        End If

        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label6.DataBindings.Clear()

        CargarGrilla()
    End Sub

    ''' <summary>
    ''' Filters typing in the code box. Any character outside the allowed set is swallowed: letters
    ''' including accented vowels and ñ, digits, / &amp; # @, backspace, Enter and the asterisk.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress

        Dim bytKeyAscii As Short
        Dim strChar As Object
        bytKeyAscii = Asc(e.KeyChar)

        'especificamos que caracteres son validos para este control
        strChar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" & "0123456789" & Chr(8) & Chr(13) & "*"
        If InStr(strChar, Chr(bytKeyAscii)) = 0 Then
            'invalidamos las teclas no validas para este control ()
            bytKeyAscii = 0
        End If

        'presionamos enter
        If bytKeyAscii = 13 Then
            'llevamos el foco al siguiente control
            TextBox9.Focus()
        End If

        ' Code 42 is the asterisk. It opens the lookup for the current mode and, when a key comes
        ' back, fills the key, the visible code and the description from the Campo_*_tablas
        ' values. Handled is set, so the asterisk itself never appears in the box.
        If bytKeyAscii = 42 Then

            'hacemos la llamada a la pantalla Buscador partiendo del parametro 
            If TextBox11.Text = 0 Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "", "", "", "", "", "", "")
            Else
                Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub-Categoria", "", "", "", "", "", "", "", "", "", "", "", "")
            End If

            If Not Campo_clave_tablas = 0 Then
                'en caso de encontrar le asignamos el valor correspondiente
                'al codigo y asignamos los datos a los controles enlazados
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If bytKeyAscii = 0 Then
            'invalidamos las teclas no validas para este control
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Runs after focus leaves the code box, and an empty box is ignored. Otherwise Validar_Tabla
    ''' turns the typed code into a key stored in TextBox1.Tag. A key of 0 means the code is
    ''' unknown: a popup appears and focus returns to the box. A known code fills the description
    ''' labels and reloads the grid; in sub-category mode Label6 is emptied.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.Validated

        Dim mxCodigoBarra As String

        mxCodigoBarra = TextBox1.Text

        If mxCodigoBarra.Trim = "" Then
        Else
            If TextBox11.Text = 0 Then
                'Validamos el contenido del control contra la BD                         
                TextBox1.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)
                If TextBox1.Tag = 0 Then
                    Mensaje("Código no existe")
                    TextBox1.Focus()
                Else
                    'asignamos la descripcion correspondiente al codigo            
                    Label2.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)
                    Label6.Text = sentFuncion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)
                    CargarGrilla()
                End If
            Else
                'Validamos el contenido del control contra la BD                         
                TextBox1.Tag = sentFuncion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox1.Text, EmpCodigo)
                If TextBox1.Tag = 0 Then
                    Mensaje("Código no existe")
                    TextBox1.Focus()
                Else
                    'asignamos la descripcion correspondiente al codigo            
                    Label2.Text = sentFuncion.Descripcion_Tabla("DESSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox1.Text, EmpCodigo)
                    Label6.Text = ""
                    CargarGrilla()
                End If
            End If
        End If
    End Sub

#End Region

#Region "Expandimos Columnas"

    ''' <summary>
    ''' Widens the last visible column so the columns fill the grid. It sums the row header and
    ''' every visible column except the last, and if the sum is under the client width minus 5, the
    ''' last column takes the remainder. With a 600-wide client, a 40 header and earlier columns of
    ''' 100 and 150, the sum is 290 against 595, so the last column becomes 305 wide. At least one
    ''' visible column is needed, since the last index is VisibleColumnCount - 1.
    ''' </summary>
    Sub CalcularAncho(ByVal data_grid As DataGrid)
        Dim FilaTotal As Integer = 0
        Dim total_table As New DataTable
        total_table = data_grid.DataSource
        FilaTotal = data_grid.VisibleColumnCount
        Dim AnchoTotal As Long
        ' obtenemos el tamaño que queremos que abarque nuestra grid
        Dim nAnchoMaximoGrid As Integer = data_grid.ClientSize.Width - IIf( _
            False, SystemInformation.VerticalScrollBarWidth, 0) - 5

        ' Obtenemos el ancho de las columnas.
        AnchoTotal = data_grid.TableStyles("table").RowHeaderWidth

        Dim i As Integer
        For i = 0 To FilaTotal - 2
            AnchoTotal += data_grid.TableStyles("Table"). _
                GridColumnStyles(i).Width
        Next
        ' Expandimos la ultima columna para que abarque
        ' toda la grid.
        If AnchoTotal < nAnchoMaximoGrid Then
            data_grid.TableStyles("table").GridColumnStyles(FilaTotal - 1).Width = _
                nAnchoMaximoGrid - AnchoTotal
        End If
    End Sub


    ''' <summary>
    ''' Reloads the detail grid only while it is visible and TextBox11 holds a mode. DGStyle runs
    ''' first. The grid's source then becomes the "Table" returned by CargarPROMOCIONES for the key
    ''' in TextBox1.Tag, company EmpCodigo and mode TextBox11.
    ''' </summary>
    Private Sub CargarGrilla()

        'Llamamos a la Rutina que Carga Las Grillas
        If dGdetalle.Visible = True And TextBox11.Text <> "" Then

            DGStyle()
            dGdetalle.DataSource = sentPromociones.CargarPROMOCIONES(TextBox1.Tag, 5, EmpCodigo, TextBox11.Text).Tables("Table")
        End If

    End Sub

    ''' <summary>
    ''' Toggles between the grid and the entry fields. Hiding the grid shows the date, amount and
    ''' caption controls again, while showing it loads fresh data through CargarGrilla.
    ''' </summary>
    Sub Grilla()

        If dGdetalle.Visible = True Then
            dGdetalle.Visible = False
            TextBox2.Visible = True
            TextBox4.Visible = True
            TxtMoneda1.Visible = True
            TxtMoneda3.Visible = True
            TxtMoneda5.Visible = True
            Label3.Visible = True
            Label5.Visible = True
            Label7.Visible = True
            Label13.Visible = True
        Else
            dGdetalle.Visible = True
            CargarGrilla()
        End If

    End Sub

#End Region

End Class
