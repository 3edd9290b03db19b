Imports SentCatalogo

' Report data for the screens of "Catálogos de producto": the company's rows, tipo 1 in order of
' number and any other in order of description; TITULO is the title the screen gives (the name
' the company uses for the catalogue, PRODUCTO1..5, where it has one).
Namespace Global.SentInformes
    Partial Public Class Informes
        ' The number and description of a catalogue, with the report's title.
        Private Function CatalogoProducto(ByVal tabla As String, ByVal numero As String, ByVal descripcion As String, ByVal titulo As String, ByVal tipo As Integer) As DataSet
            Return Listado(tabla, "SELECT " & Q(titulo) & " AS TITULO, " & numero & ", " & descripcion & " FROM " & tabla & " WHERE CODEMPRESA = " & empCodigo, numero, descripcion, tipo)
        End Function
        Public Function infCategoria(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Return CatalogoProducto("CATEGORIAPRODUCTO", "NUMCATEGORIA", "DESCATEGORIA", p2, tipo)
        End Function
        Public Function infColor(ByVal tipo As Integer, ByVal PRODUCTO4 As String) As DataSet
            Return CatalogoProducto("COLOR", "NUMCOLOR", "DESCOLOR", PRODUCTO4, tipo)
        End Function
        Public Function infEstadoProducto(ByVal tipo As Integer) As DataSet
            Return CatalogoProducto("ESTADOPRODUCTO", "NUMESTADOPRODUCTO", "DESESTADOPRODUCTO", "Estado del Producto", tipo)
        End Function
        Public Function infFamilia(ByVal p1 As Byte, ByVal PRODUCTO1 As String) As DataSet
            Return Listado("FAMILIA", "SELECT " & Q(PRODUCTO1) & " AS TITULO, NUMFAMILIA, DESFAMILIA, COMPRA, VENTA, PORCENTAJECOMISION FROM FAMILIA WHERE CODEMPRESA = " & empCodigo, "NUMFAMILIA", "DESFAMILIA", p1)
        End Function
        Public Function infLinea(ByVal tipo As Integer, ByVal titulo As String) As DataSet
            Return CatalogoProducto("LINEA", "NUMLINEA", "DESLINEA", titulo, tipo)
        End Function
        Public Function infMarca(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Return CatalogoProducto("MARCA", "NUMMARCA", "DESMARCA", p2, tipo)
        End Function
        Public Function infRubro(ByVal tipo As Integer, ByVal PRODUCTO3 As String) As DataSet
            Return CatalogoProducto("RUBRO", "NUMRUBRO", "DESRUBRO", PRODUCTO3, tipo)
        End Function
        Public Function infSubCategoria(ByVal tipo As Integer, ByVal p2 As String) As DataSet
            Return CatalogoProducto("SUBCATEGORIAPRODUCTO", "NUMSUBCATEGORIA", "DESSUBCATEGORIA", p2, tipo)
        End Function
        Public Function infTalle(ByVal tipo As Integer, ByVal PRODUCTO5 As String) As DataSet
            Return CatalogoProducto("TALLE", "NUMTALLE", "DESTALLE", PRODUCTO5, tipo)
        End Function
        Public Function infUnidadMedida(ByVal p1 As Byte) As DataSet
            Return CatalogoProducto("UNIDADMEDIDA", "NUMMEDIDA", "DESMEDIDA", "Unidad de Medida", p1)
        End Function
    End Class
End Namespace
