Imports Xunit
Imports System.Windows.Forms

Public Class InicioTests
    Private Function Login(ByVal usuario As String, ByVal clave As String) As Stock.Acceso
        Sesion.Iniciar()
        Stock.Principal.Entrar = 0
        Stock.Principal.UsuCodigo = 0
        Dim acceso As New Stock.Acceso
        acceso.Show()
        Sesion.Esperar()
        acceso.TextBox1.Text = usuario
        acceso.TextBox2.Text = clave
        acceso.btnAceptar.PerformClick()
        Sesion.Esperar()
        Return acceso
    End Function

    <Fact>
    Public Sub Login_ClaveCorrectaEntra()
        Dim acceso = Login("ADMIN", "admin")
        Assert.Equal(1L, Stock.Principal.Entrar)
        Assert.Equal(1L, Stock.Principal.UsuCodigo)
        Assert.Equal(1, Stock.Principal.UsuNivel)
        Assert.False(acceso.Visible)
    End Sub

    <Fact>
    Public Sub Login_ClaveIncorrectaNoEntra()
        Dim acceso = Login("ADMIN", "otra")
        Assert.Equal(0L, Stock.Principal.Entrar)
        Assert.Contains(Sesion.Mensajes, Function(m) m.Contains("Password incorrecto"))
        Assert.True(acceso.Visible)
        acceso.Close()
    End Sub
End Class
