Imports System.Net
Imports System.Net.Sockets
Imports Xunit

Public Class TcpTests
    ' A listener on this machine answers what it receives, so MensajeTcp's round trip can be seen.
    <Fact>
    Public Sub MensajeTcp_EnviaYDevuelveLaRespuesta()
        ' Port 0 lets the system pick a free loopback port, which is then read back from
        ' LocalEndpoint so the client call targets exactly this listener.
        Dim escucha As New TcpListener(IPAddress.Loopback, 0)
        escucha.Start()
        Dim puerto As Integer = CType(escucha.LocalEndpoint, IPEndPoint).Port
        Dim recibido As String = Nothing
        ' The server runs on a pool thread because AcceptTcpClient blocks; it serves one
        ' connection, does a single read of at most 256 bytes and answers with "OK:" followed by
        ' what it read.
        Dim servidor = System.Threading.Tasks.Task.Run(
            Sub()
                Using cliente = escucha.AcceptTcpClient()
                    Dim ns = cliente.GetStream()
                    Dim buffer(255) As Byte
                    Dim n = ns.Read(buffer, 0, buffer.Length)
                    recibido = System.Text.Encoding.ASCII.GetString(buffer, 0, n)
                    Dim respuesta = System.Text.Encoding.ASCII.GetBytes("OK:" & recibido)
                    ns.Write(respuesta, 0, respuesta.Length)
                End Using
            End Sub)
        Dim resultado As String = New Stock.comunicaciones.Tcp().MensajeTcp("127.0.0.1", puerto.ToString(), "HOLA", 5000, 5000)
        ' Waiting for the server task before asserting makes sure recibido has been written; Stop
        ' then frees the port.
        servidor.Wait(5000)
        escucha.Stop()
        Assert.Equal("HOLA", recibido)
        ' Trailing NUL characters are trimmed first, so the check holds even if the reply comes
        ' back padded with zeros.
        Assert.Equal("OK:HOLA", resultado.TrimEnd(ChrW(0)))
    End Sub

    ' A server that only acknowledges leaves no reply to show.
    <Fact>
    Public Sub MensajeTcp_AcuseDeReciboNoDevuelveNada()
        Dim escucha As New TcpListener(IPAddress.Loopback, 0)
        escucha.Start()
        Dim puerto As Integer = CType(escucha.LocalEndpoint, IPEndPoint).Port
        Dim servidor = System.Threading.Tasks.Task.Run(
            Sub()
                Using cliente = escucha.AcceptTcpClient()
                    Dim ns = cliente.GetStream()
                    Dim buffer(255) As Byte
                    ns.Read(buffer, 0, buffer.Length)
                    ' The server answers with this fixed text, and the test expects MensajeTcp to
                    ' return Nothing for it rather than the text itself.
                    Dim respuesta = System.Text.Encoding.ASCII.GetBytes("Aknowloedge")
                    ns.Write(respuesta, 0, respuesta.Length)
                End Using
            End Sub)
        Dim resultado As String = New Stock.comunicaciones.Tcp().MensajeTcp("127.0.0.1", puerto.ToString(), "HOLA", 5000, 5000)
        servidor.Wait(5000)
        escucha.Stop()
        Assert.Null(resultado)
    End Sub

    <Fact>
    Public Sub MensajeTcp_SinTextoNoConecta()
        ' Text made only of spaces must give Nothing even though nothing listens on port 1, and
        ' the 100 ms timeouts keep the test short.
        Assert.Null(New Stock.comunicaciones.Tcp().MensajeTcp("127.0.0.1", "1", "   ", 100, 100))
    End Sub

    <Fact>
    Public Sub MensajeTcp_SinServidorDevuelveError()
        ' A listener is started and stopped at once, so the port was free a moment ago and now
        ' nobody listens on it.
        Dim escucha As New TcpListener(IPAddress.Loopback, 0)
        escucha.Start()
        Dim puerto As Integer = CType(escucha.LocalEndpoint, IPEndPoint).Port
        escucha.Stop()
        Dim resultado As String = New Stock.comunicaciones.Tcp().MensajeTcp("127.0.0.1", puerto.ToString(), "HOLA", 1000, 1000)
        ' A refused connection comes back as a string starting with "Error:", not as an exception.
        Assert.StartsWith("Error:", resultado)
    End Sub
End Class
