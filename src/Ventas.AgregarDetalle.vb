' Manages the detail lines of a sale on this form: it styles the grid bound to the detVentas
' table, loads a stored line back into the entry controls, validates and commits an entry, and
' resets the form for a new sale. agregarDetalle checks the entry controls and rejects a repeated
' barcode, expiry and lot, then calls MakeDataSet(0), rebuilds the grid style and rebinds
' dgDetalle. Depending on CodigoLinea, it may then open a follow-up panel. Linea (a 1-based row
' number) and EstadoDetalle (0 for a new entry, 2 after CargarLinea) are shared between these
' methods. The text of txtFocus decides what txtFocus_GotFocus does when that control gains focus.
Imports System.Data.SqlClient
Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one DataGrid table style whose MappingName must equal the bound table's name, and
    ''' each column's MappingName must equal a column name. Once a style applies, only the styled
    ''' columns appear, in the order they are added.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim ts As New DataGridTableStyle
        ts.MappingName = "detVentas"
        ts.AlternatingBackColor = Color.LightGray
        ts.AllowSorting = False

        Dim cs As DataGridTextBoxColumn
        cs = New DataGridTextBoxColumn
        cs.MappingName = "Lin"
        cs.HeaderText = ""
        cs.Width = 30
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "CodigoBarra"
        cs.HeaderText = "Codigo"
        cs.Width = 90
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Descripcion"
        cs.HeaderText = "Descripción"
        ' Description takes the width the fixed columns leave, so a form 1024 pixels wide gives
        ' 1024 - 607 = 417 pixels.
        cs.Width = Me.Width - 607
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "FechaVcto"
        cs.HeaderText = "Fecha Vcto"
        cs.Width = 90
        cs.Alignment = HorizontalAlignment.Right
        ' The expiry and lot columns get a bold, red-tinted font in their cell text box.
        cs.TextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        cs.TextBox.ForeColor = System.Drawing.Color.IndianRed
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Lote"
        cs.HeaderText = "Lote"
        cs.Width = 90
        cs.Alignment = HorizontalAlignment.Right
        cs.TextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        cs.TextBox.ForeColor = System.Drawing.Color.IndianRed
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "PorDesc"
        cs.HeaderText = "% Desc."
        cs.Width = 74
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Cantidad"
        cs.HeaderText = "Cantidad"
        cs.Width = 80
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Precioventabruto"
        cs.HeaderText = "Precio"
        cs.Width = 80
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Exenta"
        cs.HeaderText = "Exenta"
        cs.Width = 80
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Gravada"
        cs.HeaderText = "Gravada"
        cs.Width = 80
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "NumPrioridad"
        cs.HeaderText = "Lista Precio"
        cs.Width = 50
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "NumCelular"
        cs.HeaderText = "Celular Nº"
        cs.Width = 80
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "DesSucursal"
        cs.HeaderText = "Depósito"
        cs.Width = 80
        ts.GridColumnStyles.Add(cs)

        cs = New DataGridTextBoxColumn
        cs.MappingName = "Rangos"
        cs.HeaderText = "Rangos"
        cs.Width = 500
        ts.GridColumnStyles.Add(cs)

        ts.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True
        ' Clearing first matters because agregarDetalle calls this on every commit, and the styles
        ' collection rejects a second style with the same MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts)

    End Sub


    ''' <summary>
    ''' Setting Linea and EstadoDetalle to 0 marks the entry as new, which is the only state in
    ''' which agregarDetalle's duplicate check fires.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Linea = 0
        EstadoDetalle = 0
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Linea is 1-based, so row Linea - 1 is read, and Linea must be at least 1 here. Ending with
    ''' EstadoDetalle = 2 lets the reloaded line pass agregarDetalle's duplicate check.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detVentas.Rows(Linea - 1).Item("CodigoBarra")
        TextBox9.Tag = detVentas.Rows(Linea - 1).Item("CodProducto")
        TextBox10.Text = detVentas.Rows(Linea - 1).Item("Descripcion")
        CodigoLinea.Text = detVentas.Rows(Linea - 1).Item("CodLinea")

        TextBox35.Tag = detVentas.Rows(Linea - 1).Item("CodSucursal")
        TextBox35.Text = detVentas.Rows(Linea - 1).Item("DesSucursal")
        ' The warehouse stays locked while a loaded line is shown and is enabled again at the end
        ' of agregarDetalle.
        TextBox35.Enabled = False

        TextBox36.Text = detVentas.Rows(Linea - 1).Item("NumPrioridad")
        TextBox36.Tag = detVentas.Rows(Linea - 1).Item("CodPrioridad")


        TextBox38.Text = detVentas.Rows(Linea - 1).Item("NumCelular")


        ' The amount goes through a Decimal before it is assigned to the text box as text.
        Dim CantidadStr As Decimal = detVentas.Rows(Linea - 1).Item("Cantidad")
        TxtMoneda3.Text = CantidadStr
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)

        Dim PrecioVentaStr As Decimal = detVentas.Rows(Linea - 1).Item("Precioventabruto")
        TxtMoneda4.Text = PrecioVentaStr
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)

        TxtMoneda5.Text = detVentas.Rows(Linea - 1).Item("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Linea - 1).Item("Gravada")

        TxtMoneda33.Text = detVentas.Rows(Linea - 1).Item("PorDesc")
        TxtMoneda33.TextoSQL(TxtMoneda33.Text)

        Fecha3.Text = detVentas.Rows(Linea - 1).Item("FechaVcto")

        TextBox45.Text = detVentas.Rows(Linea - 1).Item("Lote")

        ' Totals are recomputed only after every field of the line has been filled.
        MakeTotales()

        EstadoDetalle = 2

    End Sub

    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensajes("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        If TextBox35.Text = "" Then
            Mensajes("Ingrese un Codigo de Salida")
            TextBox35.Focus()
            Exit Sub
        End If

        Dim Auxled As Long

        ' Empty amounts become 0 first, because comparing an empty string with 0 below would fail
        ' the string-to-number conversion.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If

        If TxtMoneda3.Text = 0 Then
            Mensajes("Ingrese la cantidad")
            ' With "nolimpiar", txtFocus_GotFocus only refocuses TextBox9 and does not reset the
            ' entry.
            txtFocus.Text = "nolimpiar"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' A zero price only warns, and the line is still committed.
        If TxtMoneda4.Text = 0 Then
            Mensajes("Atención...No ha ingresado el Precio de venta")
        End If


        Dim x As Long
        ' Rows count as duplicates only when Validar_Tabla returns 1 for the product and barcode,
        ' expiry string and lot all match while EstadoDetalle is 0.
        For x = 1 To detVentas.Rows.Count
            If funcion.Validar_Tabla("CODLINEANEGOCIO", "PRODUCTOS", "CODPRODUCTO", detVentas.Rows(x - 1).Item("CodProducto"), EmpCodigo) = 1 Then
                If detVentas.Rows(x - 1).Item("CodigoBarra") = TextBox9.Text And EstadoDetalle = 0 And Fecha3.FechaCadena = detVentas.Rows(x - 1).Item("FechaVcto") And TextBox45.Text = detVentas.Rows(x - 1).Item("Lote") Then
                    Mensajes("Este producto ya fue ingresado...")
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next

        ' Auxled adds the detail rows to a block count per side table. Cards count 1 for 1 to 5
        ' rows and otherwise Int(rows / 5): 7 cards give 1 and 12 give 2. SIM and device rows use
        ' blocks of 10, so 25 rows give 2 and 0 rows give 0.
        Auxled = 0
        Auxled = Auxled + detVentas.Rows.Count

        If detTarjeta.Rows.Count <= 5 And detTarjeta.Rows.Count > 0 Then
            Auxled = Auxled + 1
        Else
            Auxled = Auxled + Int(detTarjeta.Rows.Count / 5)
        End If

        If detSimcard.Rows.Count <= 10 And detSimcard.Rows.Count > 0 Then
            Auxled = Auxled + 1
        Else
            Auxled = Auxled + Int(detSimcard.Rows.Count / 10)
        End If
        If detDsn.Rows.Count <= 10 And detDsn.Rows.Count > 0 Then
            Auxled = Auxled + 1
        Else
            Auxled = Auxled + Int(detDsn.Rows.Count / 10)
        End If

        ' The data set is rebuilt before the grid style and binding are refreshed.
        MakeDataSet(0)
        MakeDataStyle()
        dgDetalle.DataSource = detVentas
        ' Once a line exists, the header groups and fields are locked. With no lines, the style
        ' and binding are dropped and TextBox6 is editable again.
        If detVentas.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            TextBox6.Enabled = False
            TextBox2.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
            TextBox6.Enabled = True
        End If

        ' The quantity is kept before limpiarDetalle runs.
        CantidadAux = TxtMoneda3.Text

        limpiarDetalle()

        ' The last row becomes the current cell so the newest line is shown selected.
        Dim lastRenglon As Integer = detVentas.Rows.Count - 1
        Dim dgCell As New DataGridCell(lastRenglon, 0)
        dgDetalle.CurrentCell = dgCell

        CalcularVuelto()
        cmdAceptaFormaCobro.Enabled = True


        If MostrarPaneles = True Then
            ' The card panel opens for the card line code unless the product Tag equals
            ' Principal.CARGAEXPRES.
            If Val(CodigoLinea.Text.Trim()) = Val(CodLineaTarjeta) And TextBox9.Tag <> Principal.CARGAEXPRES Then
                Mensajes("Estas Ingresando la Linea Tarjeta...")
                DeshabilitarPaneles()
                Panel2.Enabled = True
                Panel4.Visible = True
                TextBox5.Text = ""
                TextBox20.Text = ""
                TextBox5.Enabled = True
                TextBox20.Enabled = True
                TextBox5.Focus()
            End If
        End If

        If MostrarPaneles = True Then
            ' A True YaMostroPrimerPanel skips the device-panel check for one call only, since
            ' both branches reset it to False.
            If Not YaMostroPrimerPanel Then
                If Val(CodigoLinea.Text.Trim()) = Val(CodLineaDsn) Then
                    Mensajes("Estas Ingresando la Linea Aparatos")
                    DeshabilitarPaneles()
                    Panel2.Enabled = True
                    Panel8.Visible = True
                    TextBox21.Text = ""
                    TextBox21.Enabled = True
                    TextBox21.Focus()
                End If
                YaMostroPrimerPanel = False
            Else
                YaMostroPrimerPanel = False
            End If
        End If

        If MostrarPaneles = True Then
            If Val(CodigoLinea.Text.Trim()) = Val(CodLineaSimCard) Then
                Mensajes("Estas Ingresando la Linea SIMCARD")
                DeshabilitarPaneles()
                Panel2.Enabled = True
                Panel9.Visible = True
                TextBox19.Text = ""
                TextBox37.Text = ""
                TextBox19.Enabled = True
                TextBox37.Enabled = True
                TextBox19.Focus()
            End If
        End If

        ' TextBox35 is enabled again after CargarLinea locked it.
        CantidadAux1 = 0
        TextBox35.Enabled = True

    End Sub

    ''' <summary>
    ''' Locks the header and entry controls, including Panel2. Each caller enables Panel2 again
    ''' right after and shows one panel.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        TextBox17.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        TextBox6.Enabled = False
        Fecha1.Enabled = False
        TxtMoneda17.Enabled = False
        TextBox2.Enabled = False
        TextBox7.Enabled = False
        TextBox18.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
        TextBox35.Enabled = False
        TextBox36.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda5.Enabled = False
        TxtMoneda6.Enabled = False
        Panel2.Enabled = False


    End Sub

    ''' <summary>
    ''' The branches run in order against the current text. "linea" is first switched to
    ''' "agregarNuevoDetalle()", so after agregarDetalle the next branch also resets the entry,
    ''' unless agregarDetalle changed the text, as it does to "nolimpiar" on a zero quantity.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "nolimpiar" Then
            TextBox9.Focus()
        End If

        ' This value acts like "agregarNuevoDetalle()": it resets the entry and focuses the code
        ' box.
        If txtFocus.Text = "nomeborreslacantidad40porfavor" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        If txtFocus.Text = "ponemefocoatxtmonedaporfavor" Then
            TxtMoneda3.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Draws a frame of six line controls around control a, read through late binding for Location,
    ''' Width and Height. For a at (100,200) and 80 wide, Linea1 sits at (98,175) sized 3x45, Linea2
    ''' at (98,219) sized 84x3, Linea4 at (164,198) sized 15x3, Linea5 at (162,175) and Linea6 at
    ''' (98,175) with width 64.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar

        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)

        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub


    ''' <summary>
    ''' Resets the whole form for a new sale and fills branch, user and default settings.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        limpiarDetalle()
        DesHabilitarShow()
        HabilitarPaneles()
        CmdImprimir.Enabled = False

        TextBox17.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox17.Tag = SucCodigo
        Label31.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

        Dim UsuNvl As String
        ' Level 1 shows Administrador, 2 shows Supervisor and any other value shows Operador.
        If UsuNivel = 1 Then
            UsuNvl = "Administrador"
        ElseIf UsuNivel = 2 Then
            UsuNvl = "Supervisor"
        Else : UsuNvl = "Operador"
        End If

        TextBox41.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", UsuCodigo, EmpCodigo) + " - " + UsuNvl

        CargarVentasConfig()

        ' MODIFICAPRECIO is checked after CargarVentasConfig; 0 makes the price read-only.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' The sale date is defaulted only when it is still empty.
        If Fecha1.FechaCadena = "" Then Fecha1.Text = funFecha()

        If CALCIVA = 1 Then IvaPredeterminado()

        MonedaPredeterminada()

        TxtMoneda17.Text = 0
        TxtMoneda17.ReadOnly = True

        ' Priming txtFocus makes its next focus reset the entry area through agregarNuevoDetalle.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"

        TextBox8.Text = 0
        TextBox42.Text = 1
        Estado = 0

        TextBox13.Text = 0
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        CheckBox1.Enabled = False
        CheckBox2.Enabled = False

        TextBox3.Focus()
        ' Selecting TextBox3's trimmed text lets typing replace it at once.
        TextBox3.SelectionStart = 0
        TextBox3.SelectionLength = TextBox3.Text.Trim.Length


    End Sub

End Class
