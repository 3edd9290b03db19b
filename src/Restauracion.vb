' Restores a database from a backup file with the ONDABCK extension by passing its path to
' SentBackup.Backup.Restaurar. The path is stored in the Direccion field. The file dialog or the
' user's typing fills TextBox3, and cmdRestaurar_Click copies it into Direccion and checks that
' the file exists before calling Restaurar. F9 in the text box opens the dialog, Enter moves focus
' to the restore button, and Escape closes the form. Results are shown in message boxes.
Imports system.io
Imports System.Data.SqlClient
Public Class Restauracion

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the form when the typed character has code 27, the Escape key.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 27
                Me.Close()
        End Select
    End Sub

    Private Sub Restauracion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Clears the path box and gives it focus before the button tooltips are set.
        limpiar()
        Call Texto()

    End Sub


    Private Sub limpiar()
        TextBox3.Text = ""
        TextBox3.Focus()
    End Sub


    Private Sub Texto()
        Tool.SetToolTip(cmdRestaurar, "Restaura la Copia de Seguridad de la Base de Datos")
        Tool.SetToolTip(cmdSalir, "Abandona la pantalla")
        Tool.SetToolTip(cmdDirección, "Busca la Dirección para Exportar")
    End Sub


    Private Sub cmdDirección_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDirección.Click
        BuscarDireccion()
    End Sub

    Private Sub BuscarDireccion()
        dlDireccion.Title = "Abrir Copia de Seguridad"

        ' With these checks the dialog only accepts an existing file, so an OK result holds a path
        ' that existed at the moment it was picked.
        dlDireccion.CheckFileExists = True
        dlDireccion.CheckPathExists = True

        dlDireccion.Filter = "Archivos de Backup (*.ONDABCK)|*.ONDABCK"
        dlDireccion.FilterIndex = 1

        ' On Cancel, TextBox3 keeps its earlier text, so the warning below appears only if the box
        ' was already empty.
        If dlDireccion.ShowDialog() = DialogResult.OK Then
            TextBox3.Text = dlDireccion.FileName
            Direccion = dlDireccion.FileName
        End If

        If TextBox3.Text = "" Then
            Call Principal.Mensaje("No ha Seleccionado un directorio válido", Nothing)
        Else

        End If

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Enter only moves focus to the restore button and does not start the restore; character
        ' code 0 is marked handled and discarded.
        Select Case Asc(e.KeyChar)
            Case 13
                cmdRestaurar.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.F9 Then
            BuscarDireccion()
        End If

    End Sub

    Private Sub cmdRestaurar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRestaurar.Click
        ' Direccion is taken from TextBox3, which holds either a typed path or the file picked in
        ' the dialog. An empty path fails this check. It also catches a file removed after it was
        ' picked.
        Direccion = TextBox3.Text
        If Not File.Exists(Direccion) Then
            Call Principal.Mensaje("No existe el directorio del backup", Nothing)
            TextBox3.Focus()
            Exit Sub
        End If
        Restaurar()
    End Sub
    ''' <summary>
    ''' Restaurar reads Direccion without checking it, so callers must first validate it as
    ''' cmdRestaurar_Click does.
    ''' </summary>
    Dim Direccion As String
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' Success or failure comes from the Boolean that B.Restaurar returns; any exception becomes
    ''' one generic message and its details are not shown.
    ''' </summary>
    Public Sub Restaurar()
        Dim B As New SentBackup.Backup
        Try
            If (B.Restaurar(Direccion)) Then
                MsgBox("Restauración  realizada exitosamente....", MsgBoxStyle.Information, "Restaurar")
            Else
                MsgBox("No se ha podido realizar la Restauración de Copia de Seguridad...", MsgBoxStyle.Critical, "Restaurar")
            End If

        Catch ex As Exception
            MsgBox("Ha ocurrido un error grave durante la Restauración de Copia de Seguridad...", MsgBoxStyle.Critical, "Restaurar")

        End Try
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Each button turns LightSeaGreen while the mouse moves over it and goes back to black when
    ''' the mouse leaves.
    ''' </summary>
    Private Sub cmdSalir_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalir.MouseLeave
        Me.cmdSalir.ForeColor = Color.Black
    End Sub

    Private Sub cmdSalir_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdSalir.MouseMove
        Me.cmdSalir.ForeColor = Color.LightSeaGreen
    End Sub


    Private Sub cmdRestaurar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdRestaurar.MouseMove
        Me.cmdRestaurar.ForeColor = Color.LightSeaGreen
    End Sub

    Private Sub cmdRestaurar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRestaurar.MouseLeave
        Me.cmdRestaurar.ForeColor = Color.Black
    End Sub


    Private Sub frmImportacionVenta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
End Class
