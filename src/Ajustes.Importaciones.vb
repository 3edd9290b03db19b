Imports System.IO.IsolatedStorage
Imports Stock.BD
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Partial Public Class Ajustes
    Inherits System.Windows.Forms.Form

End Class
