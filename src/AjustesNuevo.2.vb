Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

End Class
