Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports LaMarvin.Windows.Forms


Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form
End Class
