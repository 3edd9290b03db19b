' Part of a Windows Forms promotions screen that lays out the detail grid, loads a clicked grid
' row into the edit fields, filters and routes keystrokes between those fields, and saves or
' deletes promotion rows through sentPromociones. The fields carry state between these steps: each
' lookup box holds its display number in Text and the resolved internal code in Tag, and the save
' and delete calls read the Tags rather than the Text. TextBox11 selects the mode. When it is 0,
' saves go to the product methods, and any other number sends them to the subcategory methods.
' TextBox7 holds the promotion code of the last clicked row, and only the delete reads it.
#Region "Imports"
Imports System.Data
Imports System.Data.SqlClient
Imports Stock.clases
Imports Stock.BD
Imports Stock.Funcion
#End Region

Partial Public Class Promociones
    Inherits System.Windows.Forms.Form


#Region "DataGrid"
    ''' <summary>
    ''' Builds one table style whose column order sets the indexes that dGdetalle_MouseUp reads with
    ''' Item(row, column), so adding, removing or reordering a column here shifts every index there.
    ''' The style applies only to a bound table named "Table", which is the default name a
    ''' DataAdapter gives a table it fills without a name.
    ''' </summary>
    Private Sub DGStyle()

        Dim TSPRODUCTOS As New DataGridTableStyle
        TSPRODUCTOS.MappingName = "Table"
        TSPRODUCTOS.AlternatingBackColor = Color.LightGray


        Dim ColumnaEstilo As DataGridTextBoxColumn

        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "numSUCURSAL"
        ColumnaEstilo.HeaderText = "Sucursal"
        ColumnaEstilo.Width = 70
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "NUMTIPOCLIENTE"
        ColumnaEstilo.HeaderText = "Tipo Cliente"
        ColumnaEstilo.Width = 70
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "NUMSUBCATEGORIA"
        ColumnaEstilo.HeaderText = "Sub-Cat."
        ColumnaEstilo.Width = 100
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "DESSUBCATEGORIA"
        ColumnaEstilo.HeaderText = "Descripción"
        ColumnaEstilo.Width = 160
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "DESDEFECHA"
        ColumnaEstilo.HeaderText = "Desde Fecha"
        ColumnaEstilo.Width = 90
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)


        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "HASTAFECHA"
        ColumnaEstilo.HeaderText = "Hasta Fecha"
        ColumnaEstilo.Width = 90
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "NumMoneda"
        ColumnaEstilo.HeaderText = "Moneda"
        ColumnaEstilo.Width = 50
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "Importe"
        ColumnaEstilo.HeaderText = "Importe"
        ColumnaEstilo.Width = 100
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "codigobarraREF"
        ColumnaEstilo.HeaderText = "Cod.Ref"
        ColumnaEstilo.Width = 100
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "desproductoREF"
        ColumnaEstilo.HeaderText = "Descripcion"
        ColumnaEstilo.Width = 160
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)



        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "NUMSUBCATEGORIAREF"
        ColumnaEstilo.HeaderText = "Sub-Cat. Ref."
        ColumnaEstilo.Width = 100
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)


        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "DESSUBCATEGORIAREF"
        ColumnaEstilo.HeaderText = "Descripcion"
        ColumnaEstilo.Width = 160
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)


        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "CantidadPro"
        ColumnaEstilo.HeaderText = "Cantidad Promoc."
        ColumnaEstilo.Width = 100
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "PorcentajeDescuento"
        ColumnaEstilo.HeaderText = "Porc. Desc."
        ColumnaEstilo.Width = 60
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "CantidadBon"
        ColumnaEstilo.HeaderText = "Cantidad Bonific."
        ColumnaEstilo.Width = 100
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        ColumnaEstilo = New DataGridTextBoxColumn
        ' Width 0 hides the promotion code but keeps it as column 15. dGdetalle_MouseUp copies
        ' that column into TextBox7, which is used for deletes.
        ColumnaEstilo.MappingName = "Codpromocion"
        ColumnaEstilo.HeaderText = "Codpromocion"
        ColumnaEstilo.Width = 0
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)


        ColumnaEstilo = New DataGridTextBoxColumn
        ColumnaEstilo.MappingName = "CantidadLimite"
        ColumnaEstilo.HeaderText = "Cantidad Límite"
        ColumnaEstilo.Width = 100
        TSPRODUCTOS.GridColumnStyles.Add(ColumnaEstilo)

        TSPRODUCTOS.SelectionBackColor = System.Drawing.Color.PaleGreen

        ' Clearing first lets this run again without adding a second style for the same table.
        ' ReadOnly makes the text boxes the only place where values change.
        Me.dGdetalle.TableStyles.Clear()
        Me.dGdetalle.TableStyles.Add(TSPRODUCTOS)
        Me.dGdetalle.ReadOnly = True

    End Sub


    ''' <summary>
    ''' Copies the clicked row into the edit fields by column index: 0 branch, 1 client type, 4 and
    ''' 5 dates, 6 currency, 7 Importe, 8 product barcode, 10 reference subcategory, 12 promotion
    ''' quantity, 13 discount percentage, 14 bonus quantity, 15 promotion code, 16 limit. It then
    ''' resolves each number back into its code and description.
    ''' </summary>
    Private Sub dGdetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGdetalle.MouseUp
        Try
            Dim grilla As DataGrid = CType(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)
            ' HitTest reports Row -1 for clicks outside a data row, such as on the header or blank
            ' area, so those clicks leave the fields untouched.
            If hti.Row > -1 Then

                TextBox5.Text = dGdetalle.Item(hti.Row, 0)
                TextBox2.Text = dGdetalle.Item(hti.Row, 4) ' FECHA DESDE
                TextBox6.Text = dGdetalle.Item(hti.Row, 5) 'FECHA HASTA
                TextBox4.Text = dGdetalle.Item(hti.Row, 6) 'MONEDA


                ' Column 7 is the Importe column in DGStyle.
                TxtMoneda1.Text = dGdetalle.Item(hti.Row, 7) 'PORCENTAJE DESCUENTO
                TextBox3.Text = dGdetalle.Item(hti.Row, 8) ' CODIGO DE PRODUCTO
                TxtMoneda2.Text = dGdetalle.Item(hti.Row, 12)
                TxtMoneda3.Text = dGdetalle.Item(hti.Row, 14)
                TxtMoneda4.Text = dGdetalle.Item(hti.Row, 13)
                TextBox7.Text = dGdetalle.Item(hti.Row, 15)
                TxtMoneda5.Text = dGdetalle.Item(hti.Row, 16)
                TextBox9.Text = dGdetalle.Item(hti.Row, 1)
                TextBox8.Text = dGdetalle.Item(hti.Row, 10) 'SUBCATEGORIA

                ' Each Validar_Tabla call turns the shown number into the table's internal code
                ' and stores it in Tag, which the save reads. Descripcion_Tabla then fills the
                ' matching label. Branch, client type and subcategory are looked up by code, and
                ' product and currency by their barcode or number text.
                TextBox5.Tag = Principal.funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, Principal.EmpCodigo)
                Label21.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox5.Tag, Principal.EmpCodigo)

                TextBox3.Tag = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox3.Text, Principal.EmpCodigo)
                Label15.Text = Principal.funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox3.Text, Principal.EmpCodigo)

                TextBox4.Tag = Principal.funcion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo)
                Label13.Text = Principal.funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo)

                TextBox9.Tag = Principal.funcion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", TextBox9.Text, Principal.EmpCodigo)
                Label26.Text = Principal.funcion.Descripcion_Tabla("DESTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", TextBox9.Tag, Principal.EmpCodigo)

                TextBox8.Tag = Principal.funcion.Validar_Tabla("CODSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", TextBox8.Text, Principal.EmpCodigo)
                Label23.Text = Principal.funcion.Descripcion_Tabla("DESSUBCATEGORIA", "SUBCATEGORIAPRODUCTO", "CODSUBCATEGORIA", TextBox8.Tag, Principal.EmpCodigo)

                ' Highlights the loaded row so the user can see which promotion the fields now
                ' hold.
                Me.dGdetalle.Select(hti.Row)
                Me.cmdSiguiente.Enabled = True

                ' These calls run only after every Text assignment above, so each amount box
                ' receives the value just copied from the row.
                TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
                TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
                TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
                TxtMoneda5.TextoSQL(Me.TxtMoneda5.Text)

            End If
        Catch ex As Exception
            ' Any exception in the copy or the lookups, such as a cell that can't convert to text,
            ' is shown with full details. Fields assigned before the failure keep their new
            ' values, and the rest keep their old ones.
            MsgBox(ex.ToString())
        Finally
        End Try
    End Sub


