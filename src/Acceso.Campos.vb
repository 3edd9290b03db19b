Partial Public Class Acceso

    ''' <summary>
    ''' Logs in with the company and branch of the two combos: the user name (TextBox1) must exist
    ''' and the password (TextBox2) must match the stored one. On success the session globals are
    ''' set, Entrar becomes 1, the choice is saved to ElriVo.xml and the window closes. The third
    ''' wrong password ends the program. Wired in Sub New, so it has no Handles clause.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ComboBox1.SelectedValue Is Nothing Then
            MsgBox("Seleccione una Empresa", MsgBoxStyle.Exclamation, "Acceso")
            ComboBox1.Focus()
            Exit Sub
        End If
        ' The branch list is loaded only when a company is picked; load it for the shown one.
        If ComboBox2.SelectedValue Is Nothing Then CargarSucursal(ComboBox1.SelectedValue)
        If ComboBox2.SelectedValue Is Nothing Then
            MsgBox("Seleccione una Sucursal", MsgBoxStyle.Exclamation, "Acceso")
            ComboBox2.Focus()
            Exit Sub
        End If
        EmpCodigo = ComboBox1.SelectedValue
        SucCodigo = ComboBox2.SelectedValue

        TextBox1.Tag = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", TextBox1.Text.Trim.ToUpper, EmpCodigo)
        If TextBox1.Tag = 0 Then
            MsgBox("Usuario no existe...", MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
            TextBox1.Focus()
            Exit Sub
        End If

        If TextBox2.Text.ToUpper = sentFuncion.Descripcion_Tabla("RTRIM(ISNULL(dbo.fnLeeClave(CONVERT(VARBINARY(8000),CONTRASEÑA ,0)),''))", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo) Then
            UsuCodigo = TextBox1.Tag
            UsuDescripcion = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo)
            UsuNivel = sentFuncion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", TextBox1.Tag, EmpCodigo)
            UsuPassword = TextBox2.Text
            EmpDescripcion = ComboBox1.Text
            SucDescripcion = ComboBox2.Text
            Entrar = 1
            AccesoGuardar()
            Me.Close()
        Else
            MsgBox("Password incorrecto!      ", MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
            TextBox2.Focus()
            If veces = 3 Then End
            veces = veces + 1
        End If
    End Sub

End Class
