' Sends one ASCII message to a TCP host and returns the single reply as a string. Failures come
' back as text starting with "Error:", not as exceptions.
Imports System.Net.Sockets
Imports System.IO
Imports System.Text
Imports System.Timers

Namespace comunicaciones
Public Class Tcp
    Public Function MensajeTcp(ByVal Ip As String, ByVal port As String, ByVal Envio As String, ByVal tc As Integer, ByVal tco As Integer)
        Dim client As New System.Net.Sockets.TcpClient()
        Dim ns As NetworkStream
        Dim result As String
        Dim returndata(), messagedata() As Byte
        Dim mm As String
        Try
            ' Blank or all-space input returns Nothing without connecting.
            If Trim(Envio) = Nothing Then
                Return Nothing
            End If

            ' Timeouts are in milliseconds and bound the write and read below.
            client.SendTimeout = tc
            client.ReceiveTimeout = tco

            client.Connect(Ip, port)
            ns = client.GetStream

            If ns.CanWrite And ns.CanRead Then
                messagedata = New System.Text.ASCIIEncoding().GetBytes(Envio)
                ns.Write(messagedata, 0, messagedata.Length)
                ReDim returndata(client.ReceiveBufferSize)
                ' One read only, so a longer or split reply is cut. Only the bytes
                ' actually read are decoded.
                Dim leidos As Integer = ns.Read(returndata, 0, client.ReceiveBufferSize)
                mm = System.Text.ASCIIEncoding.ASCII.GetString(returndata, 0, leidos)
                ' An exact "Aknowloedge" reply leaves result unassigned, so Nothing is returned.
                If mm <> "Aknowloedge" Then result = mm
            Else
                If Not ns.CanRead Then
                    result = "Error:You can not write data to this stream" & vbCrLf
                    client.Close()
                Else
                    If Not ns.CanWrite Then
                        result = "Error:You can not read data from this stream" & vbCrLf
                        client.Close()
                    End If
                End If
            End If
        Catch ef As Exception
            ' Connection failures, timeouts and an unconvertible port string all end here.
            result = "Error:" & ef.ToString & vbCrLf
        Finally
            ' Runs on every path, including the early blank-message return.
            client.Close()
        End Try
        Return result
    End Function
End Class
End Namespace
