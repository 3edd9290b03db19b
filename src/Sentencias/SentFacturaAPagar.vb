Namespace Global.SentFacturaAPagar
    ''' <summary>
    ''' Has no members, so callers can only create it and use what Object gives.
    ''' </summary>
    Public Class FacturaAPagar
    End Class
End Namespace
