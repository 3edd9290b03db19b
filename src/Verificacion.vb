' A form that runs a stock verification for the current company, optionally limited to one branch.
' On load, the branch number and description are looked up from SucCodigo and EmpCodigo. The user
' can type a branch number or press * to pick one in MdBuscador. cmdVerificar asks for
' confirmation, then Verificar builds a branch filter and passes it with EmpCodigo to
' sentVerificacion.VerificacionGeneral. The numeric result is shown as a popup through Mensaje,
' and the background is painted as a gradient between the two colour pickers.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Public Class Verificacion

    Private sentFuncion As New Funcion.Funcion
    Private sentVerificacion As New sentVerificacion.Verificacion

    ''' <summary>
    ''' Receives the key from the branch search. It is a String but is compared with 0 below, which
    ''' relies on Option Strict Off conversion.
    ''' </summary>
    Private campo_clave_tablas As String 'Capturo el campo clave de la tabla en el buscador

    Dim DesdeDiario As Long
    Dim HastaDiario As Long
    Dim Color1 As String
    Dim Color2 As String
    Dim Cont As Long = 0

    ''' <summary>
    ''' MakeTable replaces this table with a new one named detActualizaStock, so the table name
    ''' depends on whether MakeTable has run.
    ''' </summary>
    Private detActualizaStock As New DataTable("PRODUCTOSUCURSAL")

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each verification outcome reaches the user here: the popup shows itself, fades at speed 25
    ''' and hides on its own.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_a_desplegar As String)
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_a_desplegar
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupGosth = True
        WinPopup1.WinPopupAutoHide = True
    End Sub
    ''' <summary>
    ''' Painting reads the pickers directly rather than Color1 and Color2, so repainting before
    ''' storing the names does not affect the gradient.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Drawing errors are swallowed, and the Finally disposes the brush only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush

        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Walks only the direct children of elControl, not nested ones. It attaches Salir to every
    ''' child's KeyPress and sets font and colour by type name. Each size is the Principal size plus
    ''' 0.25 points, e.g. a TAMANO1 of 8 gives 8.25. CByte requires each colour component to be
    ''' within 0-255.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim eControl As System.Windows.Forms.Control
        Dim sentFuncion As New Funcion.Funcion
        Dim Tamano01 As Single
        Dim Tamano02 As Single
        Dim Tamano03 As Single
        Dim Tamano04 As Single
        Tamano01 = Principal.TAMANO1 + 0.25
        Tamano02 = Principal.TAMANO2 + 0.25
        Tamano03 = Principal.TAMANO3 + 0.25
        Tamano04 = Principal.TAMANO4 + 0.25
        For Each eControl In elControl.Controls
            AddHandler eControl.KeyPress, AddressOf Salir
            ' Matching is on the exact type name, so a derived control with any other name is not
            ' restyled.
            If eControl.GetType.Name = "TextBox" Or eControl.GetType.Name = "RadioButton" Or eControl.GetType.Name = "TxtConta" Or eControl.GetType.Name = "ComboBox" Or eControl.GetType.Name = "TxtMoneda" Then
                eControl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamano01, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                eControl.ForeColor = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR1)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR1)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR1)))

            End If
            If eControl.GetType.Name = "Label" Or eControl.GetType.Name = "GroupBox" Then
                eControl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamano02, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                eControl.ForeColor = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR2)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR2)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR2)))
            End If
            If eControl.GetType.Name = "CheckBox" Then
                eControl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamano01, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                eControl.ForeColor = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR4)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR4)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR4)))
            End If
            ' Buttons use the third size and colour. CheckBoxes above reuse the first size with
            ' the fourth colour.
            If eControl.GetType.Name = "Button" Then
                eControl.Font = New System.Drawing.Font("Microsoft Sans Serif", Tamano03, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                eControl.ForeColor = System.Drawing.Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR3)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR3)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR3)))
            End If

        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 27 is Escape, so Escape in any wired child closes the form.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Builds day, month and four-digit year separated by slashes, with day and month zero-padded
    ''' to two digits.
    ''' </summary>
    Private Function funFecha() As String
        Dim dtmFec As String

        dtmFec = Format(Now, "dd")
        dtmFec = dtmFec & "/" & Format(Now, "MM")
        dtmFec = dtmFec & "/" & Format(Now, "yyyy")

        funFecha = dtmFec
    End Function
    Private Sub Limpiar()
        TextBox2.Text = ""
        Label1.Text = "SOLO REALICE ESTE PROCESO CON AUTORIZACION DEL ADMINISTRADOR"
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Clears the fields, then fills the number into Text, the code into Tag and the description
    ''' into Label5 for the session branch.
    ''' </summary>
    Private Sub Verificacion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()
        TextBox2.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2.Tag = SucCodigo
        Label5.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        cmdSalir.Focus()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub
    Private Sub cmdSalir_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmdSalir.ForeColor = System.Drawing.Color.Black
    End Sub
    Private Sub cmdSalir_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        cmdSalir.ForeColor = System.Drawing.Color.LightSeaGreen
    End Sub
    ''' <summary>
    ''' An empty or blank box gives a condition of a single space, so no branch filter is passed.
    ''' Otherwise the trimmed number goes into an IN clause, with each single quote doubled so the
    ''' input cannot end the SQL string literal.
    ''' </summary>
    Public Sub Verificar()
        Dim condicionSucursal As String
        Dim Result As Long
        If TextBox2.Text.Trim = "" Then
            condicionSucursal = " "
        Else
            condicionSucursal = "WHERE NUMSUCURSAL IN " & "('" & TextBox2.Text.Trim.Replace("'", "''") & " ')"

        End If

        Result = sentVerificacion.VerificacionGeneral(EmpCodigo, condicionSucursal)
        ' Only 0, 1 and 2 produce a message; any other result shows nothing.
        Select Case Result
            Case 0
                Mensaje("La verificación se ha realizado correctamente")
            Case 1
                Mensaje("La verificación no se ha realizado, vuelva a intentarlo")
            Case 2
                Mensaje("No existen registros de disponibles para la verificación")

        End Select

    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub cmdVerificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerificar.Click
        ' Verificar runs only after the user answers Yes.
        If MsgBox("¿Desea Procesar los movimientos de stock?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Verificación de Stock") = MsgBoxResult.Yes Then
            Verificar()
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter (13) moves focus to the verify button.
        If KeyAscii = 13 Then
            cmdVerificar.Focus()
        End If
        ' The * key (42) opens the branch search, and setting Handled afterwards keeps the
        ' asterisk out of the box.
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursales", "", "", "", "", "", "", "", "", "", "", "", "")
            campo_clave_tablas = MdBuscador.Campo_clave_tablas
            ' A key of 0 leaves number, tag and description as they were.
            If Not campo_clave_tablas = 0 Then
                TextBox2.Tag = campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label5.Text = MdBuscador.Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        ' A character whose code is 0 is also discarded.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Looks up the typed branch number again when focus leaves, so Label5 follows manual edits
        ' as well as search picks.
        funcion.descripcion_rango(TextBox2, Label5, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
    End Sub
    ''' <summary>
    ''' Builds an empty detail table schema. Columns are added in a different order from their
    ''' creation: CODPRODUCTO comes before CODSUCURSAL, so index 1 is the product. The stock and
    ''' quantity columns are typed as String.
    ''' </summary>
    Private Sub MakeTable()
        Dim Lin As DataColumn
        Dim Sucursal As DataColumn
        Dim Producto As DataColumn
        Dim CodigoBarra As DataColumn
        Dim StockInicial As DataColumn
        Dim Cantidad As DataColumn
        Dim UltimoInventario As DataColumn

        detActualizaStock = New DataTable("detActualizaStock")

        ' CREO COLUMNAS
        Lin = New DataColumn("Lin", GetType(Long))
        Sucursal = New DataColumn("CODSUCURSAL", GetType(Long))
        Producto = New DataColumn("CODPRODUCTO", GetType(Long))
        CodigoBarra = New DataColumn("CODIGOBARRA", GetType(String))
        StockInicial = New DataColumn("STOCKINICIAL", GetType(String))
        Cantidad = New DataColumn("CANTIDAD", GetType(String))
        UltimoInventario = New DataColumn("ULTIMOINVENTARIO", GetType(String))


        'AGREGO LAS COLUMNAS A LA TALBA
        detActualizaStock.Columns.Add(Lin)
        detActualizaStock.Columns.Add(Producto)
        detActualizaStock.Columns.Add(Sucursal)
        detActualizaStock.Columns.Add(CodigoBarra)
        detActualizaStock.Columns.Add(StockInicial)
        detActualizaStock.Columns.Add(Cantidad)
        detActualizaStock.Columns.Add(UltimoInventario)

    End Sub


End Class
