Namespace Global.ClassLibrary1

    ''' <summary>
    ''' Principal creates one and calls nothing on it: passwords are kept and read back in the
    ''' database itself (dbo.fnLeeClave), not here.
    ''' </summary>
    Public Class ClassEncryp
    End Class

End Namespace
