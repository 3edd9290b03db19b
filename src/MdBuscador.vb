' Opens modal search dialogs over database tables and hands the chosen row back through public
' module fields rather than return values. Each routine resets the output fields and sets shared
' table and column names. It also sets the dialog's where, group-by, having and extra-column
' properties, then shows the form modally. The selected row is copied out only when the dialog
' closes with OK, so a cancelled search leaves the fields it reset holding "0".
' Buscar_Tabla_Complejo puts a filter dialog in front of the grid, the two F9 routines replace
' most arguments with a fixed product query, and Buscar_Tabla_Dig uses a second grid form that
' also takes campoTop.
Imports Stock.Principal

Module MdBuscador

    ''' <summary>
    ''' Code, number and description of the selected row, written only after an OK result and read
    ''' by callers once the search routine has returned; each search overwrites the previous one's
    ''' values.
    ''' </summary>
    Public Campo_clave_tablas As String
    Public Campo_numero_tablas As String
    Public Campo_descripcion_tablas As String


    ''' <summary>
    ''' Extra columns of the selected row; every routine fills Campo1 to Campo4, while Campo5_clave
    ''' is reset and filled only by Buscar_TablaF9COPIA and Buscar_Tabla_Dig.
    ''' </summary>
    Public Campo1_clave As String
    Public Campo2_clave As String
    Public Campo3_clave As String
    Public Campo4_clave As String
    Public Campo5_clave As String

    ''' <summary>
    ''' Passed unchanged to the second grid form's codigotop property; nothing in this module clears
    ''' it, so a value set before one call of Buscar_Tabla_Dig stays for later calls.
    ''' </summary>
    Public campoTop As String = ""

    Public Sub Buscar_Tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "")

        Dim buscador As BuscadoresGrilla
        buscador = New BuscadoresGrilla
        ' Assigning the integer 0 to these String fields stores the text "0" through implicit
        ' conversion, so after a cancelled dialog callers find "0", not an empty string.
        Campo_clave_tablas = 0
        Campo_numero_tablas = 0
        Campo_descripcion_tablas = 0

        Campo1_clave = 0
        Campo2_clave = 0
        Campo3_clave = 0
        Campo4_clave = 0

        ' Table and column names go into shared variables rather than form properties; they are
        ' assigned before ShowDialog, so anything reading them while the dialog is open sees this
        ' search's table and columns.
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        buscador.Titulo_Buscador = Titulo_Buscador
        buscador.sentencia_where = sentencia_where
        buscador.group_by = group_by
        buscador.having = having
        buscador.opCampo1 = opCampo1
        buscador.opCampo2 = opCampo2
        buscador.opCampo3 = opCampo3
        buscador.opCampo4 = opCampo4
        buscador.opCampo1Text = opCampo1Text
        buscador.opCampo2Text = opCampo2Text
        buscador.opCampo3Text = opCampo3Text
        buscador.opCampo4Text = opCampo4Text

        buscador.PrimerasPalabras = PrimerasPalabras
        ' ShowDialog blocks until the form closes; its selection is copied only when DialogResult
        ' is OK, otherwise the values reset above remain.
        buscador.ShowDialog()

        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            ' ResultadoBusqueda bundles the chosen row; its members are copied into the module
            ' fields so they remain available after the form is disposed below.
            Dim result As parametros = buscador.ResultadoBusqueda
            Campo_clave_tablas = result.CodigoBuscar
            Campo_numero_tablas = result.NumeroBuscar
            Campo_descripcion_tablas = result.DescripcionBuscar

            Campo1_clave = result.Campo1
            Campo2_clave = result.Campo2
            Campo3_clave = result.Campo3
            Campo4_clave = result.Campo4
        End If

        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is released
        ' here once its result has been read.
        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Two-stage search: a filter form gathers a condition first, and only if it returns OK is the
    ''' grid opened with that condition in front of its where clause; cancelling the filter skips
    ''' the grid entirely and leaves the outputs at "0".
    ''' </summary>
    Public Sub Buscar_Tabla_Complejo(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "")

        Dim llama_filtro As FiltroGarteRo
        llama_filtro = New FiltroGarteRo

        llama_filtro.Titulo_Buscador = Titulo_Buscador

        Campo_clave_tablas = 0
        Campo_numero_tablas = 0
        Campo_descripcion_tablas = 0

        Campo1_clave = 0
        Campo2_clave = 0
        Campo3_clave = 0
        Campo4_clave = 0

        ' The filter form receives the same code, description and number column names and the same
        ' extra-column expressions that the grid gets below.
        llama_filtro.Codigo = nombre_campo_codigo
        llama_filtro.Descripcion = nombre_campo_descripcion
        llama_filtro.NumCodigo = nombre_campo_numcodigo
        llama_filtro.opCampo1 = opCampo1
        llama_filtro.opCampo2 = opCampo2
        llama_filtro.opCampo3 = opCampo3
        llama_filtro.opCampo4 = opCampo4
        llama_filtro.opCampo1Text = opCampo1Text
        llama_filtro.opCampo2Text = opCampo2Text
        llama_filtro.opCampo3Text = opCampo3Text
        llama_filtro.opCampo4Text = opCampo4Text

        ' The filter's result is tested from ShowDialog's return value, while the grid below is
        ' checked through its DialogResult property after closing; both hold the same value.
        If llama_filtro.ShowDialog = System.Windows.Forms.DialogResult.OK Then

            Dim buscador As BuscadoresGrilla
            buscador = New BuscadoresGrilla

            Campo_clave_tablas = 0
            Campo_numero_tablas = 0
            Campo_descripcion_tablas = 0

            Campo1_clave = 0
            Campo2_clave = 0
            Campo3_clave = 0
            Campo4_clave = 0

            CodigoBus = nombre_campo_codigo
            NumCodigoBus = nombre_campo_numcodigo
            DescripcionBus = nombre_campo_descripcion
            NombretablaBus = nombre_tabla

            buscador.Titulo_Buscador = Titulo_Buscador
            ' The trimmed filter sentence is joined to the caller's condition with AND; for
            ' example a filter sentence " ESTADO = 1 " and sentencia_where "TIPO = 2" give "ESTADO
            ' = 1 AND TIPO = 2". A blank or all-space sentencia_where takes the Else branch, which
            ' appends a clause ending in "CODEMPRESA = " like the fixed where clauses of the F9
            ' routines.
            If Not sentencia_where.Trim = "" Then
                buscador.sentencia_where = llama_filtro.sentencia.Trim + " " + "AND" + " " + sentencia_where
            Else
                buscador.sentencia_where = llama_filtro.sentencia.Trim + " " + "AND" + " " + "CODEMPRESA = "
            End If
            buscador.group_by = group_by
            buscador.having = having
            buscador.opCampo1 = opCampo1
            buscador.opCampo2 = opCampo2
            buscador.opCampo3 = opCampo3
            buscador.opCampo4 = opCampo4
            buscador.opCampo1Text = opCampo1Text
            buscador.opCampo2Text = opCampo2Text
            buscador.opCampo3Text = opCampo3Text
            buscador.opCampo4Text = opCampo4Text

            buscador.PrimerasPalabras = PrimerasPalabras
            buscador.ShowDialog()

            If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim result As parametros = buscador.ResultadoBusqueda
                Campo_clave_tablas = result.CodigoBuscar
                Campo_numero_tablas = result.NumeroBuscar
                Campo_descripcion_tablas = result.DescripcionBuscar

                Campo1_clave = result.Campo1
                Campo2_clave = result.Campo2
                Campo3_clave = result.Campo3
                Campo4_clave = result.Campo4
            End If

            buscador.Dispose()
        End If

        ' The filter form is disposed whether or not it returned OK, after the grid it fed has
        ' already been disposed.
        llama_filtro.Dispose()
    End Sub


    ''' <summary>
    ''' Ignores the table, column, where, group-by and extra-column arguments and searches active
    ''' products with their summed branch stock; only Titulo_Buscador, having and PrimerasPalabras
    ''' reach the form.
    ''' </summary>
    Public Sub Buscar_TablaF9(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "", Optional ByVal opcion As Integer = 0)
        'para cargar el buscador del f9 pero como cadena de buscador via txt

        Dim buscador As BuscadorF9
        buscador = New BuscadorF9

        Campo_clave_tablas = 0
        Campo_numero_tablas = 0
        Campo_descripcion_tablas = 0

        Campo1_clave = 0
        Campo2_clave = 0
        Campo3_clave = 0
        Campo4_clave = 0

        ' TOP 500 is carried inside the code-column string, so a query that places this column
        ' first in its select list returns at most 500 rows.
        CodigoBus = "TOP 500 P.CODPRODUCTO"
        NumCodigoBus = "P.CODIGOBARRA"
        DescripcionBus = "P.DESPRODUCTO"
        ' The inner join keeps only products with at least one PRODUCTOSUCURSAL row, and grouping
        ' turns their several branch rows into one row per product.
        NombretablaBus = "PRODUCTOS P INNER JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = P.CODPRODUCTO"

        buscador.Titulo_Buscador = Titulo_Buscador
        buscador.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = "
        ' Each plain product column that is selected is listed here because opCampo4 contains
        ' SUM(PS.CANTIDAD); SQL Server rejects a grouped query whose select list holds a bare
        ' column missing from GROUP BY.
        buscador.group_by = "P.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, P.STOCKPAQUETE, P.CANTIDAD, P.PORCENCANTIDAD, P.STOCKMAXIMO, P.STOCKMINIMO"
        buscador.having = having
        ' STR turns each number into text and ISNULL supplies 0 when the product value is NULL;
        ' STR(P.PORCENCANTIDAD,2) keeps two characters and no decimals, so 15.5 shows as "16" and
        ' 100 as "**".
        buscador.opCampo1 = "ISNULL(STR(P.STOCKPAQUETE), 0)"
        buscador.opCampo2 = "ISNULL(STR(P.CANTIDAD),0)"
        buscador.opCampo3 = "ISNULL(STR(P.PORCENCANTIDAD,2),0)"
        ' This one slot adds several columns at once: summed branch stock as EXISTENCIA, a
        ' constant 0 as REPOSICION, STOCKMAXIMO as CAMPO5 and STOCKMINIMO as the last, unaliased
        ' column, which the "Stock Min." caption labels.
        buscador.opCampo4 = "ISNULL(STR(SUM(PS.CANTIDAD)),0) AS EXISTENCIA, 0 AS REPOSICION, ISNULL(STR(P.STOCKMAXIMO),0) AS CAMPO5, ISNULL(STR(P.STOCKMINIMO),0)"
        buscador.opCampo1Text = "S. Paquete"
        buscador.opCampo2Text = "Cant. p/Desc."
        buscador.opCampo3Text = " %Desc."
        buscador.opCampo4Text = "Stock Min."


        buscador.PrimerasPalabras = PrimerasPalabras
        buscador.ShowDialog()

        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = buscador.ResultadoBusqueda
            Campo_clave_tablas = result.CodigoBuscar
            Campo_numero_tablas = result.NumeroBuscar
            Campo_descripcion_tablas = result.DescripcionBuscar

            Campo1_clave = result.Campo1
            Campo2_clave = result.Campo2
            Campo3_clave = result.Campo3
            Campo4_clave = result.Campo4

        End If

        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Same fixed product search as Buscar_TablaF9, but with a fifth extra column for the original
    ''' code and no summed stock column.
    ''' </summary>
    Public Sub Buscar_TablaF9COPIA(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal opCampo5 As String = "", Optional ByVal opCampo5Text As String = "", Optional ByVal PrimerasPalabras As String = "", Optional ByVal opcion As Integer = 0)
        Dim buscador As BuscadorF9
        buscador = New BuscadorF9

        Campo_clave_tablas = 0
        Campo_numero_tablas = 0
        Campo_descripcion_tablas = 0

        Campo1_clave = 0
        Campo2_clave = 0
        Campo3_clave = 0
        Campo4_clave = 0
        Campo5_clave = 0

        CodigoBus = "TOP 500 P.CODPRODUCTO"
        NumCodigoBus = "P.CODIGOBARRA"
        DescripcionBus = "P.DESPRODUCTO"
        ' The left outer join also keeps products with no PRODUCTOSUCURSAL row; since nothing from
        ' PS is selected or summed, grouping folds the repeated rows of a product found in several
        ' branches into one.
        NombretablaBus = "PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON PS.CODPRODUCTO = P.CODPRODUCTO"

        buscador.Titulo_Buscador = Titulo_Buscador
        buscador.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA = "
        ' CODIGOORIGINAL joins the grouping because opCampo5 selects it without an aggregate.
        buscador.group_by = "P.CODPRODUCTO, P.CODIGOBARRA, P.DESPRODUCTO, P.STOCKPAQUETE, P.CANTIDAD, P.PORCENCANTIDAD, P.STOCKMAXIMO, P.STOCKMINIMO,P.CODIGOORIGINAL"
        buscador.having = having
        buscador.opCampo1 = "ISNULL(STR(P.STOCKPAQUETE), 0)"
        buscador.opCampo2 = "ISNULL(STR(P.CANTIDAD),0)"
        buscador.opCampo3 = "ISNULL(STR(P.PORCENCANTIDAD,2),0)"
        buscador.opCampo4 = "ISNULL(STR(P.STOCKMINIMO),0)"
        ' Falls back to an empty string rather than 0 when the product has no original code.
        buscador.opCampo5 = "ISNULL(P.CODIGOORIGINAL,'') "

        buscador.opCampo1Text = "S. Paquete"
        buscador.opCampo2Text = "Cant. p/Desc."
        buscador.opCampo3Text = " %Desc."
        buscador.opCampo4Text = "Stock Min."
        buscador.opCampo5Text = "Código Original"


        buscador.PrimerasPalabras = PrimerasPalabras
        buscador.ShowDialog()

        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = buscador.ResultadoBusqueda
            Campo_clave_tablas = result.CodigoBuscar
            Campo_numero_tablas = result.NumeroBuscar
            Campo_descripcion_tablas = result.DescripcionBuscar

            Campo1_clave = result.Campo1
            Campo2_clave = result.Campo2
            Campo3_clave = result.Campo3
            Campo4_clave = result.Campo4
            Campo5_clave = result.Campo5

        End If

        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as Buscar_Tabla but through the BuscadoresGrilla2 form, which also takes campoTop
    ''' and returns a fifth column into Campo5_clave.
    ''' </summary>
    Public Sub Buscar_Tabla_Dig(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal Titulo_Buscador As String = "", Optional ByVal sentencia_where As String = "", Optional ByVal group_by As String = "", Optional ByVal having As String = "", Optional ByVal opCampo1 As String = "", Optional ByVal opCampo1Text As String = "", Optional ByVal opCampo2 As String = "", Optional ByVal opCampo2Text As String = "", Optional ByVal opCampo3 As String = "", Optional ByVal opCampo3Text As String = "", Optional ByVal opCampo4 As String = "", Optional ByVal opCampo4Text As String = "", Optional ByVal PrimerasPalabras As String = "")

        Dim buscador As BuscadoresGrilla2
        buscador = New BuscadoresGrilla2

        Campo_clave_tablas = 0
        Campo_numero_tablas = 0
        Campo_descripcion_tablas = 0

        Campo1_clave = 0
        Campo2_clave = 0
        Campo3_clave = 0
        Campo4_clave = 0
        Campo5_clave = 0

        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        buscador.Titulo_Buscador = Titulo_Buscador
        buscador.sentencia_where = sentencia_where
        buscador.group_by = group_by
        buscador.having = having
        buscador.opCampo1 = opCampo1
        buscador.opCampo2 = opCampo2
        buscador.opCampo3 = opCampo3
        buscador.opCampo4 = opCampo4
        buscador.opCampo1Text = opCampo1Text
        buscador.opCampo2Text = opCampo2Text
        buscador.opCampo3Text = opCampo3Text
        buscador.opCampo4Text = opCampo4Text

        buscador.PrimerasPalabras = PrimerasPalabras
        ' campoTop is read at call time, so callers set it before invoking this routine.
        buscador.codigotop = campoTop

        buscador.ShowDialog()

        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = buscador.ResultadoBusqueda
            Campo_clave_tablas = result.CodigoBuscar
            Campo_numero_tablas = result.NumeroBuscar
            Campo_descripcion_tablas = result.DescripcionBuscar

            Campo1_clave = result.Campo1
            Campo2_clave = result.Campo2
            Campo3_clave = result.Campo3
            Campo4_clave = result.Campo4
            Campo5_clave = result.Campo5
        End If

        buscador.Dispose()
    End Sub

End Module
