' Lets the user pick or type a destination folder and then runs a database backup through
' SentBackup.Backup. The folder comes from the folder dialog (button or F9) or is typed into
' TextBox3. cmdBackup_Click copies the textbox into the shared Direccion field and checks that the
' folder exists before HacerBackup runs. HacerBackup passes Direccion and both checkbox states to
' the backup call and reports the result in a message box.
Imports SentBackup.Backup

Public Class Backup
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 27 Then Me.Close()
    End Sub

    Private Sub Backup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing runs before tooltips, so the form opens with an empty path and focus in
        ' TextBox3.
        Call limpiar()
        Call Texto()
    End Sub
    Private Sub limpiar()
        TextBox3.Text = ""
        TextBox3.Focus()
    End Sub
    Private Sub Texto()
        Tool.SetToolTip(cmdBackup, "Realiza la Copia de Seguridad de la Base de Datos")
        Tool.SetToolTip(cmdSalir, "Abandona la pantalla")
        Tool.SetToolTip(cmdDirección, "Busca la Dirección para Exportar")
    End Sub
    Private Sub cmdDirección_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDirección.Click
        Call BuscarDireccion()
    End Sub
    Private Sub BuscarDireccion()
        dlBackup.Description = "Hacer Copia de Seguridad a: "
        dlBackup.RootFolder = Environment.SpecialFolder.MyComputer
        dlBackup.ShowNewFolderButton = True
        ' Only OK updates the path, so cancelling leaves any earlier path in TextBox3.
        If dlBackup.ShowDialog() = DialogResult.OK Then
            TextBox3.Text = dlBackup.SelectedPath
            Direccion = dlBackup.SelectedPath
        End If
        ' In VB a string equals Nothing when it is empty, so cancelling the dialog on an empty box
        ' shows this message.
        If TextBox3.Text = Nothing Then
            Call Principal.Mensaje("No ha Seleccionado directorio Válido para la Copia de Seguridad", Nothing)
        Else

        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        ' Enter only moves focus to the backup button; the backup still needs a click.
        If Tecla = 13 Then cmdBackup.Focus()
        ' A keystroke whose character code is 0 is marked handled and so never reaches the
        ' textbox.
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.F9 Then
            Call BuscarDireccion()
        End If
    End Sub

    Private Sub cmdBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackup.Click
        ' Direccion is taken from TextBox3, which holds either a typed path or the folder
        ' picked in the dialog. An empty path makes Directory.Exists return
        ' False.
        Direccion = TextBox3.Text
        If IO.Directory.Exists(Direccion) = False Then
            Call Principal.Mensaje("No existe el directorio del backup", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If
        Call HacerBackup()
    End Sub
    ''' <summary>
    ''' Direccion is set by the dialog but overwritten from TextBox3 on each backup click, so typed
    ''' edits take precedence.
    ''' </summary>
    Private Dim Direccion, Color1, Color2 As String
    Public Sub HacerBackup()
        Dim Backup As New SentBackup.Backup
        Try
            ' A False result shows a failure message. Any exception shows one generic error, and
            ' its details are not kept.
            If Backup.Backup(Direccion, CheckBox1.Checked, CheckBox2.Checked) = True Then
                MsgBox("Copia de Seguridad realizada exitosamente....", MsgBoxStyle.Information, "Copia de Seguridad")
            Else
                MsgBox("No se ha podido realizar la Copia de Seguridad...", MsgBoxStyle.Critical, "Copia de Seguridad")
            End If
        Catch ex As Exception
            MsgBox("Ha ocurrido un error grave durante la Copia de Seguridad...", MsgBoxStyle.Critical, "Copia de Seguridad")
        End Try
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalir.MouseLeave
        ' MouseMove sets the highlight colour and MouseLeave restores black, giving a hover effect
        ' on each button.
        cmdSalir.ForeColor = Color.Black
    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdSalir.MouseMove
        cmdSalir.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdBackup_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdBackup.MouseMove
        cmdBackup.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdBackup_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBackup.MouseLeave
        cmdBackup.ForeColor = Color.Black
    End Sub

    Private Sub frmImportacionVenta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form from this form-level key handler.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class
