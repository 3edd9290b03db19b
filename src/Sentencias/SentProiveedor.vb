Namespace Global.SentProiveedor
    ''' <summary>
    ''' Has no members, so an instance holds no data and runs no queries.
    ''' </summary>
    Public Class Proveedor
    End Class
End Namespace
