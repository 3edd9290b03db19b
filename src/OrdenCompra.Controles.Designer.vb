Partial Public Class OrdenCompra
    Inherits System.Windows.Forms.Form

    Friend WithEvents Linea3 As System.Windows.Forms.Label
    Friend WithEvents Linea4 As System.Windows.Forms.Label
    Friend WithEvents Linea6 As System.Windows.Forms.Label
    Friend WithEvents Linea1 As System.Windows.Forms.Label
    Friend WithEvents Linea2 As System.Windows.Forms.Label
    Friend WithEvents WinPopup1 As WinPopup.WinPopup
End Class
