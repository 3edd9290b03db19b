Partial Public Class Inventario
    Inherits System.Windows.Forms.Form

End Class
