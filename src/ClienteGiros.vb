''' <summary>
''' Data of the receiver of a giro, asked after those of the sender (ClienteGirosR): the same
''' dialog with its own title.
''' </summary>
Public Class ClienteGiros
    Inherits ClienteGirosR

    Public Sub New()
        MyBase.New()
        Text = "Datos del Destinatario"
    End Sub
End Class
