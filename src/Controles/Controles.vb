Namespace Global.TxtMoneda
    Public Class TxtMoneda
        Inherits System.Windows.Forms.TextBox
    End Class
End Namespace
Namespace Global.Fecha
    Public Class Fecha
        Inherits System.Windows.Forms.TextBox
    End Class
End Namespace
Namespace Global.TextConta
    Public Class TxtConta
        Inherits System.Windows.Forms.TextBox
    End Class
End Namespace
Namespace Global.cmdNuevo
    Public Class cmdNuevo
        Inherits System.Windows.Forms.Button
    End Class
End Namespace
Namespace Global.cmdCargar
    Public Class cmdCargar
        Inherits System.Windows.Forms.Button
    End Class
End Namespace
Namespace Global.cmdBorrar
    Public Class cmdBorrar
        Inherits System.Windows.Forms.Button
    End Class
End Namespace
Namespace Global.cmdGrabar
    Public Class cmdGrabar
        Inherits System.Windows.Forms.Button
    End Class
End Namespace
Namespace Global.WinPopup
    Public Class WinPopup
        Inherits System.Windows.Forms.UserControl
    End Class
End Namespace