#End Region

#Region "TextBox"

    ''' <summary>
    ''' Accepts only digits, slash, Backspace, Enter and '*'. Any other key gets KeyAscii 0 and is
    ''' swallowed further down.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Valores As Object
        Valores = "/0123456789" & Chr(8) & Chr(13) & "*"
        If InStr(Valores, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If

        ' '*' fills the box with today's short date, and the star itself is not inserted.
        If KeyAscii = 42 Then
            TextBox2.Text = Now.ToShortDateString
            e.Handled = True
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' Adds slashes automatically. KeyPress runs before the typed character lands, so with "12"
        ' already typed, pressing 3 first appends "/" and the text becomes "12/3". The same
        ' happens at length 5. A typed slash, Backspace, Enter or a swallowed key skips this.
        If Not e.Handled And Not KeyAscii = 8 And Not KeyAscii = 13 And Not e.KeyChar = "/" And (TextBox2.Text.Trim.Length = 2 Or TextBox2.Text.Trim.Length = 5) Then
            TextBox2.AppendText("/")
        End If
    End Sub



    ''' <summary>
    ''' Accepts letters including ñ and accented vowels, digits, '/', '&amp;', '#', '@', Backspace,
    ''' Enter and '*'. Spaces and all other symbols are swallowed.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim Valores As Object
        Valores = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & "*"

        If InStr(Valores, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TxtMoneda1.Focus()
            End If

            If KeyAscii = 42 Then

                ' '*' opens the currency search. The chosen row comes back through
                ' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas, which are
                ' read right after the search returns. A key of 0 leaves the field as it was.
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not Campo_clave_tablas = 0 Then
                    TextBox4.Tag = Campo_clave_tablas
                    TextBox4.Text = Campo_numero_tablas
                    Label13.Text = Campo_descripcion_tablas
                End If
                ' The star is suppressed whether or not a currency was picked.
                e.Handled = True


            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region "KeyDown"
    ''' <summary>
    ''' Up and Down move along the chain TxtMoneda5, TextBox2, TextBox6, TextBox4, TxtMoneda1,
    ''' TxtMoneda4. Enter follows the same chain forward. Each handler covers only its own box's
    ''' neighbors.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda5.Focus()

            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()

            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                ' Down skips TxtMoneda2 and TxtMoneda3 and goes straight to the discount
                ' percentage box.
                Me.TxtMoneda4.Focus()
        End Select
    End Sub



#End Region


#Region "Botones"


    ''' <summary>
    ''' Only the listed fields are cleared. TextBox1, TextBox5, TextBox11 and the Tags of TextBox1,
    ''' TextBox4 and TextBox5 keep their values, and the next save still reads them.
    ''' </summary>
    Public Sub NuevoPROMOCIONES()
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox6.Text = ""
        TextBox4.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TxtMoneda1.Text = "" '% desc
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TextBox7.Text = ""
        ' Resetting these Tags to 0 keeps a cleared product, subcategory or client type from
        ' carrying its old code into the next save.
        TextBox3.Tag = 0
        TextBox8.Tag = 0
        TextBox9.Tag = 0
        Label3.Visible = True
        Label5.Visible = True
        Label7.Visible = True
        Label13.Text = ""
        Label13.Visible = True
        TextBox2.Visible = True
        TextBox4.Visible = True
        TextBox3.Text = ""
        Label15.text = ""
        TxtMoneda1.Visible = True
        TxtMoneda2.Visible = True
        TxtMoneda3.Visible = True
        TxtMoneda4.Visible = True
        TxtMoneda5.Visible = True
        TxtMoneda2.Focus()


    End Sub


    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, showing a message and focusing that
    ''' field. Only when all checks pass does it choose the product or subcategory methods by
    ''' TextBox11, update a matching row or insert a new one, and on success reload the grid, clear
    ''' the fields and reset the buttons. A failed save only shows a message, so the fields stay
    ''' filled for a retry.
    ''' </summary>
    Public Sub GrabarPROMOCIONES()
        If TextBox1.Text = "" Then

            ' TextBox11 is compared as a number, so it must hold numeric text. In mode 0 the
            ' message names the product, and in any other mode it names the subcategory.
            If TextBox11.Text = 0 Then
                Mensaje("No ha ingresado el producto de la promoción")
            Else
                Mensaje("No ha ingresado la subcategoría de la promoción")
            End If

            TextBox1.Focus()


        ElseIf TextBox5.Text.Trim = "" Then
            Mensaje("No ha ingresado la Sucursal de promoción")
            TextBox5.Focus()

        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("No se ha cargado una fecha válida")
            TextBox2.Focus()

        ElseIf TextBox6.Text.Trim = "" Then
            Mensaje("No se ha cargado una fecha válida")
            TextBox6.Focus()

        ElseIf TextBox4.Text.Trim = "" OrElse TextBox4.Tag = 0 Then
            ' Tag 0 means the currency number failed its lookup, so text that is present but
            ' unknown is rejected along with empty text.
            Mensaje("No se ha cargado una Moneda valida")
            TextBox4.Focus()

        ElseIf TextBox9.Text.Trim = "" And TextBox11.Text = 1 Then
            ' The client type is required only in mode 1. Other modes may leave it empty.
            Mensaje("No se ha cargado el tipo de cliente")
            TextBox9.Focus()

        Else

            ' With a reference product or subcategory, the promotion needs a quantity, a bonus and
            ' a limit. Without one, it needs a discount from TxtMoneda1 or TxtMoneda4 instead.
            If TextBox3.Text.Trim.Length > 0 Or TextBox8.Text.Trim.Length > 0 Then

                ' OrElse is needed here: comparing an empty string with 0 would throw an
                ' InvalidCastException, so the empty test has to short-circuit first. The same
                ' applies to the two checks below.
                If TxtMoneda2.Text = "" OrElse TxtMoneda2.Text = 0 Then
                    Mensaje("No se ha ingresado la cantidad en promoción del producto")
                    TxtMoneda2.Focus()
                    Exit Sub
                End If
                If TxtMoneda3.Text = "" OrElse TxtMoneda3.Text = 0 Then
                    Mensaje("No se ha ingresado la cantidad a bonificar del producto de referencia")
                    TxtMoneda3.Focus()
                    Exit Sub
                End If
                If TxtMoneda5.Text = "" OrElse TxtMoneda5.Text = 0 Then
                    Mensaje("No se ha ingresado la cantidad LIMITE a bonificar del producto de referencia")
                    TxtMoneda5.Focus()
                    Exit Sub
                End If

            Else

                ' Val turns non-numeric text into 0, so the check passes only if at least one base
                ' value is numeric and non-zero. For example, 0 and 10 is accepted, while 0 and 0
                ' is rejected.
                If Val(TxtMoneda1.TxtMonedaBase) = 0 And Val(Me.TxtMoneda4.TxtMonedaBase) = 0 Then
                    Mensaje("No se ha ingresado valores de descuentos")
                    TxtMoneda1.Focus()
                    Exit Sub
                End If

            End If

            If TextBox11.Text = 0 Then

                ' A match on branch, client type, dates, promotion quantity, product and
                ' subcategory updates the matching row (code 0: found by that same key, not by
                ' the row clicked into TextBox7); no match inserts a new row.
                If sentPromociones.ExisteDetallePROMOCIONES(TextBox1.Tag, TextBox2.Text, TextBox6.Text, TextBox5.Tag, TextBox9.Tag, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox8.Tag) Then
                    'si existe
                    Dim sw As Boolean
                    ' Modificar receives the same values as Insertar below, with a leading 0 in
                    ' place of a promotion code.
                    sw = sentPromociones.Modificar(0, Principal.EmpCodigo, TextBox1.Tag, TextBox4.Tag, TxtMoneda1.TxtMonedaBase, Principal.UsuCodigo, TextBox2.Text, TextBox6.Text, TextBox3.Tag, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, Me.TxtMoneda4.TxtMonedaBase, TextBox5.Tag, TxtMoneda5.TxtMonedaBase, Me.TextBox8.Tag, Me.TextBox9.Tag)

                    If sw Then
                        Mensaje("Se ha modificado correctamente ")
                        ' Reloads the grid before clearing the fields, so the saved row is already
                        ' listed when the form is ready for the next entry.
                        CargarGrilla()
                        NuevoPROMOCIONES()
                        HabilitarBotones()
                    Else
                        Mensaje("Ha ocurrido un error al tratar de modificar PROMOCIONES")
                    End If
                Else

                    Dim resultado As Boolean
                    resultado = sentPromociones.Insertar(Principal.EmpCodigo, TextBox1.Tag, TextBox4.Tag, TxtMoneda1.TxtMonedaBase, Principal.UsuCodigo, TextBox2.Text, TextBox6.Text, TextBox3.Tag, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, TextBox5.Tag, TxtMoneda5.TxtMonedaBase, Me.TextBox8.Tag, Me.TextBox9.Tag)
                    If resultado Then
                        Mensaje("Se ha guardado correctamente ")
                        CargarGrilla()
                        NuevoPROMOCIONES()
                        HabilitarBotones()
                    Else
                        Mensaje("Ha ocurrido un error al tratar de guardar el PROMOCIONES")
                    End If

                End If

            Else

                ' Follows the same update-or-insert pattern as the product branch, through the
                ' subcategory versions with identical arguments.
                If sentPromociones.ExisteDetallePROMOCIONES_subCat(TextBox1.Tag, TextBox2.Text, TextBox6.Text, TextBox5.Tag, TextBox9.Tag, TxtMoneda2.TxtMonedaBase, TextBox3.Tag, TextBox8.Tag) Then
                    'si existe
                    Dim sw As Boolean
                    sw = sentPromociones.Modificar_SubCat(0, Principal.EmpCodigo, TextBox1.Tag, TextBox4.Tag, TxtMoneda1.TxtMonedaBase, Principal.UsuCodigo, TextBox2.Text, TextBox6.Text, TextBox3.Tag, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, Me.TxtMoneda4.TxtMonedaBase, TextBox5.Tag, TxtMoneda5.TxtMonedaBase, Me.TextBox8.Tag, Me.TextBox9.Tag)

                    If sw Then
                        Mensaje("Se ha modificado correctamente ")
                        CargarGrilla()
                        NuevoPROMOCIONES()
                        HabilitarBotones()
                    Else
                        Mensaje("Ha ocurrido un error al tratar de modificar PROMOCIONES")
                    End If
                Else

                    Dim resultado As Boolean
                    resultado = sentPromociones.Insertar_subCat(Principal.EmpCodigo, TextBox1.Tag, TextBox4.Tag, TxtMoneda1.TxtMonedaBase, Principal.UsuCodigo, TextBox2.Text, TextBox6.Text, TextBox3.Tag, TxtMoneda2.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, TextBox5.Tag, TxtMoneda5.TxtMonedaBase, Me.TextBox8.Tag, Me.TextBox9.Tag)
                    If resultado Then
                        Mensaje("Se ha guardado correctamente ")
                        CargarGrilla()
                        NuevoPROMOCIONES()
                        HabilitarBotones()
                    Else
                        Mensaje("Ha ocurrido un error al tratar de guardar el PROMOCIONES")
                    End If

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation first and checks TextBox1 only after a Yes. The row is identified by
    ''' the promotion code in TextBox7, and Val turns an empty box, such as one left by
    ''' NuevoPROMOCIONES, into 0. The dialog is disposed on every path, including the early exit.
    ''' </summary>
    Public Sub EliminarPROMOCIONES()

        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea eliminar el PROMOCIONES " & Me.TxtMoneda1.Text & " ?"
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.Yes Then
            If TextBox1.Text = "" Then
                Mensaje("No ha seleccionado una producto")
                frm.Dispose()
                Exit Sub
            End If

            ' Along with the code, the call sends TextBox1's Tag, both dates, the company, the
            ' user and the raw TextBox11 mode text.
            If sentPromociones.EliminarPROMOCIONES(Val(TextBox7.text), TextBox1.Tag, TextBox2.Text, TextBox6.Text, Principal.EmpCodigo, Principal.UsuCodigo, TextBox11.Text) Then

                Mensaje("La promocion se ha eliminado")
                ' Reloads the grid and then clears the fields, the same order the save uses.
                CargarGrilla()
                NuevoPROMOCIONES()
            Else

                Mensaje("Ha ocurrido un problema al eliminar")
            End If
        End If
        frm.Dispose()

    End Sub

#End Region

#Region "Botones2"
    ''' <summary>
    ''' Each button only calls the matching routine, so clearing, saving and deleting behave the
    ''' same for any other caller of those public subs.
    ''' </summary>
    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()

    End Sub

    Private Sub cmdNuevoCoti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        NuevoPROMOCIONES()
    End Sub

    Private Sub cmdGrabarCoti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click
        GrabarPROMOCIONES()
    End Sub

    Private Sub cmdEliminarCoti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click
        EliminarPROMOCIONES()
    End Sub
#End Region


    ''' <summary>
    ''' Runs once the box has lost focus. Text that is not a date is cleared with a message and
    ''' refocused, and a valid date is passed through CDate and written back, so the save receives
    ''' text that CDate produced rather than the raw typing.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If Not TextBox2.Text = "" Then
            If Not IsDate(TextBox2.Text) Then
                Mensaje("La fecha no es correcta")
                TextBox2.Text = ""
                TextBox2.Focus()

            Else
                TextBox2.Text = CDate(TextBox2.Text)
            End If

        End If


    End Sub

    ''' <summary>
    ''' Blank text skips the lookup, so Tag keeps its previous code, but the save's blank-text check
    ''' catches that case. An unknown number sets Tag to 0, which the save also rejects.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If Not TextBox4.Text.Trim = "" Then

            TextBox4.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo)

            If TextBox4.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox4.Focus()
            Else
                Label13.text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox4.Text, Principal.EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

End Class
