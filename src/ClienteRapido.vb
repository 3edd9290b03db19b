''' <summary>
''' Quick entry of a new customer from the sales screens ('+' in the customer box): number
''' (TextBox1), first name (TextBox2) and surname (TextBox3). Aceptar returns OK once the three are
''' filled; the caller then takes the number and loads the customer. codSucursal and codVendedor
''' are the branch and seller of the sale that opened it.
''' </summary>
Public Class ClienteRapido
    Inherits System.Windows.Forms.Form

    Public codSucursal As Long
    Public codVendedor As Long
    Friend WithEvents TextBox1 As New TextBox
    Friend WithEvents TextBox2 As New TextBox
    Friend WithEvents TextBox3 As New TextBox
    Friend WithEvents cmdAceptar As New Button
    Friend WithEvents cmdCancelar As New Button

    Public Sub New()
        MyBase.New()
        Text = "Cliente Nuevo"
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 150)
        Dim titulos() As String = {"Número", "Nombre", "Apellido"}
        Dim cajas() As TextBox = {TextBox1, TextBox2, TextBox3}
        For i As Integer = 0 To 2
            Dim titulo As New Label
            titulo.Text = titulos(i)
            titulo.SetBounds(10, 12 + i * 30, 80, 20)
            cajas(i).SetBounds(95, 10 + i * 30, 250, 20)
            cajas(i).CharacterCasing = CharacterCasing.Upper
            Controls.Add(titulo)
            Controls.Add(cajas(i))
        Next
        cmdAceptar.Text = "&Aceptar"
        cmdAceptar.SetBounds(170, 110, 85, 26)
        cmdCancelar.Text = "&Cancelar"
        cmdCancelar.SetBounds(260, 110, 85, 26)
        cmdCancelar.DialogResult = Windows.Forms.DialogResult.Cancel
        Controls.Add(cmdAceptar)
        Controls.Add(cmdCancelar)
        AcceptButton = cmdAceptar
        CancelButton = cmdCancelar
    End Sub

    Private Sub cmdAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        For Each caja As TextBox In New TextBox() {TextBox1, TextBox2, TextBox3}
            If caja.Text.Trim = "" Then
                MsgBox("Complete los datos del Cliente", MsgBoxStyle.Exclamation, Text)
                caja.Focus()
                Exit Sub
            End If
        Next
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
