Partial Public Class Acceso

    ''' <summary>
    ''' Logs in to the company and branch of the two combos (the branches of the shown company are
    ''' loaded if none was picked). The user name (TextBox1) must exist in that company and the
    ''' password (TextBox2) must be the stored one, read back by dbo.fnLeeClave and compared in
    ''' capitals as AccesoAdministrador does. On success the session globals are set, Entrar
    ''' becomes 1, the entry is audited, the user and colours are saved to ElriVo.xml and the
    ''' window closes. Every failure is audited and counted: the third closes the window with
    ''' Entrar still 0, which ends the program. Wired in Sub New, so it has no Handles clause.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim usuario As Object
        If ComboBox1.SelectedValue Is Nothing Then
            MsgBox("Seleccione una Empresa", MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground, "Acceso")
            ComboBox1.Focus()
            Exit Sub
        End If
        EmpCodigo = ComboBox1.SelectedValue
        If ComboBox2.SelectedValue Is Nothing Then CargarSucursal(EmpCodigo)
        If ComboBox2.SelectedValue Is Nothing Then
            MsgBox("Seleccione una Sucursal", MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground, "Acceso")
            ComboBox2.Focus()
            Exit Sub
        End If
        SucCodigo = ComboBox2.SelectedValue

        usuario = sentFuncion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", TextBox1.Text.Trim.ToUpper.Replace("'", "''"), EmpCodigo)
        If usuario <> 0 AndAlso TextBox2.Text.ToUpper = sentFuncion.Descripcion_Tabla("RTRIM(ISNULL(dbo.fnLeeClave(CONVERT(VARBINARY(8000),CONTRASEÑA ,0)),''))", "USUARIO", "CODUSUARIO", usuario, EmpCodigo) Then
            UsuCodigo = usuario
            UsuDescripcion = sentFuncion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", usuario, EmpCodigo)
            UsuNivel = sentFuncion.Descripcion_Tabla("NIVELCUENTA", "USUARIO", "CODUSUARIO", usuario, EmpCodigo)
            UsuPassword = TextBox2.Text
            EmpDescripcion = sentFuncion.Descripcion_Tabla("DESEMPRESA", "EMPRESA", "CODEMPRESA", EmpCodigo, EmpCodigo)
            SucDescripcion = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            Entrar = 1
            auditoria.Insertar(UsuCodigo, "ACCESO", "INGRESO", "Ingreso al sistema", SucCodigo, EmpCodigo)
            AccesoGuardar()
            Me.Close()
        Else
            auditoria.Insertar(Val(usuario & ""), "ACCESO", "RECHAZO", "Usuario o contraseña incorrectos: " & TextBox1.Text.Trim.ToUpper, SucCodigo, EmpCodigo)
            If usuario = 0 Then
                MsgBox("Usuario no existe...", MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground, "Acceso")
                TextBox1.Focus()
            Else
                MsgBox("Password incorrecto!      ", MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground, "Acceso")
                TextBox2.Focus()
            End If
            ' veces starts at 1 and is tested before it is incremented, so the third failure
            ' closes the window.
            If veces = 3 Then
                Me.Close()
            End If
            veces = veces + 1
        End If
    End Sub

End Class
