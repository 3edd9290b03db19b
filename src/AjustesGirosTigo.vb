' A Windows form that, for a chosen branch, an optional destination, a date range and a
' comprobante type, either creates one transfer for each record returned by
' SentTransferencias.ObtenerGiros or removes the transfers returned by RecuperarGiros. Both
' buttons first pass Validaciones. Generar also rebuilds the shared condicion field with
' ArmarCondicion, and GenerarComprobante hands that field to both ObtenerGiros and
' ActualizarCodigo. The branch, destination and comprobante boxes keep their looked-up key in Tag,
' set by the Validated handlers or the '*' search, and the database calls read those Tags rather
' than the typed text. Window state and the two gradient colors are restored from ElriVo.xml on
' Load and written back on Closing.
Imports SentTransferencias.Transferencias
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Xml
Public Class AjustesGirosTigo

    ''' <summary>
    ''' One data-access object serves both paths: ObtenerGiros, Insertar and ActualizarCodigo for
    ''' generation, and RecuperarGiros and Eliminar for removal.
    ''' </summary>
    Private SentTransferencias As New SentTransferencias.Transferencias

    ''' <summary>
    ''' Kept as color names so they can go straight into the value attributes of ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' SQL fragment that ArmarCondicion builds on each Generar click. GenerarComprobante passes it
    ''' to both the query and the update, so it must be assigned before GenerarComprobante runs.
    ''' </summary>
    Dim condicion As String

    Private DestSucursal As String

    ''' <summary>
    ''' Number of records handled in the current run. Each run resets it first, and the Finally
    ''' block of each run reads it to pick the result message.
    ''' </summary>
    Private Cont As Long = 0
    Public PORCCOMISION As String

    ''' <summary>
    ''' These three tables are passed, still empty, only to SentTransferencias.Insertar.
    ''' </summary>
    Dim dtTarjeta As New System.Data.DataTable("Tarjeta")
    Dim DtSimcard As New System.Data.DataTable("Simcard")
    Dim DtDsn As New System.Data.DataTable("Dsn")
    ''' <summary>
    ''' MakeTable replaces this table for every record, so each Insertar or Eliminar call gets a
    ''' fresh one-row detail table.
    ''' </summary>
    Dim detTransferencias As New System.Data.DataTable("Transferencia")

    ''' <summary>
    ''' Set to the computed number just before each Insertar call and passed to it alongside
    ''' NumeroFactura.
    ''' </summary>
    Dim NumeroSugerido As String = ""

    Private Sub ColorChanged(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles TopLeftColor.ColorChanged, _
                                         BottomRightColor.ColorChanged
        ' Repainting makes OnPaintBackground redraw the gradient with the new picker colors.
        Me.Refresh()

        ' These names are what AjustesGirosTigo_Closing writes back. They are set only when a picker actually
        ' changes.
        Me.Color1 = TopLeftColor.Color.Name.ToString()
        Me.Color2 = BottomRightColor.Color.Name.ToString()

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient, from the top-left picker's color to
    ''' the bottom-right picker's color, instead of the default background. The bare Catch swallows
    ''' any drawing error, and Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
        ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim linGrBrush As Brush
        Try
            linGrBrush = New _
                System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(linGrBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not linGrBrush Is Nothing Then linGrBrush.Dispose()
        End Try
    End Sub

    Private Sub AjustesGirosTigo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The gradient is sized to ClientRectangle, so the form is repainted on every resize to
        ' stretch the gradient to the new size.
        Me.Refresh()
    End Sub

    Private Sub Configuraciones()
        ' The settings file is found beside the running assembly, not in the current directory.
        Dim Asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()

        Dim s As String = Asm.Location
        Dim sPath As String = s
        sPath = Path.GetDirectoryName(s)

        Dim SaveFile As New System.IO.FileInfo(sPath + "\ElriVo.xml")

        Dim xml As XmlDocument = New XmlDocument

        xml.Load(SaveFile.FullName)

        Dim xNode As XmlNode

        ' ElriVo.xml must exist beside the assembly with configuration/Usuario entries. If it is
        ' missing, Load throws. The keys used are the form name (maximized flag "1"), plus the
        ' form name followed by Color1 or Color2.
        For Each xNode In xml("configuration")("Usuario")
            If xNode.Name = "add" Then

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any stored value other than "1" restores the normal window state.
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then Me.WindowState = FormWindowState.Maximized Else Me.WindowState = FormWindowState.Normal
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then Me.TopLeftColor.Color = ColorGuardado(xNode.Attributes.GetNamedItem("value").Value.ToString)

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then Me.BottomRightColor.Color = ColorGuardado(xNode.Attributes.GetNamedItem("value").Value.ToString)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Writes back the same keys that Configuraciones reads: "1" or "0" for the maximized flag,
    ''' plus the two color names. Only existing add entries are updated, so a key that is not
    ''' already in the file is never created. The whole document is then saved over the same file.
    ''' </summary>
    Private Sub AjustesGirosTigo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()

        Dim s As String = Asm.Location
        Dim sPath As String = s
        sPath = Path.GetDirectoryName(s)

        Dim SaveFile As New System.IO.FileInfo(sPath + "\ElriVo.xml")

        Dim xml As XmlDocument = New XmlDocument

        xml.Load(SaveFile.FullName)

        Dim xNode As XmlNode

        For Each xNode In xml("configuration")("Usuario")
            If xNode.Name = "add" Then

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    xNode.Attributes.GetNamedItem("value").Value = Me.Color1
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        xml.Save(SaveFile.FullName)
    End Sub

    ''' <summary>
    ''' Texto attaches this to the form's own KeyPress. Character 27 (Escape) closes the form, and
    ''' every other key passes through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 27 : Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Clears every input and result label and returns focus to the branch box. Tag values are not
    ''' cleared here; they change only when a box is next validated or searched.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.Label2.Text = ""
        Me.Label4.Text = ""
        Me.TextBox4.Text = ""
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.Label7.Text = ""
        Me.Label9.Text = ""
        Me.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets the captions and tooltips and enlarges Label7, which both run methods use for their
    ''' result text.
    ''' </summary>
    Private Sub Texto()
        Me.Label1.Text = "Sucursal*"
        Me.Label3.Text = "Depósito Destino*"
        Me.Label5.Text = "Desde Fecha*"
        Me.Label6.Text = "Hasta Fecha*"
        Me.Label8.Text = "Tipo Comprobante*"


        Me.cmdImprimir.Text = "&Generar"
        Me.cmdLimpiar.text = "Limpiar"

        Tool1.SetToolTip(Me.cmdImprimir, "Imprime el Rango de Transferencias")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")

        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Captions and cleared fields come first. Principal.AsignarEventos runs next, and
    ''' Configuraciones then restores the window state and colors from the file.
    ''' </summary>
    Private Sub AjustesGirosTigo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Texto()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Enter moves to the comprobante box. '*' opens the branch search, and the shared Campo_*
    ''' values return the chosen row, where a key of "0" means nothing was picked. Unlike the other
    ''' two search boxes, this one does not set Tag; TextBox1_Validated sets it when focus leaves.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Select Case Asc(e.KeyChar)

            Case 13 : Me.TextBox4.Focus()

            Case 42
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> "0" Then
                    Me.TextBox1.Text = Campo_numero_tablas
                    Me.Label2.Text = Campo_descripcion_tablas

                    If Me.Label2.Text = "0" Then
                        Me.Label2.Text = ""
                    End If
                End If

                e.Handled = True

            ' A NUL character is swallowed.
            Case 00
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to the start date. The '*' search stores the chosen branch key straight into
    ''' Tag, which is what the database calls later read as the destination.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Select Case Asc(e.KeyChar)

            Case 13 : Fecha1.Focus()

            Case 42
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal Destino", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> "0" Then
                    Me.TextBox2.Tag = Campo_clave_tablas
                    Me.TextBox2.Text = Campo_numero_tablas
                    Me.Label4.Text = Campo_descripcion_tablas
                End If

                e.Handled = True

            Case 00
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to the destination box. The '*' search stores the comprobante key in Tag, which
    ''' ArmarCondicion and RecuperarGiros use.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Select Case Asc(e.KeyChar)

            Case 13 : Me.TextBox2.Focus()

            Case 42
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    Me.TextBox4.Tag = Campo_clave_tablas
                    Me.TextBox4.Text = Campo_numero_tablas
                    Me.Label9.Text = Campo_descripcion_tablas
                End If

                e.Handled = True

            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 : Fecha2.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13 : Me.cmdImprimir.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The arrow keys cycle through a fixed order: branch, comprobante, destination, start date,
    ''' end date, and back to branch. Up walks the same ring in reverse.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
                Case Keys.Up : Fecha2.Focus()
                Case Keys.Down : Me.TextBox4.Focus()
            End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox4.Focus()
            Case Keys.Down : Me.Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TextBox1.Focus()
            Case Keys.Down : Me.TextBox2.Focus()
        End Select
    End Sub


    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
                Case Keys.Up : Me.TextBox2.Focus()
                Case Keys.Down : Fecha2.Focus()
            End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.Fecha1.Focus()
            Case Keys.Down : Me.TextBox1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Validar_Tabla turns the typed branch number into its key, which is stored in Tag. A key of 0
    ''' means the number does not exist, so the text and description are cleared and focus returns.
    ''' An empty box only prompts and refocuses, leaving any earlier Tag in place.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If Me.TextBox1.Text.Trim.Length > 0 Then
            Me.TextBox1.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox1.Text, EmpCodigo)
            If Me.TextBox1.Tag = 0 Then
                Mensaje("Código no existe...", Nothing)
                Me.TextBox1.Text = ""
                Me.Label2.Text = ""
                Me.TextBox1.Focus()
            Else
                Me.Label2.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox1.Text, EmpCodigo)
                ' A description of "0" is treated as no description.
                If Me.Label2.Text = "0" Then Me.Label2.Text = ""

            End If
        Else
            Mensaje("Ingrese Código de sucursal...", Nothing)
            Me.TextBox1.Focus()
        End If

    End Sub


    ''' <summary>
    ''' The destination is optional. When it is filled in, it is checked like the branch and its key
    ''' is kept in Tag. When it is empty, focus moves on to the start date.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If Me.TextBox2.Text.Trim.Length > 0 Then
            Me.TextBox2.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox2.Text, EmpCodigo)
            If Me.TextBox2.Tag = 0 Then
                Mensaje("Destino indicado no existe..", Nothing)
                Me.TextBox2.Text = ""
                Me.TextBox2.Focus()
            Else
                Me.Label4.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.TextBox2.Text, EmpCodigo)
                If Me.Label4.Text = "0" Then Me.Label4.Text = ""
            End If
        End If
        If Me.TextBox2.Text.Trim.Length = 0 Then Me.Fecha1.Focus()

    End Sub

    ''' <summary>
    ''' Besides resolving the comprobante key, this looks up nomImpresora in DETPC for this
    ''' machine's IpMaquina. That lookup's key-column argument is prefixed with the branch and
    ''' comprobante conditions, so it relies on TextBox1.Tag already being set. Any failure there is
    ''' ignored and nomImpresora stays empty.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Me.TextBox4.Text.Trim.Length > 0 Then
            nomImpresora = ""
            Me.TextBox4.Tag = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox4.Text, EmpCodigo)
            If Me.TextBox4.Tag = 0 Then
                Mensaje("Código no existe...", Nothing)
                Me.TextBox4.Text = ""
                Me.Label9.Text = ""
                Me.TextBox4.Focus()
            Else
                Me.Label9.Text = funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", Me.TextBox4.Text, EmpCodigo)
                If Me.Label9.Text = "0" Then Me.Label9.Text = ""
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Me.TextBox1.Tag & " AND CODCOMPROBANTE = " & Me.TextBox4.Tag & " AND IP", IpMaquina, EmpCodigo)
                Catch ex As Exception

                Finally

                End Try

            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows whatever message the date control reports after its own validation.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' condicion is rebuilt only after Validaciones passes, so each run uses the dates and type
    ''' currently on screen.
    ''' </summary>
    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click

        If Validaciones() Then
            condicion = ArmarCondicion()

            GenerarComprobante()
        End If

    End Sub
    ''' <summary>
    ''' The comprobante type is required, and the dates are optional. When both dates are given, the
    ''' end date must not be before the start date; for example, a start of the 10th and an end of
    ''' the 5th is rejected. The branch is not checked here.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If Me.TextBox4.Text = "" Then Mensaje("Ingrese el tipo de comprobante...", Nothing) : Me.TextBox4.Focus() : Return False

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            If Me.Fecha2.FechaDate < Me.Fecha1.FechaDate Then
                Mensaje("La Fecha debe ser mayor...", Nothing)
                Me.Fecha2.Focus()
                Return False
            End If

        End If

            Return True

    End Function


    ''' <summary>
    ''' Every clause starts with AND, so the fragment can only extend an existing condition, not
    ''' stand alone. Two dates give a closed range, one date gives a one-sided bound, and no dates
    ''' give no date clause. The local variable shadows the field; only the caller assigns the
    ''' field. With no dates and an empty type box, Nothing is returned.
    ''' </summary>
    Public Function ArmarCondicion() As String
        Dim condicion As String
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            condicion = " AND V.FECHAVENTA  >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) AND CAST(V.FECHAVENTA  AS DATETIME) <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condicion = condicion & " AND V.FECHAVENTA >= CAST('" & Me.Fecha1.FechaCadena & "' AS DATETIME) "
        End If

        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condicion = condicion & " AND V.FECHAVENTA <= CAST('" & Me.Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Me.TextBox4.Text.Trim.Length > 0 Then
            ' Filters by the key held in Tag, not the typed number. For example, a Tag of 7 adds "
            ' AND V.CODCOMPROBANTE = 7 ".
            condicion = condicion & " AND V.CODCOMPROBANTE = " & Me.TextBox4.Tag & " "
        End If

        Return condicion

    End Function

    ''' <summary>
    ''' For each record from ObtenerGiros, builds a one-row detail table, computes the next number,
    ''' inserts a transfer, and then calls ActualizarCodigo with the new code, the sale's branch and
    ''' the same condicion. A zero code from Insertar ends the method at once. Transfers already
    ''' inserted remain, and Finally still reports the count.
    ''' </summary>
    Private Sub GenerarComprobante()

        Me.Cont = 0
        Dim rs As SqlDataReader
        Dim CodTransferencia As Long
        Dim CodVenta As Long
        Dim codMoneda As Long
        Dim cotizacion1 As String
        Dim cotizacion2 As String
        Dim CodSucVenta As Long
        Dim CodProducto As Long

        Dim CostoPromedio As String
        Dim CostoUltimo As String
        Dim Cantidad As String

        Dim Observacion As String
        Dim CodDepDestino As Long

        ' Branch number and description, for example "12 - Centro", saved as the observation on
        ' every transfer.
        Observacion = Me.TextBox1.Text & " - " & Me.Label2.Text

        ' An empty destination box means no destination was chosen.
        If Me.TextBox2.Text.Trim.Length = 0 Then Me.TextBox2.Tag = Nothing

        ' The key for branch number "1308" is looked up once per run and passed as the first
        ' argument to every Insertar call. The same number appears in the final Label7 text.
        CodDepDestino = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", "1308", EmpCodigo)

        rs = SentTransferencias.ObtenerGiros(Me.TextBox1.Tag, condicion, EmpCodigo)

        Try
            Do While rs.Read

                ' Reader fields are converted implicitly on assignment. A value that cannot be
                ' converted throws and ends the loop through the Catch.
                cotizacion1 = rs("COTIZACION1")
                cotizacion2 = rs("COTIZACION2")
                codMoneda = rs("CODMONEDA")
                CodVenta = rs("CODVENTA")
                CodSucVenta = rs("CODSUCURSAL")

                CodProducto = rs("CODPRODUCTO")
                CostoPromedio = rs("COSTOPROMEDIO")
                CostoUltimo = rs("COSTOULTIMO")
                Cantidad = rs("CANTIDAD")

                ' Because MakeTable has just replaced the table, Rows.Count is 0 here. nRow is
                ' therefore always 1, Lin is 1, and row index 0 is the one written.
                MakeTable()


                Dim nRow As Int32
                nRow = detTransferencias.Rows.Count + 1

                Dim NewRow As DataRow
                NewRow = detTransferencias.NewRow
                NewRow.Item("Lin") = nRow
                detTransferencias.Rows.Add(NewRow)

                detTransferencias.Rows(nRow - 1).Item("CODPRODUCTO") = CodProducto
                detTransferencias.Rows(nRow - 1).Item("COSTOPROMEDIO") = CostoPromedio
                detTransferencias.Rows(nRow - 1).Item("COSTOULTIMO") = CostoUltimo
                detTransferencias.Rows(nRow - 1).Item("CANTIDAD") = Cantidad

                Dim CodComprobante As String
                Dim NumeroFactura As String

                ' The comprobante and the next number are looked up again for every row. The
                ' number follows ULTIMO of DETPC for this branch, this comprobante and this machine's IP.
                CodComprobante = funcion.Validar_Tabla("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", "TRG", EmpCodigo)

                ' ULTIMO is parsed with Val and increased by one, so "153" gives 154. A
                ' non-numeric result makes Val return 0, and the number becomes 1.
                NumeroFactura = Val(funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & Me.TextBox1.Tag & " AND CODCOMPROBANTE = " & CodComprobante & " AND IP", IpMaquina, EmpCodigo)) + 1

                NumeroSugerido = NumeroFactura

                ' Turns text such as "1.234,50" into "1234.50" by dropping dots and then changing
                ' the comma to a point. The detail row already holds the original Cantidad text;
                ' only the separate Cantidad argument to Insertar receives the converted form.
                cotizacion1 = cotizacion1.Replace(".", "")
                cotizacion1 = cotizacion1.Replace(",", ".")

                cotizacion2 = cotizacion2.Replace(".", "")
                cotizacion2 = cotizacion2.Replace(",", ".")
                Cantidad = Cantidad.Replace(".", "")
                Cantidad = Cantidad.Replace(",", ".")

                ' The destination Tag may be Nothing when no destination was entered. The end
                ' date's text is the date passed here, and the branch Tag goes in again as the
                ' last argument.
                CodTransferencia = SentTransferencias.Insertar(CodDepDestino, Me.TextBox2.Tag, CodComprobante, NumeroFactura, _
                Me.Fecha2.FechaCadena, codMoneda, cotizacion1, cotizacion2, EmpCodigo, UsuCodigo, detTransferencias, IpMaquina, dtTarjeta, DtDsn, DtSimcard, NumeroSugerido, Cantidad, False, Observacion, Me.TextBox1.Tag)

                If CodTransferencia = 0 Then
                    Mensaje("El registro no se ha generado, vuelva a intentarlo", Nothing)
                    Exit Sub
                End If

                Me.SentTransferencias.ActualizarCodigo(Me.TextBox1.Tag, condicion, CodTransferencia, CodSucVenta, EmpCodigo)

                ' Counts only records whose insert returned a nonzero code.
                Me.Cont = Me.Cont + 1


            Loop
            rs.Close()

        Catch ex As Exception
            ' The original exception is replaced by a new one that carries only its message.
            ' Finally still runs and shows the count message before the exception leaves the
            ' method.
            Throw New Exception(Err.Description)
        Finally
            ' The reader is closed here again so that it is also closed after an exception or the
            ' early Exit Sub.
            If Me.Cont = 0 Then
                Mensaje("No se han generado las transferencias", Nothing)
                Me.Label7.Text = ""
            Else
                Mensaje("Fueron Cargadas " & Me.Cont & " Transferencias", Nothing)
                Me.Label7.Text = "Cantidad de Transferencias generadas : " & Me.Cont & ". El Depósito de Origen es el 1308 - Billetera Unica  "
            End If
            If Not rs Is Nothing Then rs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the transfer number in Label7 and repaints it at once, so the text appears even while
    ''' the UI thread is busy.
    ''' </summary>
    Public Sub Impfactura(ByVal nomImpresora As String, ByVal codTrasnferencia As Long, ByVal numTransferencia As String)

        Me.Label7.Text = "Cargando Transferencia Nº " & numTransferencia & " "


        Me.Label7.Refresh()

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Columns are added in the order Lin, CODPRODUCTO, COSTOULTIMO, COSTOPROMEDIO, CANTIDAD. This
    ''' file fills them by name, so the order matters only to code that reads them by position.
    ''' Costs and quantity are stored as text.
    ''' </summary>
    Private Sub MakeTable()

        detTransferencias = New Data.DataTable("detTransferencias")

        Dim COLUMN0 As New DataColumn("Lin", GetType(System.Int64))
        Dim COLUMN1 As New DataColumn("CODPRODUCTO", GetType(System.Int64))
        Dim COLUMN2 As New DataColumn("COSTOPROMEDIO", GetType(System.String))
        Dim COLUMN4 As New DataColumn("COSTOULTIMO", GetType(System.String))
        Dim COLUMN3 As New DataColumn("CANTIDAD", GetType(System.String))

        detTransferencias.Columns.Add(COLUMN0)
        detTransferencias.Columns.Add(COLUMN1)
        detTransferencias.Columns.Add(COLUMN4)
        detTransferencias.Columns.Add(COLUMN2)
        detTransferencias.Columns.Add(COLUMN3)

    End Sub

    ''' <summary>
    ''' Uses the same checks as Generar but not ArmarCondicion; RecuperarGiros receives the raw
    ''' dates and Tags instead.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        If Validaciones() Then RecuperarTransferencias()
    End Sub

    ''' <summary>
    ''' For each transfer from RecuperarGiros, builds a one-row detail table and calls Eliminar with
    ''' the transfer's code, number and computed total. A success or failure message is shown for
    ''' each record.
    ''' </summary>
    Private Sub RecuperarTransferencias()

        Dim rs As SqlDataReader
        Dim CodTransferencia As Long
        Dim CodSucVenta As Long

        Dim CostoPromedio As String
        Dim CostoUltimo As String
        Dim Cantidad As String
        Dim Total As String
        Dim NumTransferencia As String

        Me.Cont = 0
        If Me.TextBox2.Text.Trim.Length = 0 Then Me.TextBox2.Tag = Nothing

        rs = SentTransferencias.RecuperarGiros(Me.TextBox1.Tag, Me.TextBox2.Tag, Me.Fecha1.FechaCadena, Me.Fecha2.FechaCadena, Me.TextBox4.Tag)

        Try
            Do While rs.Read

                CodTransferencia = rs("CODTRANSFERENCIAS")
                CostoPromedio = rs("COSTOPROMEDIO")
                CostoUltimo = rs("COSTOULTIMO")
                Cantidad = rs("CANTIDAD")
                NumTransferencia = rs("NUMTRANSFERENCIA")
                CodSucVenta = rs("CODSUCURSAL")

                ' Computed from the text as read, before Cantidad's separators are changed below.
                ' "1500" times "3" gives 4500, stored as the string "4500".
                Total = CostoUltimo * Cantidad
                MakeTable()

                Dim nRow As Int32
                nRow = detTransferencias.Rows.Count + 1

                Dim NewRow As DataRow
                NewRow = detTransferencias.NewRow
                NewRow.Item("Lin") = nRow
                detTransferencias.Rows.Add(NewRow)

                ' The detail row carries the fixed product code 999 rather than a value from the
                ' record.
                detTransferencias.Rows(nRow - 1).Item("CODPRODUCTO") = 999
                detTransferencias.Rows(nRow - 1).Item("COSTOPROMEDIO") = CostoPromedio
                detTransferencias.Rows(nRow - 1).Item("COSTOULTIMO") = CostoUltimo
                detTransferencias.Rows(nRow - 1).Item("CANTIDAD") = Cantidad


                Cantidad = Cantidad.Replace(".", "")
                Cantidad = Cantidad.Replace(",", ".")

                ' The two empty strings and the 0 are fixed arguments. The comprobante key and the
                ' start date's text come from the form.
                If SentTransferencias.Eliminar(CodTransferencia, detTransferencias, _
                CodSucVenta, Me.TextBox2.Tag, UsuCodigo, EmpCodigo, "", "", Me.TextBox4.Tag, 0, _
                Me.Fecha1.FechaCadena, NumTransferencia, Total) Then

                    Mensaje("Registros eliminados correctamente", Nothing)
                    Limpiar()
                Else
                    Mensaje("Las transferencias no se han eliminado", Nothing)

                End If


                ' Counts every record read, whether or not Eliminar succeeded.
                Me.Cont = Me.Cont + 1
            Loop
            rs.Close()

        Catch ex As Exception
            Throw New Exception(Err.Description)
        Finally
            ' Runs after an exception too, so the count message always appears. The reader is
            ' closed a second time for the same reason as in GenerarComprobante.
            If Me.Cont = 0 Then
                Mensaje("No se han eliminado las transferencias", Nothing)
                Me.Label7.Text = ""
            Else
                Mensaje("Fueron Recuperadas " & Me.Cont & " Transferencias", Nothing)
                Me.Label7.Text = "Cantidad de Transferencias eliminadas : " & Me.Cont & " "
            End If
            If Not rs Is Nothing Then rs.Close()

        End Try

    End Sub


    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
