' Edits the accounting detail of a purchase: the user splits exempt and taxed amounts into DEBE
' (movement 0) and HABER (movement 1) lines, each carrying a ledger account, branch, expense type
' and cost center, held in dtDetalle and shown in dgDetalle. The public fields read during Load
' (canDecimales, DtDatos, modificar, codProveedor, Codigo and the four Total* targets) have to be
' set before the form is shown. Lines are added or edited through MakeDataset and deleted through
' EliminarLinea, and both call Totales, so the read-only boxes TxtMoneda3 to TxtMoneda6 show each
' target minus the sum of that side's lines. AgregarDetalle caps new amounts at those differences,
' and cmdAceptar returns OK only once none of them is above zero. Gradient colors are read from
' and written back to OndaNet.xml beside the executable.
Partial Public Class ComprasTipoGasto

    ''' <summary>
    ''' InitializeComponent has to run first because Texto and Limpiar write to the designer
    ''' controls. Texto also attaches the Escape handler, so the form can be closed by keyboard from
    ''' construction on.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Texto()
        Limpiar()
    End Sub

    Private sentFacturaPagar As New SentFacturaAPagar.FacturaAPagar
    ''' <summary>
    ''' When 1, the form is editable: a grid click loads that line into the editors, and Load
    ''' pre-posts a HABER and a DEBE line if no detail came in. When 0, focus is parked on
    ''' cmdAceptar and grid clicks do nothing else.
    ''' </summary>
    Public modificar As Integer
    ''' <summary>
    ''' Copied into all six money boxes at the start of Load, before any amount is formatted into
    ''' them.
    ''' </summary>
    Public canDecimales As Integer
    Public Moneda As Long
    Public TotalImporte As Decimal
    ''' <summary>
    ''' MakeTableDetalle replaces this instance with a table named "dtDetalle", and the grid style
    ''' in MakeStyle maps by that name, so the "DETALLE" name given here never reaches the grid.
    ''' </summary>
    Public dtDetalle As New DataTable("DETALLE")
    ''' <summary>
    ''' Stored as CODCOMPRA on every line added through AgregarDetalle.
    ''' </summary>
    Public Codigo As Long
    Public Origen As Long
    ''' <summary>
    ''' Existing lines to load at startup; CargarDetalle disposes this table in its Finally block
    ''' once the rows are copied.
    ''' </summary>
    Public DtDatos As New DataTable("DETALLE")
    ''' <summary>
    ''' The four Total* fields are the targets per side and kind; Totales shows each one minus the
    ''' sum of the matching lines, e.g. TotalGravadaDebe 1000 with DEBE lines of 600 and 300 leaves
    ''' 100 in TxtMoneda4.
    ''' </summary>
    Public TotalExentaDebe As Decimal
    Public TotalGravadaDebe As Decimal
    Public TotalExentaHaber As Decimal
    Public TotalGravadaHaber As Decimal
    ''' <summary>
    ''' Shared counter: MakeDataset uses it for the new LIN value and AgregarDetalle uses it as its
    ''' duplicate-scan index, so the two overwrite each other's value.
    ''' </summary>
    Private i As Integer
    Private Linea As Integer
    Private EstadoDetalle As Integer
    Private newRow1 As DataRow
    Private sentFuncion As New Funcion.Funcion
    Public codProveedor As Long

#Region "Codigo para pintar"
    ''' <summary>
    ''' Names of the gradient colors as last changed; ComprasTipoGasto_Closing writes them back to
    ''' the configuration file.
    ''' </summary>
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Repaints with the new gradient and records both color names for saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Fills the client area with a diagonal gradient between the two chosen colors.
    ''' LinearGradientBrush throws on a zero-size rectangle (for instance while minimized), and the
    ''' empty Catch keeps painting from failing; the brush is disposed in Finally whether or not the
    ''' fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Drawing2D.LinearGradientBrush

        Try
            brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(brush, Me.ClientRectangle)


        Catch

        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is stretched across the client rectangle, so a size change needs a full
    ''' repaint.
    ''' </summary>
    Private Sub ComprasTipoGasto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads OndaNet.xml from the folder of the executing assembly and, among the "add" entries
    ''' under configuration/Usuario, applies those whose key is the form name plus "Color1" or
    ''' "Color2", e.g. "ComprasTipoGastoColor1" for a form named ComprasTipoGasto. Values are turned
    ''' into colors by ColorGuardado. XmlDocument.Load throws if the file is absent, and that
    ''' exception is not caught here.
    ''' </summary>
    Private Sub Configuraciones()
        Dim execAssembly As System.Reflection.Assembly
        Dim Ruta As String
        Dim FI As System.IO.FileInfo
        Dim Dir As String
        Dim Parent As String
        Dim Root As String
        execAssembly = System.Reflection.Assembly.GetExecutingAssembly
        Ruta = execAssembly.Location
        Root = Ruta
        Dir = System.IO.Path.GetDirectoryName(Ruta)
        Parent = Dir
        FI = New System.IO.FileInfo(Parent & "\OndaNet.xml")
        Dim xml As New Xml.XmlDocument
        xml.Load(FI.FullName)
        Dim nodo As Xml.XmlNode
        ' Iterates the child nodes of Usuario; only nodes named "add" carry key/value attributes,
        ' so other nodes are skipped.
        For Each nodo In xml.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = ColorGuardado(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next nodo
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: same file and same keys, but it writes Color1 and Color2 into the
    ''' matching value attributes and saves the document. Only keys that already exist are updated;
    ''' no new entry is created for a form that has none.
    ''' </summary>
    Private Sub ComprasTipoGasto_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim execAssembly As System.Reflection.Assembly
        Dim Ruta As String
        Dim FI As System.IO.FileInfo
        Dim Dir As String
        Dim Parent As String
        Dim Root As String
        execAssembly = System.Reflection.Assembly.GetExecutingAssembly
        Ruta = execAssembly.Location
        Root = Ruta
        Dir = System.IO.Path.GetDirectoryName(Ruta)
        Parent = Dir
        FI = New System.IO.FileInfo(Parent & "\OndaNet.xml")
        Dim xml As New Xml.XmlDocument
        xml.Load(FI.FullName)
        Dim nodo As Xml.XmlNode
        For Each nodo In xml.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next nodo
        ' Saving rewrites the whole file in place, including the entries of other forms that were
        ' just read and left unchanged.
        xml.Save(FI.FullName)
    End Sub
