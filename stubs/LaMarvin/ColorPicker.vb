' Stand-in for LaMarvin.Windows.Forms.ColorPicker (a third-party control that can't be had here).
Namespace LaMarvin.Windows.Forms
    Public Class ColorPicker
        Inherits System.Windows.Forms.Control
        Public Event ColorChanged As System.EventHandler
    End Class
End Namespace
