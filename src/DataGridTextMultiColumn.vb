Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Column style that shows each row's value as wrapped, multi-line text.
''' </summary>
Public Class DataGridTextMultiColumn
    Inherits DataGridColumnStyle

    Private textbox As New TextBox
    Private isEditing As Boolean

    Public Sub New()
        textbox.Visible = False
        textbox.Multiline = True
        textbox.WordWrap = True
        textbox.AutoSize = True
    End Sub

    Protected Overloads Overrides Sub Abort(ByVal rowNum As Integer)
        ' Clearing the flag means a later Commit writes nothing for this cell.
        isEditing = False
        RemoveHandler textbox.TextChanged, AddressOf TextChanged
        Invalidate()
    End Sub

    ''' <summary>
    ''' Always returns True, even when writing the value fails, so the grid never keeps the cell in
    ''' edit mode.
    ''' </summary>
    Protected Overloads Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        ' Removes the temporary control from the grid
        ' ------------------------------------------------
        textbox.Bounds = Rectangle.Empty
        RemoveHandler textbox.TextChanged, AddressOf TextChanged
        AddHandler textbox.TextChanged, AddressOf TextChanged

        ' With no pending change, nothing is written back to the row.
        If isEditing = False Then
            Return True
        End If

        ' Update the value of the cell
        isEditing = False
        Try
            Dim file As String
            file = textbox.Text
            SetColumnValueAtRow(dataSource, rowNum, file)
        Catch
            ' Not sure when this would occur, but just in 
            ' case, we do nothing in the event of an exception
        End Try

        ' Invalidate the area of the column
        ' when the edit has been committed so that it 
        ' may be repainted to reflect the new value
        ' -----------------------------------------------
        Invalidate()

        Return True
    End Function

    Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal instantText As String, ByVal cellIsVisible As Boolean)
        ' No need to add a control as we don't really 
        ' want the user drawing the control ... 
    End Sub

    Protected Overloads Overrides Function GetPreferredSize(ByVal g As Graphics, ByVal value As Object) As Size
        Dim size As Size
        ' Row height follows the hidden textbox's height plus 4 pixels of padding; width is fixed
        ' at 100.
        size = New Size(100, textbox.Height + 4)
        Return size
    End Function

    Protected Overloads Overrides Function GetMinimumHeight() As Integer
        Return textbox.Height + 4
    End Function

    Protected Overloads Overrides Function GetPreferredHeight(ByVal g As Graphics, ByVal value As Object) As Integer
        Return textbox.Height + 4
    End Function

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer)
        Paint(g, bounds, source, rowNum, False)
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal alignToRight As Boolean)
        ' When no brushes are supplied, the background is red and the text is blue.
        Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
    End Sub

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        ' Get the column value of the cell we are going to Paint
        ' ------------------------------------------------------
        Dim valor As Object = GetColumnValueAtRow(source, rowNum)
        ' DBNull is turned into Nothing, so CStr gives an empty string and null cells draw as
        ' blank.
        If IsDBNull(valor) Then valor = Nothing
        Dim texto As String = CStr(valor)
        Dim rect As New Rectangle(bounds.X, bounds.Y, bounds.Width, bounds.Height)

        ' Give us some room to breath...
        ' --------------------------------
        g.FillRectangle(backBrush, rect)

        ' Re-dimension for our purposes
        ' -----------------------------
        rect.Offset(0, 2)
        ' Shifting down 2 and shrinking by 2 keeps the bottom edge in place, e.g. Y=10, H=40 gives
        ' Y=12, H=38.
        rect.Height = rect.Height - 2

        ' handle reading a null value
        ' ---------------------------------
        Try
            ' Drawing into a layout rectangle makes GDI+ wrap the text at word breaks and clip
            ' whatever does not fit.
            g.DrawString(texto, DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(rect.X, rect.Y, rect.Right, rect.Bottom))
        Catch ex As Exception

        End Try
    End Sub

    Protected Overloads Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
        MyBase.SetDataGridInColumn(value)

        ' The textbox belongs to one grid at a time, so it is detached from the previous grid
        ' first.
        If Not textbox.Parent Is Nothing Then
            ' Remove from Parent if already set
            ' ----------------------------------
            textbox.Parent.Controls.Remove(textbox)
        End If
        If Not value Is Nothing Then
            ' Add control to the Grids collection
            ' ------------------------------------
            value.Controls.Add(textbox)
        End If
    End Sub

    Private Sub TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Set the isEditing Flag to True and indicate 
        ' that we need to commit changes
        ' ----------------------------------------------
        Me.isEditing = True
        ' Setting the flag is what makes the next Commit write the text back.
        Me.ColumnStartedEditing(textbox)
    End Sub

End Class