#End Region

#Region "Teclas de funcion"
    ''' <summary>
    ''' Closes the form when the typed character is Escape (27); Texto attaches this handler to the
    ''' form's own KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Blanks the editors and the four difference boxes and clears the account code kept in
    ''' TxtConta1.Tag; Load later refills the differences through CargarDetalle.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TxtConta1.Tag = 0
        TextBox17.Text = ""
        Label12.Text = ""
        TxtConta1.Reset = True
        Label2.Text = ""
        Label2.Tag = 0
        Label6.Text = ""
        Label15.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        EstadoDetalle = 0
        Linea = 0
    End Sub

    ''' <summary>
    ''' Sets the captions and marks the four difference boxes bold and read-only, since their values
    ''' come only from Totales and CargarLineaDetalle.
    ''' </summary>
    Private Sub Texto()
        Label7.Text = "Cuenta Contable*"
        Label3.Text = "Exenta"
        Label4.Text = "Gravada"
        Label5.Text = "Movimiento"
        Label1.Text = "Gasto*"
        Label9.Text = "Exenta"
        Label8.Text = "Gravada"
        Label11.Text = "Exenta"
        Label10.Text = "Gravada + Iva"
        Label14.Text = "Centro de Costo*"
        LinkLabel1.Text = "Agregar"
        LinkLabel2.Text = "Eliminar"
        cmdAceptar.Text = "&Aceptar"
        Tool1.SetToolTip(cmdAceptar, "Acepta un registro")
        Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
        TxtMoneda3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
        Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
        TxtMoneda4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
        Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
        TxtMoneda5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
        Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
        TxtMoneda6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
        TxtMoneda3.ReadOnly = True
        TxtMoneda4.ReadOnly = True
        TxtMoneda5.ReadOnly = True
        TxtMoneda6.ReadOnly = True

        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Order matters: decimals are set before any amount is written, the table must exist before
    ''' CargarDetalle fills it, and CargarComboBox puts the movement on DEBE (Tag 0) before the
    ''' pre-posting below decides between sides.
    ''' </summary>
    Private Sub ComprasTipoGasto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Configuraciones()
        TxtMoneda1.TxtMonedaDecimales = canDecimales
        TxtMoneda2.TxtMonedaDecimales = canDecimales
        TxtMoneda3.TxtMonedaDecimales = canDecimales
        TxtMoneda4.TxtMonedaDecimales = canDecimales
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        ' Clears the table created by the field initializer; MakeTableDetalle then replaces it
        ' with the schema the grid expects.
        dtDetalle.Rows.Clear()
        MakeTableDetalle()
        CargarComboBox()
        CargarDetalle(DtDatos)
        If dtDetalle.Rows.Count = 0 Then
            If modificar = 1 Then
                ComboBox1.Focus()
            Else
                cmdAceptar.Focus()
            End If
        Else
            cmdAceptar.Focus()
        End If
        ' Runs only when branch, cost center and expense type all hold text, i.e. they were filled
        ' after construction; the validation handlers turn those numbers into codes in each Tag
        ' and descriptions in the labels.
        If Not TextBox17.Text = "" And Not TextBox2.Text = "" And Not TextBox1.Text = "" Then
            TextBox17_Validated(Nothing, Nothing)
            TextBox2_Validated(Nothing, Nothing)
            TextBox1_Validated(Nothing, Nothing)
        End If


        ' With no detail yet in edit mode, two lines are posted automatically. The three inputs
        ' are saved first because AgregarDetalle ends in AgregarNuevoDetalle, which blanks them,
        ' and they are needed again for the DEBE line.
        If dtDetalle.Rows.Count = 0 And modificar = 1 Then
            Dim tipoGasto, sucursal, numCentro As String
            tipoGasto = TextBox1.Text.Trim
            sucursal = TextBox2.Text.Trim
            numCentro = TextBox17.Text.Trim

            'Agregar detalle para precarga de factura proveedor - dejar marcada la sucursal y centro de costo
            'Agregar la cuenta contable de la Tabla PROVEEDOR PARA EL DETALLE AL HABER
            ComboBox1.Tag = 1 'Haber
            ' HABER line on the supplier's account. Its amounts are the HABER differences that
            ' Totales left in TxtMoneda5/6, which with no lines equal the targets; e.g.
            ' TotalExentaHaber 200 and TotalGravadaHaber 1100 produce a 200/1100 line and both
            ' differences fall to 0.
            ComboBox1.Text = "HABER"
            ' The supplier's account code is read from PROVEEDOR, and its number and description
            ' from PLANCUENTAS; SetText shows the number in the masked account box.
            TxtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PROVEEDOR", "CODPROVEEDOR", codProveedor, EmpCodigo)
            TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
            Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
            TxtConta1.SetText(TxtConta1.Text)
            TxtMoneda1.Text = TxtMoneda5.Text
            TxtMoneda2.Text = TxtMoneda6.Text
            AgregarDetalle()

            ' Restores the saved inputs and re-validates each one so the Tags hold codes again
            ' before the DEBE line is built.
            TextBox1.Text = tipoGasto
            TextBox1_Validated(Nothing, Nothing)
            TextBox2.Text = sucursal
            TextBox2_Validated(Nothing, Nothing)
            TextBox17.Text = numCentro
            TextBox17_Validated(Nothing, Nothing)

            'Agregar la cuenta contable del Tipo de Gasto AL DEBE
            TxtMoneda5.Text = TotalExentaDebe
            TxtMoneda5.TextoSQL(TxtMoneda5.Text)
            TxtMoneda6.Text = TotalGravadaDebe
            TxtMoneda6.TextoSQL(TxtMoneda6.Text)
            ComboBox1.Tag = 0 'Debe
            ComboBox1.Text = "DEBE"
            ' DEBE line on the account linked to the expense type, replacing the account that
            ' TextBox1_Validated has just set.
            TxtConta1.Tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "TIPOGASTODET", "CODTIPOGASTODET", TextBox1.Tag, EmpCodigo)
            TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
            Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
            TxtConta1.SetText(TxtConta1.Text)
            TxtMoneda1.Text = TxtMoneda5.Text
            TxtMoneda2.Text = TxtMoneda6.Text
            AgregarDetalle()

        End If
    End Sub

    ''' <summary>
    ''' Characters not in StringCadena are swallowed. Enter goes to the branch for DEBE, or straight
    ''' to the account for HABER, since AgregarDetalle does not require branch or expense type on
    ''' HABER lines.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            If ComboBox1.Text = "DEBE" Then
                TextBox17.Focus()
            Else
                TxtConta1.Focus()
            End If
        End If
        If tecla = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Enter moves to the account when an expense type is typed, otherwise to cmdAceptar. An
    ''' asterisk (42) opens the expense-type search and is swallowed instead of typed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            If Not TextBox1.Text.Trim = "" Then
                TxtConta1.Focus()
            Else
                cmdAceptar.Focus()
            End If
        End If
        If tecla = 42 Then
            Buscar_Tabla("TIPOGASTODET", "DESTIPOGASTODET", "CODTIPOGASTODET", "NUMTIPOGASTODET", "Buscar Tipo de Gasto", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A nonzero key means a row was picked; the account linked to that expense type is
            ' loaded too, with ISNULL turning a missing link into 0.
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
                TxtConta1.Tag = sentFuncion.Validar_Tabla("ISNULL(CODPLANCUENTA, 0)", "TIPOGASTODET", "CODTIPOGASTODET", Val(TextBox1.Tag), EmpCodigo)
                TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
                Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
                TxtConta1.SetText(TxtConta1.Text)
                ' A description of "0" comes from looking up account 0, i.e. an expense type with
                ' no linked account, and is shown as blank.
                If Label6.Text.Trim = "0" Then
                    Label6.Text = ""
                End If
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Because of the ElseIf, Enter moves to the exempt amount and is then checked again below; an
    ''' asterisk opens a search limited by the "ASENTABLE = 1 AND CODEMPRESA =" condition to
    ''' postable accounts.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        ElseIf tecla = 13 Then
            TxtMoneda1.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("PLANCUENTAS", "DESPLANCUENTA", "CODPLANCUENTA", "NUMPLANCUENTA", "Buscar Cuenta", "ASENTABLE = 1 AND CODEMPRESA =", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then

                TxtConta1.Tag = Campo_clave_tablas
                TxtConta1.SetText(Campo_numero_tablas)
                Label6.Text = Campo_descripcion_tablas


            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter chain: exempt amount, then taxed amount, then the Agregar link, whose Enter handler
    ''' adds the line.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        ElseIf tecla = 13 Then
            TxtMoneda2.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Landing on LinkLabel1 fires LinkLabel1_Enter, so pressing Enter here submits the line
    ''' through AgregarDetalle.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        ElseIf tecla = 13 Then
            LinkLabel1.Focus()
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Arrow keys walk a fixed cycle: ComboBox1, TextBox17, TextBox2, TextBox1, TxtConta1,
    ''' TxtMoneda1, TxtMoneda2 and back to ComboBox1; each KeyDown handler below covers one step up
    ''' and one step down.
    ''' </summary>
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtConta1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                ComboBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox17.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtConta1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' "0" in Cuenta stands for an empty account and clears the code. Otherwise the number is
    ''' looked up with "and asentable = 1" appended after the company code, so only postable
    ''' accounts resolve; an unknown number shows a message, blanks the box and returns focus to it.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        If Not TxtConta1.Cuenta = "0" Then
            Dim CodCuenta As Long
            CodCuenta = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo & "  and asentable = 1")
            If CodCuenta <> 0 Then
                TxtConta1.Tag = CodCuenta
                Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", CodCuenta, EmpCodigo)
            Else
                Mensaje("La cuenta contable no existe, ingrese otra", Nothing)
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            End If
        Else
            TxtConta1.Tag = 0
        End If
    End Sub

    ''' <summary>
    ''' An empty amount becomes 0, because AgregarDetalle converts both boxes with CDec, which
    ''' throws on an empty string.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TxtMoneda1.Text = "" Then TxtMoneda1.TextoSQL("0")
    End Sub
    Private Sub TxtMoneda2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.Validated
        If TxtMoneda2.Text = "" Then TxtMoneda2.TextoSQL("0")
    End Sub

    ''' <summary>
    ''' Checks the expense-type number and fills TextBox1.Tag and Label2; then it always reloads the
    ''' account from that expense type, overwriting an account typed earlier.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptar, TextBox1, Label2, "CODTIPOGASTODET", "TIPOGASTODET", "DESTIPOGASTODET", "NUMTIPOGASTODET", EmpCodigo), WinPopup1)
        TxtConta1.Tag = sentFuncion.Validar_Tabla("ISNULL(CODPLANCUENTA, 0)", "TIPOGASTODET", "CODTIPOGASTODET", Val(TextBox1.Tag), EmpCodigo)
        TxtConta1.Text = sentFuncion.Descripcion_Tabla("NUMPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
        Label6.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", TxtConta1.Tag, EmpCodigo)
        TxtConta1.SetText(TxtConta1.Text)
        If Label6.Text.Trim = "0" Then
            Label6.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Builds a new table whose name must match the MappingName in MakeStyle. Both amounts are
    ''' String columns holding the formatted text of the money boxes; Totales and CargarLineaDetalle
    ''' convert them back with CDec. The grid maps columns by name, so the order in which they are
    ''' added does not affect what it shows.
    ''' </summary>
    Private Sub MakeTableDetalle()
        dtDetalle = New DataTable("dtDetalle")
        dtDetalle.Clear()
        Dim textColumn1 As DataColumn = New DataColumn("LIN", GetType(Long))
        Dim textColumn2 As DataColumn = New DataColumn("CODCOMPRA", GetType(Long))
        Dim textColumn3 As DataColumn = New DataColumn("CODPLANCUENTA", GetType(Long))
        Dim textColumn4 As DataColumn = New DataColumn("NUMPLANCUENTA", GetType(String))
        Dim textColumn5 As DataColumn = New DataColumn("DESPLANCUENTA", GetType(String))
        Dim textColumn17 As DataColumn = New DataColumn("IMPORTEEXENTA", GetType(String))
        Dim textColumn7 As DataColumn = New DataColumn("IMPORTEGRAVADA", GetType(String))
        Dim textColumn8 As DataColumn = New DataColumn("MOVIMIENTO", GetType(Byte))
        Dim textColumn9 As DataColumn = New DataColumn("DESMOVIMIENTO", GetType(String))
        Dim textColumn10 As DataColumn = New DataColumn("CODTIPOGASTO", GetType(Long))
        Dim textColumn11 As DataColumn = New DataColumn("NUMTIPOGASTO", GetType(String))
        Dim textColumn12 As DataColumn = New DataColumn("DESTIPOGASTO", GetType(String))
        Dim textColumn13 As DataColumn = New DataColumn("CODCENTRO", GetType(Long))
        Dim textColumn14 As DataColumn = New DataColumn("NUMCENTRO", GetType(String))
        Dim textColumn15 As DataColumn = New DataColumn("DESCENTRO", GetType(String))
        Dim textColumn16 As DataColumn = New DataColumn("CODSUCURSAL", GetType(Long))
        Dim textColumn17a As DataColumn = New DataColumn("NUMSUCURSAL", GetType(String))

        dtDetalle.Columns.Add(textColumn1)
        dtDetalle.Columns.Add(textColumn2)
        dtDetalle.Columns.Add(textColumn3)
        dtDetalle.Columns.Add(textColumn4)
        dtDetalle.Columns.Add(textColumn5)
        dtDetalle.Columns.Add(textColumn17)
        dtDetalle.Columns.Add(textColumn7)
        dtDetalle.Columns.Add(textColumn8)
        dtDetalle.Columns.Add(textColumn9)
        dtDetalle.Columns.Add(textColumn10)
        dtDetalle.Columns.Add(textColumn11)
        dtDetalle.Columns.Add(textColumn12)
        dtDetalle.Columns.Add(textColumn13)
        dtDetalle.Columns.Add(textColumn14)
        dtDetalle.Columns.Add(textColumn15)
        dtDetalle.Columns.Add(textColumn16)
        dtDetalle.Columns.Add(textColumn17a)
    End Sub


    ''' <summary>
    ''' Chooses between update and insert from the grid: only a row that is both current and
    ''' selected is overwritten. MostrarDataGrid moves the current cell without selecting, so new
    ''' entries insert, while dgDetalle_MouseUp selects the clicked row so the next save overwrites
    ''' it.
    ''' </summary>
    Private Sub MakeDataset(ByVal CodCompra As Long, ByVal Codsucursal As Long, ByVal codPlanCuentas As Long, ByVal numPlanCuentas As String, ByVal desPlanCuentas As String, ByVal ImporteExenta As String, ByVal ImporteGravada As String, ByVal movimiento As Byte, ByVal desMovimiento As String, ByVal codTipoGasto As Long, ByVal numTipoGasto As String, ByVal numsucursal As String, ByVal desTipoGasto As String, ByVal codCentro As Long, ByVal numCentro As String, ByVal desCentro As String)
        Dim Estado As Integer
        If dgDetalle.CurrentRowIndex < 0 Then
            Estado = 0
        ElseIf Not dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) Then
            Estado = 0
        Else
            Estado = 1
        End If

        If Estado > 0 Then
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CODCOMPRA") = CodCompra
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CODPLANCUENTA") = codPlanCuentas
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("NUMPLANCUENTA") = numPlanCuentas
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("DESPLANCUENTA") = desPlanCuentas
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("IMPORTEEXENTA") = ImporteExenta
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("IMPORTEGRAVADA") = ImporteGravada
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("MOVIMIENTO") = movimiento
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("DESMOVIMIENTO") = desMovimiento
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CODTIPOGASTO") = codTipoGasto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("NUMTIPOGASTO") = numTipoGasto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("DESTIPOGASTO") = desTipoGasto
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CODSUCURSAL") = Codsucursal
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("NUMSUCURSAL") = numsucursal
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("DESCENTRO") = desCentro
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("CODCENTRO") = codCentro
            dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("NUMCENTRO") = numCentro

        Else
            ' LIN is the row count plus one, e.g. with two rows the new line gets LIN 3 and sits
            ' at index 2, which is why i - 1 addresses it.
            i = dtDetalle.Rows.Count + 1
            newRow1 = dtDetalle.NewRow
            newRow1("LIN") = i
            dtDetalle.Rows.Add(newRow1)
            dtDetalle.Rows(i - 1).Item("CODCOMPRA") = CodCompra
            dtDetalle.Rows(i - 1).Item("CODSUCURSAL") = Codsucursal
            dtDetalle.Rows(i - 1).Item("CODPLANCUENTA") = codPlanCuentas
            dtDetalle.Rows(i - 1).Item("NUMPLANCUENTA") = numPlanCuentas
            dtDetalle.Rows(i - 1).Item("DESPLANCUENTA") = desPlanCuentas
            dtDetalle.Rows(i - 1).Item("IMPORTEEXENTA") = ImporteExenta
            dtDetalle.Rows(i - 1).Item("IMPORTEGRAVADA") = ImporteGravada
            dtDetalle.Rows(i - 1).Item("MOVIMIENTO") = movimiento
            dtDetalle.Rows(i - 1).Item("DESMOVIMIENTO") = desMovimiento
            dtDetalle.Rows(i - 1).Item("CODTIPOGASTO") = codTipoGasto
            dtDetalle.Rows(i - 1).Item("NUMTIPOGASTO") = numTipoGasto
            dtDetalle.Rows(i - 1).Item("NUMSUCURSAL") = numsucursal
            dtDetalle.Rows(i - 1).Item("DESTIPOGASTO") = desTipoGasto
            dtDetalle.Rows(i - 1).Item("DESCENTRO") = desCentro
            dtDetalle.Rows(i - 1).Item("CODCENTRO") = codCentro
            dtDetalle.Rows(i - 1).Item("NUMCENTRO") = numCentro
        End If
        ' Order matters: the differences are recomputed from the changed table, the grid is
        ' rebound, and only then are the editors blanked for the next line.
        Totales()
        MostrarDataGrid()
        AgregarNuevoDetalle()
    End Sub

    ''' <summary>
    ''' Read-only, unsortable grid layout. It is bound by MappingName "dtDetalle", so it applies
    ''' only while the table keeps that name. Amounts are right-aligned, and the description columns
    ''' have empty headers so they read as part of the code column before them.
    ''' </summary>
    Private Sub MakeStyle()
        Dim ts As New DataGridTableStyle
        ts.MappingName = "dtDetalle"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False
        ts.ReadOnly = True

        Dim columna As DataGridTextBoxColumn

        columna = New DataGridTextBoxColumn
        columna.MappingName = "DESMOVIMIENTO"
        columna.HeaderText = "Mov."
        columna.Width = 70
        ts.GridColumnStyles.Add(columna)

        'Numero Sucursal column
        columna = New DataGridTextBoxColumn
        columna.MappingName = "NUMSUCURSAL"
        columna.HeaderText = "Sucursal"
        columna.Width = 55
        ts.GridColumnStyles.Add(columna)

        'Numero Tipo de Gasto column
        columna = New DataGridTextBoxColumn
        columna.MappingName = "NUMTIPOGASTO"
        columna.HeaderText = "Gasto"
        columna.Width = 50
        ts.GridColumnStyles.Add(columna)

        'Descripcion Tipo de Gasto column
        columna = New DataGridTextBoxColumn
        columna.MappingName = "DESTIPOGASTO"
        columna.HeaderText = ""
        columna.Width = 140
        ts.GridColumnStyles.Add(columna)

        'Numero Centro column
        columna = New DataGridTextBoxColumn
        columna.MappingName = "NUMCENTRO"
        columna.HeaderText = "Centro"
        columna.Width = 50
        ts.GridColumnStyles.Add(columna)

        'Descripcion Centro de Costo column
        columna = New DataGridTextBoxColumn
        columna.MappingName = "DESCENTRO"
        columna.HeaderText = ""
        columna.Width = 140
        ts.GridColumnStyles.Add(columna)

        'Numero Cuenta column
        columna = New DataGridTextBoxColumn
        columna.MappingName = "NUMPLANCUENTA"
        columna.HeaderText = "Cuenta"
        columna.Width = 85
        ts.GridColumnStyles.Add(columna)

        'Descripcion Cuenta column
        columna = New DataGridTextBoxColumn
        columna.MappingName = "DESPLANCUENTA"
        columna.HeaderText = ""
        columna.Width = 140
        ts.GridColumnStyles.Add(columna)

        'Importe Exenta column
        columna = New DataGridTextBoxColumn
        columna.MappingName = "IMPORTEEXENTA"
        columna.HeaderText = "Exenta "
        columna.Width = 90
        columna.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(columna)

        'Importe Gravada column
        columna = New DataGridTextBoxColumn
        columna.MappingName = "IMPORTEGRAVADA"
        columna.HeaderText = "Gravada "
        columna.Width = 90
        columna.Alignment = HorizontalAlignment.Right
        ts.GridColumnStyles.Add(columna)


        ts.SelectionBackColor = Color.PaleGreen
        ts.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts)
    End Sub


    ''' <summary>
    ''' The style is rebuilt on each call and the current cell is moved to the last row, without
    ''' selecting it. An empty table unbinds the grid and drops the style, so there is no row to
    ''' point at.
    ''' </summary>
    Private Sub MostrarDataGrid()
        If Not dtDetalle.Rows.Count = 0 Then
            MakeStyle()
            dgDetalle.DataSource = dtDetalle

            Dim pos As Integer
            pos = dtDetalle.Rows.Count - 1

            Dim position As New DataGridCell(pos, 0)
            dgDetalle.CurrentCell = position
            If modificar = 0 Then
                cmdAceptar.Focus()
            Else
                ComboBox1.Focus()
            End If
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If

    End Sub

    ''' <summary>
    ''' In edit mode the clicked row is selected and copied into the editors, which makes the next
    ''' AgregarDetalle update that row. A click that leaves no valid row makes the row access throw,
    ''' and the empty Catch ignores it; focus goes to the movement box either way.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If modificar = 0 Then
            cmdAceptar.Focus()
            Exit Sub
        End If
        Dim rowindex As Integer
        Try
            rowindex = dgDetalle.CurrentRowIndex
            dgDetalle.Select(rowindex)
            CargarLineaDetalle()
            ComboBox1.Focus()
        Catch ex As Exception

        Finally
            ComboBox1.Focus()
        End Try
    End Sub


    ''' <summary>
    ''' Branch and expense type are required only on DEBE lines (Tag 0); every line needs an
    ''' account. Amounts are capped at the remaining difference for their side: DEBE against
    ''' TxtMoneda3/4, HABER against TxtMoneda5/6.
    ''' </summary>
    Private Sub AgregarDetalle()
        If TextBox17.Text = "" And ComboBox1.Tag = 0 Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            TextBox17.Focus()
        ElseIf TextBox1.Text = "" And ComboBox1.Tag = 0 Then
            Mensaje("Ingrese un Tipo de Gasto", WinPopup1)
            TextBox1.Focus()
        ElseIf Val(TxtConta1.Tag) = 0 Then
            Mensaje("Ingrese una Cuenta", WinPopup1)
            TxtConta1.Focus()
        Else
            ' Example: TotalGravadaDebe 1000 with existing DEBE lines of 600 leaves 400 in
            ' TxtMoneda4, so a taxed amount of 500 is refused. When editing a selected line,
            ' CargarLineaDetalle has already added that line's own amounts back into the
            ' differences, so saving the same amount again passes.
            If Val(ComboBox1.Tag) = 0 Then
                If CDec(TxtMoneda1.Text) > CDec(TxtMoneda3.Text) Then
                    Mensaje("El importe Exento del Debe no puede ser mayor a la diferencia", WinPopup1)
                    TxtMoneda1.Focus()
                    Exit Sub
                End If
                If CDec(TxtMoneda2.Text) > CDec(TxtMoneda4.Text) Then
                    Mensaje("El importe Gravado del Debe no puede ser mayor a la diferencia", WinPopup1)
                    TxtMoneda2.Focus()
                    Exit Sub
                End If
            Else
                If CDec(TxtMoneda1.Text) > CDec(TxtMoneda5.Text) Then
                    Mensaje("El importe Exento del Haber no puede ser mayor a la diferencia", WinPopup1)
                    TxtMoneda1.Focus()
                    Exit Sub
                End If
                If CDec(TxtMoneda2.Text) > CDec(TxtMoneda6.Text) Then
                    Mensaje("El importe Gravado del Haber no puede ser mayor a la diferencia", WinPopup1)
                    TxtMoneda2.Focus()
                    Exit Sub
                End If
            End If
            ' A line with both amounts zero is rejected.
            If CDec(TxtMoneda1.Text) = 0 And CDec(TxtMoneda2.Text) = 0 Then
                Mensaje("Ingrese el importe Exento o Gravado", WinPopup1)
                TxtMoneda1.Focus()
                Exit Sub
            End If
            ' Rejects a line matching an existing one on account, expense type, branch and cost
            ' center, but skips the selected row being edited so it does not match itself. On a
            ' match, expense type, account and amounts are cleared while branch and cost center
            ' stay filled.
            For i = 0 To dtDetalle.Rows.Count - 1
                If dtDetalle.Rows(i).Item("CODPLANCUENTA") = TxtConta1.Tag And _
                    dtDetalle.Rows(i).Item("CODTIPOGASTO") = TextBox1.Tag And _
                        dtdetalle.rows(i).item("CODSUCURSAL") = Val(TextBox17.tag) and _
                        Not (dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) And i = dgDetalle.CurrentRowIndex) and _
                        dtDetalle.Rows(i).Item("CODCENTRO") = TextBox2.Tag Then 'TextBox2.Tag = CENTRO DE COSTO

                    Mensaje("La Sucursal, el Tipo de Gasto y la Cuenta  ya pertenece al detalle", WinPopup1)
                    TextBox1.Text = ""
                    TextBox1.Tag = 0
                    Label2.Text = ""
                    Label2.Tag = 0
                    TxtConta1.ResetText()
                    Label6.Text = ""
                    TxtMoneda1.Text = ""
                    TxtMoneda2.Text = ""
                    TextBox1.Focus()
                    Exit Sub
                End If
            Next
            ' MakeDataset takes its arguments by position: here the branch number goes in as
            ' numsucursal ahead of the expense description, and Codigo becomes CODCOMPRA.
            With Me
                MakeDataset(.Codigo, VAL(TextBox17.tag) ,Val(.TxtConta1.Tag), .TxtConta1.Text, .Label6.Text, .TxtMoneda1.Text, .TxtMoneda2.Text, .ComboBox1.Tag, .ComboBox1.Text, Val(.TextBox1.Tag), .TextBox1.Text, .TextBox17.text, .Label2.Text, val (TextBox2.Tag) , TextBox2.text , Label15.text )
            End With

        End If
    End Sub

    ''' <summary>
    ''' Blanks the line editors and puts the movement back on DEBE through CargarComboBox; the
    ''' difference boxes are left as Totales set them.
    ''' </summary>
    Private Sub AgregarNuevoDetalle()
        TxtConta1.Reset = True

        TxtConta1.Tag = 0
        Label6.Text = ""

        TextBox1.Text = ""
        TextBox1.Tag = 0

        TextBox17.Text = ""
        TextBox17.Tag = 0
        Label12.Text = ""

        Label2.Text = ""
        Label2.Tag = 0
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        CargarComboBox()
        Me.ComboBox1.Focus()
        TextBox2.Text = ""
        TextBox2.Tag = 0
        Label15.Text = ""

    End Sub


    ''' <summary>
    ''' Rebuilds the table and inserts each incoming row through MakeDataset. The amounts are first
    ''' written into TxtMoneda1/2 with TextoSQL and read back from their Text, so stored rows take
    ''' the same text form as typed entries. The local named val shadows the Val function inside
    ''' this method.
    ''' </summary>
    Private Sub CargarDetalle(ByVal dt As DataTable)
        Dim i As Integer
        Dim val As Decimal
        dtDetalle.Rows.Clear()
        MakeTableDetalle()
        Try
            For i = 0 To dt.Rows.Count - 1
                val = dt.Rows(i).Item("IMPORTEEXENTA")
                TxtMoneda1.TextoSQL(val)
                val = dt.Rows(i).Item("IMPORTEGRAVADA")
                TxtMoneda2.TextoSQL(val)
                MakeDataset(dt.Rows(i).Item("CODCOMPRA"),dt.Rows(i).Item("CODSUCURSAL"), dt.Rows(i).Item("CODPLANCUENTA"), _
                   dt.Rows(i).Item("NUMPLANCUENTA"), dt.Rows(i).Item("DESPLANCUENTA"), TxtMoneda1.Text, TxtMoneda2.Text, _
                     dt.Rows(i).Item("MOVIMIENTO"), dt.Rows(i).Item("DESMOVIMIENTO"), _
                     dt.Rows(i).Item("CODTIPOGASTO"), dt.Rows(i).Item("NUMTIPOGASTO"), dt.Rows(i).Item("NUMSUCURSAL"), dt.Rows(i).Item("DESTIPOGASTO"), dt.Rows(i).Item("CODCENTRO"), dt.Rows(i).Item("NUMCENTRO"), dt.Rows(i).Item("DESCENTRO"))
            Next
            ' MakeDataset runs Totales for each row, so it is called here only when there were no
            ' rows, to show the full targets as differences.
            If dt.Rows.Count = 0 Then
                Totales()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Only a selected row can be deleted. If there is no valid current row, the access throws and
    ''' the Catch shows the same prompt. After the delete the editors are cleared, the differences
    ''' recomputed and the grid rebound.
    ''' </summary>
    Private Sub EliminarLinea()
        Try
            If Not dgDetalle.IsSelected(dgDetalle.CurrentRowIndex) Then
                Mensaje("Seleccione un Detalle", WinPopup1)
            Else
                dtDetalle.Rows(dgDetalle.CurrentRowIndex).Delete()
                AgregarNuevoDetalle()
                Totales()
                MostrarDataGrid()
            End If
        Catch ex As Exception
            Mensaje("Seleccione un Detalle", WinPopup1)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the current row into the editors; CODCOMPRA is parked in Label7.Tag. The branch
    ''' description is fetched again by number, since the row does not store it.
    ''' </summary>
    Private Sub CargarLineaDetalle()
        Dim fila As Integer
        fila = dgDetalle.CurrentRowIndex
        Label7.Tag = dtDetalle.Rows(fila).Item("CODCOMPRA")
        TxtConta1.Tag = dtDetalle.Rows(fila).Item("CODPLANCUENTA")
        TxtConta1.Text = dtDetalle.Rows(fila).Item("NUMPLANCUENTA")
        Label6.Text = dtDetalle.Rows(fila).Item("DESPLANCUENTA")
        Dim CantVal As Decimal
        CantVal = dtDetalle.Rows(fila).Item("IMPORTEEXENTA")
        TxtMoneda1.TextoSQL(CantVal)
        CantVal = dtDetalle.Rows(fila).Item("IMPORTEGRAVADA")
        TxtMoneda2.TextoSQL(CantVal)
        ComboBox1.Tag = dtDetalle.Rows(fila).Item("MOVIMIENTO")
        ComboBox1.Text = dtDetalle.Rows(fila).Item("DESMOVIMIENTO")

        TextBox1.Tag = dtDetalle.Rows(fila).Item("CODTIPOGASTO")
        TextBox1.Text = dtDetalle.Rows(fila).Item("NUMTIPOGASTO")
        Label2.Text = dtDetalle.Rows(fila).Item("DESTIPOGASTO")

        TextBox2.Tag = dtDetalle.Rows(fila).Item("CODCENTRO")
        TextBox2.Text = dtDetalle.Rows(fila).Item("NUMCENTRO")
        Label15.Text = dtDetalle.Rows(fila).Item("DESCENTRO")

        TextBox17.Tag = dtDetalle.Rows(fila).Item("CODSUCURSAL")
        TextBox17.Text = dtDetalle.Rows(fila).Item("NUMSUCURSAL")
        Label12.Text = sentFuncion.Descripcion_Tabla("RTRIM(DESSUCURSAL)", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
        Dim CantAVariarExentaDebe As Decimal = 0
        Dim CantAVariarGravadaDebe As Decimal = 0
        Dim CantAVariarExentaHaber As Decimal = 0
        Dim CantAVariarGravadaHaber As Decimal = 0
        Dim CantT1Debe As Decimal = 0
        Dim CantT2Debe As Decimal = 0
        Dim CantT1Haber As Decimal = 0
        Dim CantT2Haber As Decimal = 0
        ' Recomputes the differences as Totales does, then adds back this line's own amounts on
        ' its side so the caps in AgregarDetalle allow it to be saved again. Example:
        ' TotalExentaDebe 500 with DEBE lines of 300 and 200 gives 0; selecting the 200 line shows
        ' 500 - 500 + 200 = 200 in TxtMoneda3.
        For i As Integer = 0 To dtDetalle.Rows.Count - 1
            If dtDetalle.Rows(i).Item("MOVIMIENTO") = 0 Then
                CantAVariarExentaDebe += CDec(dtDetalle.Rows(i).Item("IMPORTEEXENTA"))
                CantAVariarGravadaDebe += CDec(dtDetalle.Rows(i).Item("IMPORTEGRAVADA"))
            Else
                CantAVariarExentaHaber += CDec(dtDetalle.Rows(i).Item("IMPORTEEXENTA"))
                CantAVariarGravadaHaber += CDec(dtDetalle.Rows(i).Item("IMPORTEGRAVADA"))
            End If
        Next
        If ComboBox1.Tag = 0 Then
            CantT1Debe = TotalExentaDebe - CantAVariarExentaDebe + CDec(TxtMoneda1.Text)
            CantT2Debe = TotalGravadaDebe - CantAVariarGravadaDebe + CDec(TxtMoneda2.Text)
            CantT1Haber = TotalExentaHaber - CantAVariarExentaHaber
            CantT2Haber = TotalGravadaHaber - CantAVariarGravadaHaber
        Else
            CantT1Debe = TotalExentaDebe - CantAVariarExentaDebe
            CantT2Debe = TotalGravadaDebe - CantAVariarGravadaDebe
            CantT1Haber = TotalExentaHaber - CantAVariarExentaHaber + CDec(TxtMoneda1.Text)
            CantT2Haber = TotalGravadaHaber - CantAVariarGravadaHaber + CDec(TxtMoneda2.Text)
        End If
        TxtMoneda3.TextoSQL(CantT1Debe)
        TxtMoneda4.TextoSQL(CantT2Debe)
        TxtMoneda5.TextoSQL(CantT1Haber)
        TxtMoneda6.TextoSQL(CantT2Haber)

    End Sub
    Private Sub LinkLabel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        AgregarDetalle()
    End Sub

    Private Sub LinkLabel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel2.Click
        EliminarLinea()
    End Sub

    ''' <summary>
    ''' Reaching the link by focus, for example with Enter from the taxed amount, adds the line just
    ''' as a click does.
    ''' </summary>
    Private Sub LinkLabel1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinkLabel1.Enter
        AgregarDetalle()
    End Sub

    ''' <summary>
    ''' The dialog returns OK only when all four differences are at or below zero; any positive
    ''' remainder keeps the form open.
    ''' </summary>
    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        If CDec(TxtMoneda3.Text) > 0 Or CDec(TxtMoneda4.Text) > 0 Or CDec(TxtMoneda5.Text) > 0 Or CDec(TxtMoneda6.Text) > 0 Then
            Mensaje("Existen diferencias", WinPopup1)
            ComboBox1.Focus()
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' For each kind and side, the difference is the target minus the sum of that side's lines,
    ''' with MOVIMIENTO 0 counted as DEBE and anything else as HABER. Example: TotalExentaHaber 300
    ''' with HABER lines of 100 and 50 shows 150 in TxtMoneda5.
    ''' </summary>
    Private Sub Totales()
        Dim CantAVariarExentaDebe As Decimal = 0
        Dim CantAVariarGravadaDebe As Decimal = 0
        Dim CantAVariarExentaHaber As Decimal = 0
        Dim CantAVariarGravadaHaber As Decimal = 0
        Dim CantT1Debe As Decimal = 0
        Dim CantT2Debe As Decimal = 0
        Dim CantT1Haber As Decimal = 0
        Dim CantT2Haber As Decimal = 0
        For i As Integer = 0 To dtDetalle.Rows.Count - 1
            If dtDetalle.Rows(i).Item("MOVIMIENTO") = 0 Then
                CantAVariarExentaDebe += CDec(dtDetalle.Rows(i).Item("IMPORTEEXENTA"))
                CantAVariarGravadaDebe += CDec(dtDetalle.Rows(i).Item("IMPORTEGRAVADA"))
            Else
                CantAVariarExentaHaber += CDec(dtDetalle.Rows(i).Item("IMPORTEEXENTA"))
                CantAVariarGravadaHaber += CDec(dtDetalle.Rows(i).Item("IMPORTEGRAVADA"))
            End If
        Next
        CantT1Debe = TotalExentaDebe - CantAVariarExentaDebe
        CantT2Debe = TotalGravadaDebe - CantAVariarGravadaDebe
        CantT1Haber = TotalExentaHaber - CantAVariarExentaHaber
        CantT2Haber = TotalGravadaHaber - CantAVariarGravadaHaber
        TxtMoneda3.TextoSQL(CantT1Debe)
        TxtMoneda4.TextoSQL(CantT2Debe)
        TxtMoneda5.TextoSQL(CantT1Haber)
        TxtMoneda6.TextoSQL(CantT2Haber)
    End Sub

    ''' <summary>
    ''' Item order fixes the mapping used in the MOVIMIENTO column: DEBE is index 0 with Tag 0 and
    ''' HABER is Tag 1.
    ''' </summary>
    Private Sub CargarComboBox()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("DEBE")
        ComboBox1.Items.Add("HABER")
        ComboBox1.SelectedIndex = 0
        ComboBox1.Tag = 0
    End Sub


    ''' <summary>
    ''' Any text other than "DEBE" is treated as HABER, and switching to HABER clears the expense
    ''' type, which HABER lines do not require.
    ''' </summary>
    Private Sub ComboBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Validated
        If ComboBox1.Text = "DEBE" Then
            ComboBox1.Tag = 0
        Else
            ComboBox1.Tag = 1
            TextBox1.Tag = 0
            TextBox1.Text = ""
            Label2.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' An empty branch is skipped. Otherwise the number is resolved to a code in the Tag; 0 means
    ''' unknown, so a message is shown and focus returns to the box.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.Text.Length = 0 Then
            Exit Sub
        End If
        TextBox17.Tag = sentFuncion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
        If TextBox17.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!", WinPopup1)
            TextBox17.Focus()
        Else
            Label12.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text, EmpCodigo)
        End If

    End Sub

    ''' <summary>
    ''' This box has its own allowed-character set (letters including ñ and accented vowels, digits,
    ''' / &amp; # @, backspace, Enter, space and asterisk), which shadows the shared StringCadena.
    ''' Enter moves on to the cost center; an asterisk opens the branch search, and if nothing is
    ''' picked the branch is cleared.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim tecla As Short
        Dim StringCadena As Object
        tecla = Asc(e.KeyChar)
        StringCadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox2.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas = 0 Then
                TextBox17.Tag = 0
                TextBox17.Text = ""
                Label12.Text = ""
            Else
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
                Label12.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Same pattern for the cost center: Enter moves to the expense type and an asterisk opens the
    ''' search. Unlike the branch box, it keeps its current value if nothing is picked.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short
        tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(tecla)) = 0 Then
            tecla = 0
        End If
        If tecla = 13 Then
            TextBox1.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "Buscar Centro de Costo", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If
        If tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Checks the cost-center number, fills TextBox2.Tag and Label15, and passes any resulting
    ''' message to Mensaje.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdAceptar, TextBox2, Label15, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo), WinPopup1)

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub
End Class
