' Collects a date range, a currency and two exchange rates, then shows the RendicionDiaria report
' built from them in a maximized viewer window. Load fills the labels, resets the fields, and
' loads the default currency and its rate for the to-date. It then applies the window state and
' gradient colours stored in ElriVo.xml, and Closing writes them back to that file. A typed
' currency code is checked on Validated, which fetches its description and rate. Enter and the
' arrow keys move focus through a fixed cycle of fields, and cmdMostrar runs Validaciones before
' building the report.
Imports System.IO
Imports System.Xml
Partial Public Class RendiciionDiariaIngresosEgresos

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    'Para Colores del Form
    Dim Color1 As String
    ''' <summary>
    ''' Colour names written back by RendiciionDiariaIngresosEgresos_Closing. ColorChanged and RendiciionDiariaIngresosEgresos_Closing assign them.
    ''' </summary>
    Dim Color2 As String

    ''' <summary>
    ''' Texto runs first so TxtMoneda2 already has 2 decimals when Limpiar clears it. If
    ''' Configuraciones throws, AsignarEventos is never reached.
    ''' </summary>
    Private Sub RendiciionDiariaIngresosEgresos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Texto()
        Call Limpiar()
        Call Configuraciones()
        Call AsignarEventos(Me)
    End Sub

#Region "Colores del Form"

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()   ' So the gradient can be repainted using the new colors
        ' Names are stored because Configuraciones rebuilds the colours with ColorGuardado.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As Brush
        ' LinearGradientBrush throws when ClientRectangle has zero width or height, as when the
        ' form is minimized. The empty Catch then leaves the background unpainted for that pass.
        Try
            myBrush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(myBrush, ClientRectangle)
        Catch
        Finally
            ' myBrush is still Nothing here when the constructor threw, so this test keeps Dispose
            ' from running on it.
            If Not (myBrush Is Nothing) Then
                myBrush.Dispose()
            End If
        End Try
    End Sub

#End Region

#Region "Eventos"

    Private Sub RendiciionDiariaIngresosEgresos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to ClientRectangle, so it has to be repainted on every resize or
        ' it would stretch unevenly.
        Me.Refresh()
    End Sub

#End Region

#Region "Configuraciones"

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. The "add" entries under configuration/Usuario
    ''' are keyed by the form Name: value "1" means maximized, and Name + "Color1"/"Color2" hold
    ''' colour names. A missing file or key attribute throws out of Load.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim archivoXML As String = Ensamblado.Location
        Dim CarpetadelXML As String = archivoXML
        ' The XML file is looked up next to the executing assembly, whatever the current directory
        ' is.
        CarpetadelXML = Path.GetDirectoryName(archivoXML)
        Dim archivo As New FileInfo(CarpetadelXML & "\ElriVo.xml")

        Dim doc As New XmlDocument
        doc.Load(archivo.FullName)
        Dim node As XmlNode

        ' doc("configuration") and ("Usuario") return the first child element with each name. If
        ' either is missing, the loop throws on Nothing.
        For Each node In doc("configuration")("Usuario")

            ' Comments and other element names under Usuario are skipped, so only add entries are
            ' read.
            If node.Name = "add" Then

                ' For example, with Name "RendiciionDiariaIngresosEgresos", key
                ' "RendiciionDiariaIngresosEgresos" with value "1" maximizes the form, and any
                ' other value gives Normal.
                If node.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    TopLeftColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    BottomRightColor.Color = ColorGuardado(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If

        Next

    End Sub

#End Region

    ''' <summary>
    ''' Writes the same keys back into ElriVo.xml. Only entries already in the file are updated;
    ''' missing keys are never added.
    ''' </summary>
    Private Sub RendiciionDiariaIngresosEgresos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim archivoXML As String = Ensamblado.Location
        Dim CarpetadelXML As String = archivoXML
        CarpetadelXML = Path.GetDirectoryName(archivoXML)
        Dim archivo As New FileInfo(CarpetadelXML & "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(archivo.FullName)
        Dim node As XmlNode
        ' The names are taken from the live colour controls, so changes made without ColorChanged
        ' firing are still saved.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If

                If node.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next

        ' Save rewrites the whole file in place, so an error here, such as a locked file, surfaces
        ' while the form is closing.
        doc.Save(archivo.FullName)
    End Sub

#Region "Textos"

    Public Sub Texto()
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        Label3.Text = "Moneda"
        Label5.Text = "Cotización"
        Label6.Text = "Cotización Extranjera"

        TxtMoneda2.TxtMonedaDecimales = 2
        ' Each call to Texto adds another handler, so calling it twice would run Salir twice per
        ' key.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

#End Region

#Region "Salir"

    Sub Salir(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Character code 27 is Escape, so Esc closes the form and triggers the Closing save.
        If Microsoft.VisualBasic.Asc(e.KeyChar) = 27 Then
            Me.Close()
        End If
    End Sub

#End Region

#Region "Limpiar"

    Public Sub Limpiar()
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' Both dates default to today, so a fresh form reports a single day.
        Fecha2.Text = Now.ToShortDateString
        Fecha1.Text = Now.ToShortDateString
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        Call MonedaPredeterminada()
        TxtMoneda2.Focus()
    End Sub

#End Region

#Region "Monedas"

    Private Sub MonedaPredeterminada()
        Try
            Dim ds As New DataSet
            ' The result is read as a DataSet whose first table is named "Table" by the binding
            ' paths below.
            ds = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' A control cannot hold two bindings on the same property, so the old bindings are
            ' cleared before new ones are added on repeat calls.
            TextBox1.DataBindings.Clear()
            Label4.DataBindings.Clear()
            Label4.DataBindings.Add(New Binding("Text", ds, "Table.DESMONEDA"))
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMMONEDA"))
            ' Tag carries CODMONEDA, which MonedaCotizacion and the report query use instead of
            ' the visible number.
            TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODMONEDA"))
            ' Runs after the bindings so TextBox1.Tag already holds the new currency code.
            MonedaCotizacion()
        Catch
        Finally
            ' Finally runs whether or not the lookup threw, so a blank currency number always
            ' produces the warning.
            If TextBox1.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            ' Decimals are set before the rate arrives so the value is shown with the right
            ' precision.
            Call DecimalMoneda()
            TxtMoneda1.Text = ""
            Dim ds As New DataSet
            ' The rate is looked up for Fecha2, the to-date, not for Fecha1.
            ds = funcion.Moneda_Cotizacion(EmpCodigo, TextBox1.Tag, Fecha2.FechaCadena)
            With TxtMoneda1
                .DataBindings.Clear()
                ' The binding pushes Cotizacion1Venta from the first row into Text. It is then
                ' cleared, so the text stays but edits no longer track ds.
                .DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
                .DataBindings.Clear()
                .TextoSQL(.Text)
            End With
        Catch ex As Exception
        Finally
            ' An empty text means no rate row was found or the lookup failed. Either way the user
            ' is told to enter one for that date.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub DecimalMoneda()
        ' When DecimalPrincipal returns False the rate is shown with 0 decimals. Otherwise it uses
        ' CANDECIMALESIMPORTE.
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

#End Region

#Region "Flechas para la grilla"

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        ' Enter moves on to the next field. A null character is marked handled so it is not
        ' inserted.
        Select Case Asc(e.KeyChar)
            Case 13
                Fecha2.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TextBox1.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub Textbox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda1.Focus()
            ' Code 42 is '*', which opens the currency lookup. Handled stays True so the '*' is
            ' not typed into the box.
            Case 42
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A Campo_clave_tablas of "0" means nothing was picked. The Tag is not set here;
                ' it is filled when TextBox1 is validated on leaving.
                If Campo_clave_tablas <> "0" Then
                    TextBox1.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                TxtMoneda2.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                ' Enter on the last field moves focus to the Show button, ending the Enter chain
                ' Fecha1, Fecha2, TextBox1, TxtMoneda1, TxtMoneda2.
                cmdMostrar.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Up from the first field wraps to TxtMoneda2, and Down from TxtMoneda2 wraps back
                ' to Fecha1, making the arrows a closed loop of five fields.
                TxtMoneda2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub Textbox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

#End Region

#Region "Validated"

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            ' Validar_Tabla turns the typed number into a code in Tag. A result of 0 is treated as
            ' an unknown currency.
            TextBox1.Tag = funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox1.Text, EmpCodigo)
            If TextBox1.Tag = 0 Then
                Mensaje("Código de Moneda no existe..")
                Label4.Text = ""
                TextBox1.Text = ""
                ' After a bad code, the default currency and its rate are reloaded rather than
                ' leaving the field empty.
                Call MonedaPredeterminada()
            Else
                Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox1.Tag, EmpCodigo)
                ' A description of "0" is treated as no description and shown blank.
                If Label4.Text = "0" Then
                    Label4.Text = ""
                End If
                Call MonedaCotizacion()
            End If
        Else
            ' Clearing the code restores the default currency instead of leaving none.
            Call MonedaPredeterminada()
        End If
    End Sub

#End Region

#Region "Botones"

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            infRendicionDiaria()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

#End Region

    ''' <summary>
    ''' The checks run in screen order. The first failure shows a message, focuses that field and
    ''' returns False, so only one problem is reported per click.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha Desde")
            Fecha1.Focus()
            Return False
        End If
        If Fecha2.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha Hasta")
            Fecha2.Focus()
            Return False
        End If
        If TextBox1.Text.Trim.Length = 0 Then
            Mensaje("Especifique un Moneda")
            TextBox1.Focus()
            Return False
        End If
        If TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotización")
            TxtMoneda1.Focus()
            Return False
        End If
        ' The empty-string test above has to come first, because comparing "" with 0 would fail to
        ' convert to a number. Text such as "0,00" compares equal to 0 and is rejected too.
        If TxtMoneda1.Text = 0 Then
            Mensaje("Ingrese una Cotización")
            TxtMoneda1.Focus()
            Return False
        End If
        If TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotización para Convertir la moneda Extranjera")
            TxtMoneda2.Focus()
            Return False
        End If
        If TxtMoneda2.Text = 0 Then
            Mensaje("Ingrese una Cotización para Convertir la moneda Extranjera")
            TxtMoneda2.Focus()
            Return False
        End If
        Return True
    End Function

#Region "Informes"

    Private Sub infRendicionDiaria()
        ' A new viewer and report are made on every click, so earlier report windows stay open
        ' alongside the new one.
        Ver = New VerInformes
        reporte = New Reportes.RendicionDiaria
        ' The arguments are the two dates, the currency code from Tag, then TxtMoneda2's
        ' TxtMonedaBase before TxtMoneda1's, in that order.
        reporte.SetDataSource(informe.infRendicionDiaria(Fecha1.FechaCadena, Fecha2.FechaCadena, TextBox1.Tag, TxtMoneda2.TxtMonedaBase, TxtMoneda1.TxtMonedaBase))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

#End Region

End Class
