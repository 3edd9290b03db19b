' Builds the empty in-memory table layouts that the Ventas form keeps in three fields: two
' income-type detail tables and the sale line table. Each method creates a new DataTable, assigns
' it to its field and adds typed columns in a fixed order, so column ordinals follow the order of
' the Add calls. No key, uniqueness or null constraint is set, so rows may repeat or leave any
' column as DBNull. Calling a method again replaces the field with a new empty table, and any rows
' held before are no longer reachable through that field.
Imports System.Data.SqlClient

Partial Public Class Ventas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the 15-column layout for dtTipoIngreso: account, cost centre, movement and
    ''' expense-type codes with their numbers and descriptions, plus exempt and taxed amounts.
    ''' </summary>
    Private Sub MakeTableTipoIngreso()

        ' The new instance replaces whatever table the field held, so this must run before any
        ' code adds rows, and running it later drops the current rows from the field.
        dtTipoIngreso = New DataTable("dtDetalle")
        dtTipoIngreso.Clear()

        Dim column As DataColumn

        ' LIN has no unique constraint, so line numbers are not checked and two rows can share one
        ' value.
        column = New DataColumn("LIN", GetType(System.Int64))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("CODVENTA", GetType(System.Int64))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("CODPLANCUENTA", GetType(System.Int64))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("NUMPLANCUENTA", GetType(System.String))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("DESPLANCUENTA", GetType(System.String))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("CODCENTRO", GetType(System.Int64))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("NUMCENTRO", GetType(System.String))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("DESCENTRO", GetType(System.String))
        dtTipoIngreso.Columns.Add(column)

        ' Amounts are stored as text, so they compare as strings: "1500" sorts before "200". Code
        ' that adds or totals them has to convert each value first.
        column = New DataColumn("IMPORTEEXENTA", GetType(System.String))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("IMPORTEGRAVADA", GetType(System.String))
        dtTipoIngreso.Columns.Add(column)

        ' A Byte column accepts only 0 to 255, so assigning a value outside that range fails when
        ' the row is set.
        column = New DataColumn("MOVIMIENTO", GetType(System.Byte))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("DESMOVIMIENTO", GetType(System.String))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("CODTIPOGASTO", GetType(System.Int64))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("NUMTIPOGASTO", GetType(System.String))
        dtTipoIngreso.Columns.Add(column)

        column = New DataColumn("DESTIPOGASTO", GetType(System.String))
        dtTipoIngreso.Columns.Add(column)

    End Sub

    ''' <summary>
    ''' Gives dtTipoIngreso_Aux the same first 15 columns as MakeTableTipoIngreso, with the same
    ''' names, types and order, and then adds CODSUCURSAL at ordinal 15. Rows can therefore be
    ''' matched by name, or by position for ordinals 0 to 14. A row brought in from the 15-column
    ''' table leaves CODSUCURSAL as DBNull.
    ''' </summary>
    Private Sub MakeTableTipoIngresoAux()

        ' The table name "dtDetalle" is the same one MakeTableTipoIngreso uses, so the two tables
        ' cannot be told apart by TableName.
        dtTipoIngreso_Aux = New DataTable("dtDetalle")
        dtTipoIngreso_Aux.Clear()

        Dim column As DataColumn

        column = New DataColumn("LIN", GetType(System.Int64))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("CODVENTA", GetType(System.Int64))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("CODPLANCUENTA", GetType(System.Int64))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("NUMPLANCUENTA", GetType(System.String))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("DESPLANCUENTA", GetType(System.String))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("CODCENTRO", GetType(System.Int64))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("NUMCENTRO", GetType(System.String))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("DESCENTRO", GetType(System.String))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("IMPORTEEXENTA", GetType(System.String))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("IMPORTEGRAVADA", GetType(System.String))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("MOVIMIENTO", GetType(System.Byte))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("DESMOVIMIENTO", GetType(System.String))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("CODTIPOGASTO", GetType(System.Int64))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("NUMTIPOGASTO", GetType(System.String))
        dtTipoIngreso_Aux.Columns.Add(column)

        column = New DataColumn("DESTIPOGASTO", GetType(System.String))
        dtTipoIngreso_Aux.Columns.Add(column)

        ' Here CODSUCURSAL is Int64, while detVentas stores CodSucursal as String, so moving a
        ' value between the two needs a conversion.
        column = New DataColumn("CODSUCURSAL", GetType(System.Int64))
        dtTipoIngreso_Aux.Columns.Add(column)

    End Sub
    ''' <summary>
    ''' Builds the 31-column sale line layout in detVentas. Lin, CodLinea and CodPrioridad are Int64
    ''' and CantidadAux is Decimal. Every other column, including quantity, prices, costs,
    ''' percentages and tax, is String.
    ''' </summary>
    Private Sub MakeTable()

        detVentas = New DataTable("detVentas")

        Dim column As DataColumn

        column = New DataColumn("Lin", GetType(System.Int64))
        detVentas.Columns.Add(column)

        column = New DataColumn("CodProducto", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("CodLinea", GetType(System.Int64))
        detVentas.Columns.Add(column)

        column = New DataColumn("CodPrioridad", GetType(System.Int64))
        detVentas.Columns.Add(column)

        column = New DataColumn("CodigoBarra", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("NumPrioridad", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Descripcion", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("CodMonedaProducto", GetType(System.String))
        detVentas.Columns.Add(column)

        ' Cantidad is text, while CantidadAux is the Decimal column, so numeric work on quantities
        ' reads CantidadAux or converts Cantidad.
        column = New DataColumn("Cantidad", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Precioventabruto", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Precioventaneto", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Precioventalista", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Costopromedio", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("UltimoCosto", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("PorIva", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("PorDesc", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Porcencomi", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Descuento", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Exenta", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Gravada", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Iva", GetType(System.String))
        detVentas.Columns.Add(column)

        ' CodSucursal is String here, so a numeric code such as 3 is held as "3".
        column = New DataColumn("CodSucursal", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("DesSucursal", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Rangos", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("NumCelular", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("CodProductoPromocion", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("CodSubCat", GetType(System.String))
        detVentas.Columns.Add(column)

        ' CantidadAux is the only Decimal column in the table, so it can be summed or compared
        ' numerically without parsing.
        column = New DataColumn("CantidadAux", GetType(System.Decimal))
        detVentas.Columns.Add(column)

        ' The expiry date is stored as free text, so the column neither checks the format nor
        ' sorts chronologically.
        column = New DataColumn("FechaVcto", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("Lote", GetType(System.String))
        detVentas.Columns.Add(column)

        column = New DataColumn("CodSubCatPromocion", GetType(System.String))
        detVentas.Columns.Add(column)

    End Sub
End Class
