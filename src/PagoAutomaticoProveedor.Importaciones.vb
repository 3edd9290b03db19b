Imports System.Data.SqlClient
Imports LaMarvin.Windows.Forms
Imports System
Imports System.Windows.Forms
Imports funcion


Partial Public Class PagoAutomaticoProveedor
    Inherits System.Windows.Forms.Form

End Class
