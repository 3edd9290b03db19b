' Saves, cancels, deletes, browses and searches product records on the product form. Grabar checks
' the required fields in a fixed order, gives empty currency boxes a value, releases the picture,
' then inserts or updates through sentProducto. The caption of cmdGrabar is the mode flag that
' Grabar and Cancelar share: "&Grabar" means a new record and "&Grabar Mod." means an edit.
' Browsing calls VerificarDatos, moves the BindingContext position over dtCodigo, then calls
' AsignarDataBinds to refresh the controls. Buscar loads a record through the key that MdBuscador
' returns.
Imports System.Data.SqlClient
Imports System.IO
Imports WinPopup

Partial Public Class Producto
    Inherits System.Windows.Forms.Form

    Private Sub Grabar()

        ' Only the first empty field is reported. Code, description and supplier are checked
        ' without changing panels, the next group switches to Panel1, and the last group switches
        ' to Panel2, so the focused box is on the visible panel.
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
            Exit Sub
        ElseIf TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese una Descripción")
            TextBox2.Focus()
            Exit Sub
        ElseIf TextBox19.Text.Trim = "" Then
            Mensaje("Ingrese un Proveedor")
            TextBox19.Focus()
            Exit Sub
        ElseIf TextBox4.Text.Trim = "" Then
            ' Each branch hides every panel except the one that holds the field before it calls
            ' Focus.
            Mensaje("Ingrese " & PRODUCTO1)
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox4.Focus()
            Exit Sub
        ElseIf TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese " & PRODUCTO2)
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox5.Focus()
            Exit Sub
        ElseIf TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese " & PRODUCTO3)
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox6.Focus()
            Exit Sub
        ElseIf TextBox8.Text.Trim = "" Then
            Mensaje("Ingrese una Unidad de Medida")
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox8.Focus()
            Exit Sub
        ElseIf TextBox9.Text.Trim = "" Then
            Mensaje("Ingrese un Estado del Producto")
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox9.Focus()
            Exit Sub
        ElseIf TextBox10.Text.Trim = "" Then
            Mensaje("Ingrese un IVA")
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox10.Focus()
            Exit Sub
        ElseIf TextBox6.Text.Trim = "" Then
            Mensaje("Ingrese " & PRODUCTO3)
            Panel0.Visible = False
            Panel1.Visible = True
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox6.Focus()
            Exit Sub
        ElseIf Fecha1.FechaCadena = "" Then
            Mensaje("Ingrese una Fecha de Ingreso")
            Panel0.Visible = False
            Panel1.Visible = False
            Panel2.Visible = True
            Panel3.Visible = False
            Panel4.Visible = False
            Fecha1.Focus()
            Exit Sub
        ElseIf TextBox22.Text = "" Then
            Mensaje("Ingrese una Línea de Negocio")
            Panel0.Visible = False
            Panel1.Visible = False
            Panel2.Visible = True
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox22.Focus()
            Exit Sub
        ElseIf TextBox17.Text.Trim = "" Then
            Mensaje("Ingrese un Descuento")
            Panel0.Visible = False
            Panel1.Visible = False
            Panel2.Visible = True
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox17.Focus()
            Exit Sub
        ElseIf TextBox12.Text.Trim = "" Then
            Mensaje("Ingrese una Moneda")
            Panel0.Visible = False
            Panel1.Visible = False
            Panel2.Visible = True
            Panel3.Visible = False
            Panel4.Visible = False
            TextBox12.Focus()
            Exit Sub
        End If
        ' Each empty currency box gets TextoSQL(0) before its TxtMonedaBase is read for the save
        ' call.
        If TxtMoneda1.Text = "" Then
            TxtMoneda1.TextoSQL(0)
        End If
        If TxtMoneda2.Text = "" Then
            TxtMoneda2.TextoSQL(0)
        End If
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.TextoSQL(0)
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.TextoSQL(0)
        End If
        If TxtMoneda5.Text = "" Then
            TxtMoneda5.TextoSQL(0)
        End If
        If TxtMoneda6.Text = "" Then
            TxtMoneda6.TextoSQL(0)
        End If
        If TxtMoneda7.Text = "" Then
            TxtMoneda7.TextoSQL(0)
        End If
        If TxtMoneda8.Text = "" Then
            TxtMoneda8.TextoSQL(0)
        End If
        If TxtMoneda10.Text = "" Then
            TxtMoneda10.TextoSQL(0)
        End If
        If TxtMoneda11.Text = "" Then
            TxtMoneda11.TextoSQL(0)
        End If
        If TxtMoneda12.Text = "" Then
            TxtMoneda12.TextoSQL(0)
        End If
        If TxtMoneda13.Text = "" Then
            TxtMoneda13.TextoSQL(0)
        End If
        If TxtMoneda14.Text = "" Then
            TxtMoneda14.TextoSQL(0)
        End If
        If TxtMoneda9.Text = "" Then
            TxtMoneda9.TextoSQL(0)
        End If
        Try
            ' An image loaded with Image.FromFile keeps its file open until it is disposed.
            ' Releasing it here keeps the file free while direccionImagen is saved, and any
            ' exception is ignored.
            If Not (PictureBox1.Image Is Nothing) Then
                PictureBox1.Image.Dispose()
                PictureBox1.Image = Nothing
            End If

        Catch ex As Exception
        End Try
        ' The check boxes become 1 or 0 for the save calls. Note the mapping: FlatCheckBox1 sets
        ' FlatCheck4, FlatCheckBox2 sets FlatCheck1, and FlatCheckBox3 sets FlatCheck3.
        Dim FlatCheck4, FlatCheck1, FlatCheck3 As Integer
        If FlatCheckBox1.Checked = True Then
            FlatCheck4 = 1
        Else
            FlatCheck4 = 0
        End If

        If FlatCheckBox2.Checked = True Then
            FlatCheck1 = 1
        Else
            FlatCheck1 = 0
        End If

        If FlatCheckBox3.Checked = True Then
            FlatCheck3 = 1
        Else
            FlatCheck3 = 0
        End If

        ' With the caption "&Grabar" a new row is inserted, and with any other caption the bound
        ' row is modified.
        If cmdGrabar.Text = "&Grabar" Then
            ' A result above zero is taken to mean the code in TextBox1 already exists for the
            ' company, so nothing is inserted.
            If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, Convert.ToString(EmpCodigo)) > 0 Then
                Mensaje("Verifique... Codigo ya Existe")
                TextBox1.Focus()
                Exit Sub
            ElseIf sentProducto.Insertar(TextBox1.Text, TextBox3.Text, CLng(Val(TextBox19.Tag)), CLng(Val(TextBox4.Tag)), CLng(Val(TextBox5.Tag)), CLng(Val(TextBox6.Tag)), CStr(Val(TextBox11.Tag)), CStr(Val(TextBox13.Tag)), CStr(Val(TextBox14.Tag)), TextBox25.Text, EmpCodigo, TextBox7.Text, EmpCodigo, CInt(Val(TextBox10.Tag)), CInt(Val(TextBox8.Tag)), CStr(Val(TextBox9.Tag)), CInt(Val(TextBox12.Tag)), CInt(Val(TextBox17.Tag)), TxtConta1.Tag, TxtConta2.Tag, TxtConta4.Tag, TxtConta3.Tag, TextBox2.Text, Fecha1.FechaCadena, Val(CheckBox1.Checked), TxtMoneda4.TxtMonedaBase, TxtMoneda5.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, TxtMoneda9.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, FlatCheck4, FlatCheck3, "0", TextBox4.Text, TextBox5.Text, TextBox6.Text, TextBox15.Text, UsuCodigo, EmpCodigo, FlatCheck1, TextBox16.Tag, TextBox18.Tag, TextBox20.Tag, TextBox21.Tag, TxtMoneda13.TxtMonedaBase, TxtMoneda14.TxtMonedaBase, TextBox22.Tag, TextBox23.Tag, direccionImagen) Then
                ' A failed insert or update exits before the controls are locked, so the user can
                ' correct the data and try again.
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Exit Sub
            End If

        Else
            ' The row is identified by TextBox1.Tag, and the code text is passed later in the
            ' list. Compared with Insertar, this call passes TxtConta3 before TxtConta4, adds
            ' TxtMoneda6 and UsuNivel, and moves the "0" literal after TextBox15.
            If sentProducto.Modificar(CLng(Val(TextBox1.Tag)), TextBox3.Text, CLng(Val(TextBox19.Tag)), CLng(Val(TextBox4.Tag)), CLng(Val(TextBox5.Tag)), CLng(Val(TextBox6.Tag)), CStr(Val(TextBox11.Tag)), CStr(Val(TextBox13.Tag)), CStr(Val(TextBox14.Tag)), TextBox25.Text, EmpCodigo, TextBox7.Text, EmpCodigo, CInt(Val(TextBox10.Tag)), CInt(Val(TextBox8.Tag)), CStr(Val(TextBox9.Tag)), CInt(Val(TextBox12.Tag)), CInt(Val(TextBox17.Tag)), TxtConta1.Tag, TxtConta2.Tag, TxtConta3.Tag, TxtConta4.Tag, TextBox2.Text, Fecha1.FechaCadena, Val(CheckBox1.Checked), TxtMoneda4.TxtMonedaBase, TxtMoneda5.TxtMonedaBase, TxtMoneda6.TxtMonedaBase, TxtMoneda3.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda7.TxtMonedaBase, TxtMoneda8.TxtMonedaBase, TxtMoneda9.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, TxtMoneda11.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, FlatCheck4, FlatCheck3, TextBox1.Text, TextBox4.Text, TextBox5.Text, TextBox6.Text, TextBox15.Text, "0", UsuCodigo, EmpCodigo, UsuNivel, FlatCheck1, TextBox16.Tag, TextBox18.Tag, TextBox20.Tag, TextBox21.Tag, TxtMoneda13.TxtMonedaBase, TxtMoneda14.TxtMonedaBase, TextBox22.Tag, TextBox23.Tag, direccionImagen) Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If
        End If
        ' After a successful save the code and TxtMoneda6 become read-only again and the buttons
        ' return to browse state.
        TextBox1.ReadOnly = True
        TxtMoneda6.ReadOnly = True
        HabilitarBotones()
        cmdNuevo.Focus()

        ' After an edit, the picture released above is loaded again from direccionImagen. After an
        ' insert, the data is reloaded and the form moves to the last row.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            Panel6.Visible = True
            If direccionImagen <> "" Then
                PictureBox1.Image = Image.FromFile(direccionImagen)
            Else
                PictureBox1.Image = Nothing
            End If
        Else
            CargarDatos = True
            Limpiar()
            VerificarDatos()
            ' Count - 1 selects the last row. For example, with 10 rows Position becomes 9.
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If
    End Sub

    ''' <summary>
    ''' Leaves insert or edit mode without saving. In edit mode, rebinding shows the stored values
    ''' of the current row again. In insert mode, the form is cleared and the data reloaded.
    ''' </summary>
    Private Sub Cancelar()

        TextBox1.ReadOnly = True
        TxtMoneda6.ReadOnly = True
        HabilitarBotones()
        cmdNuevo.Focus()

        ' CargarDatos is set before either branch runs, so both the rebind and the reload see it
        ' as True.
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            AsignarDataBinds()
        Else
            Limpiar()
            VerificarDatos()
        End If

        Try
            ' Any failure while deleting the temporary file is ignored, including a path that is
            ' empty or already deleted.
            File.Delete(direccionTemporal)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Eliminar()

        ' Val of an empty Tag is 0, so nothing is deleted when no saved row is bound.
        If Val(TextBox1.Tag) <> 0 Then
            Dim MiMensaje As New frmMensaje
            MiMensaje.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
            MiMensaje.ShowDialog()

            ' Only Yes deletes the row. The dialog is disposed whatever the answer.
            If MiMensaje.DialogResult() = Windows.Forms.DialogResult.Yes Then
                ' Besides the key, the call also receives the code and description fields and the
                ' user and company codes.
                If sentProducto.Eliminar(Val(TextBox1.Tag), TextBox2.Text, TextBox1.Text, TextBox3.Text, TextBox4.Text, TextBox5.Text, TextBox6.Text, UsuCodigo, EmpCodigo) = True Then
                    ' The form is cleared and reloaded only on success. On failure the form keeps
                    ' its values.
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            MiMensaje.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub


    ''' <summary>
    ''' Each move calls VerificarDatos before changing Position, and AsignarDataBinds after it, so
    ''' the controls show the new row.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub


    Private Sub Anterior()
        VerificarDatos()
        ' The binding manager keeps Position inside the valid range, so calling this on the first
        ' row leaves it on the first row.
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Private Sub Siguiente()
        VerificarDatos()
        ' On the last row, incrementing leaves Position on the last row for the same reason.
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Private Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' The selected index picks the filter. 0 searches all products, and 1, 2 and 3 filter by
    ''' CODFAMILIA, CODLINEA or CODRUBRO equal to filtro. Each filter string ends with an open
    ''' comparison on CODEMPRESA.
    ''' </summary>
    Private Sub Buscar()


        ' Any other index runs no search, and the check below then reads whatever key MdBuscador
        ' already holds.
        Select Case FlatComboBox1.SelectedIndex
            Case 0
                MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            Case 1
                MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "CODFAMILIA = " & filtro & " AND CODEMPRESA =", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            Case 2
                MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "CODLINEA = " & filtro & " AND CODEMPRESA =", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            Case 3
                MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "CODRUBRO = " & filtro & " AND CODEMPRESA =", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

        End Select

        ' A key of zero means no product was chosen, and the current row stays shown.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
        End If


    End Sub

End Class
