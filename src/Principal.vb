' Starts the stock application and holds the process-wide state that its screens read. Main
' compares the running executable with the update date stored for the system, shows the login
' dialog, then loads the user XML settings, the general configuration, the sales and stock options
' and the accounting parameters for EmpCodigo into public module fields. Entrar is set to zero
' before login and checked afterwards; a zero ends the process. The module reader dr is shared by
' VerificaVersion and the three loaders; each one opens it, reads every row and closes it in
' Finally, so they must run one after another. The helpers style controls from the configured
' sizes and colours, show popup messages and check dates against the closing date.
Imports System.Windows.Forms
Imports System.Drawing
Imports SentInformes
Imports System.Xml
Imports System.IO
Imports System.Reflection

Module Principal
    ''' <summary>
    ''' Shared by VerificaVersion and the Cargar loaders. Each replaces it, so a loader started
    ''' while another is still reading would lose the first reader.
    ''' </summary>
    Private dr As SqlClient.SqlDataReader
    Dim sentConfiguracionDatos As New SentConfiguracion.Configuracion
    Private SentParametros As New SentParametros.ConParametros 
    Dim encryp As New ClassLibrary1.ClassEncryp
    ''' <summary>
    ''' Assigning a Date to a String stores the current date and time as text in the current
    ''' culture's format. This happens when the module is first initialised.
    ''' </summary>
    Public fechaLogin As String = Date.Now
    Public cadenas As Funcion.Cadenas
    Public StringCadena As String = ",.-; :_´ç¨Ç`+^*¡ºª!·$%&/()=?¿¡\|@#~€¬[]{}<>abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ@0123456789*" & ControlChars.Back & ControlChars.Cr & " "
    'Constantes y Variables a ser utilizadas en el proyecto
    Public CodSistema As Long
    Public Verifica As Boolean
    Public EmpLogo As Byte()
    Public Membrete As Byte()
    Private Const sSecretKey As String = "Password"
    ''''''''''

    Public COD_SUCURSAL As Long
    Public PERIODO1 As String 'FECHA DESDE DEL PERIODO ACTIVO
    Public PERIODO2 As String 'FECHA HASTA DEL PERIODO ACTIVO
    Public UsuCodigo As Long
    Public UsuDescripcion As String
    Public UsuNivel As Integer
    Public UsuPassword As String
    Public EmpCodigo As Long
    Public EmpDescripcion As String
    Public SucCodigo As Long
    Public SucDescripcion As String
    Public Entrar As Long
    Public CodBuscar As Long
    Public CodBuscarCuenta As Long
    Public NumBuscarCuenta As Long
    Public nomImpresora As String
    Public funcion As Funcion.Funcion
    Public informe As SentInformes.Informes
    Public CADENA As Funcion.Cadenas
    Public IpMaquina As String
    Public SucursalTimbrado As String
    Public CajaTimbrado As String
    Public IpMaquina2 As String
    Public CodigoBus As String
    Public NumCodigoBus As String
    Public DescripcionBus As String
    Public NombretablaBus As String
    Public DesModulo As String
    Public NumSistemas As String
    Public ModuloCodigo As String
    Public sistema As String
    Public CUEDIFCAMPAGO As String
    Public NUMCUEDIFCAMPAGO As String
    Public DESCUEDIFCAMPAGO As String
    Public CUEDIFCAMCOBRO As String
    Public NUMCUEDIFCAMCOBRO As String
    Public DESCUEDIFCAMCOBRO As String
    Public CANDECIMALESIMPORTE As String
    Public CANDECIMALESCANTIDAD As String
    Public MONEDA1 As String
    Public MONEDA2 As String
    Public PRODUCTO1 As String
    Public PRODUCTO2 As String
    Public PRODUCTO3 As String
    Public PRODUCTO4 As String
    Public PRODUCTO5 As String
    Public CALCIVA As String
    Public CALCDESC As String
    Public PORCENDESC As String
    Public COSTOPP As String
    Public COSTOUC As String
    ''' <summary>
    ''' Colour settings as text. AsignarEventos passes CONCOLOR1 to CONCOLOR4 to Funcion's ColorRed,
    ''' ColorGreen and ColorBlue and builds each colour from the three results.
    ''' </summary>
    Public CONCOLOR1 As String
    Public CONCOLOR2 As String
    Public CONCOLOR3 As String
    Public CONCOLOR4 As String
    Public CONCOLOR5 As String
    Public CONCOLOR6 As String
    Public CONCOLOR7 As String
    Public CONCOLOR8 As String
    Public CONCOLOR9 As String
    Public CONCOLOR10 As String
    ''' <summary>
    ''' Font sizes as text. AsignarEventos converts TAMANO1 to TAMANO3 with CDbl, so each value must
    ''' be numeric in the current culture.
    ''' </summary>
    Public TAMANO1 As String
    Public TAMANO2 As String
    Public TAMANO3 As String
    Public TAMANO4 As String
    Public TAMANO5 As String
    Public TAMANO6 As String
    Public FORMATOFECHA As String
    Public FECGRA As String
    Public CONCOMPRAS As String
    Public CONVENTAS As String
    Public CONCAJA As String
    Public CONCOBROS As String
    Public CONPAGOS As String
    Public CONBANCOS As String
    Public CONDEVO As String
    Public CONTRANSFER As String
    Public CONAJUSTE As String
    Public CONTARJE As String
    Public CONNDEBITO As String
    Public CONNCREDITO As String
    Public CONRETENPRO As String
    Public CONRETENCLI As String
    'Notas de Credito
    Public NumCaja As Long
    Public NumeroCaja As String
    Public CodCobrador As Long
    Public NumCobrador As String
    Public DesCobrador As String
    'INICIO STOCK VARIABLES GLOBALES
    Public ESN As Long
    Public TARJETAS As Long
    Public SIMCARD As Long
    Public VENCIMIENTOFACTURA As Long
    Public PORCIENTODESCUENTO As Long
    Public CONTROLLIMITE As Long
    Public MODIFICAPRECIO As Long
    Public STOCKNEGATIVO As Long
    Public CLIENTESGENERALES As Long
    Public CARGAEXPRES As Long
    Public MANOOBRA As Long
    Public RANGOCOMPROBANTE As Long
    Public RANGOTICKET As Long
    Public INDOOR As Long
    Public OUTDOOR As Long
    Public SWITCH As Long
    Public ROUTER As Long
    'Variables Globales Parámetros Contables
    Public CUENTAMERCADERIA As String
    Public CUENTACOSTO As String
    Public CUENTAVENTA As String
    Public CUENTAPROVEEDOR As String
    Public CUENTACLIENTE As String
    Private Acceso As Acceso
    'Controles para el MDI
    Public MDI As MDIStock
    Public Ver As VerInformes
    Public Ver2 As VerInformes2
    Public reporte As Object
    Public PuertoTicket As String
    Public FechaInicioValidez As String
    Public FechaValidez As String
    Public NroTimbrado As String
    ''' <summary>
    ''' Filled only when the configuration row has a non-null closing date. While it is empty,
    ''' ControlFechaCierre accepts every date.
    ''' </summary>
    Public FECHACIERRE As String
    'Variables Globales RRHH
    Public HORASLABORALES As Decimal
    Public DIASLABORALES As Decimal
    Public AUSENCIAS As Long
    Public HORASEXTRASNORMALES As Long
    Public HORASEXTRASNOCTURNAS As Long
    Public HORASEXTRAS30 As Long
    Public BONIFICACIONFAMILIAR As Long
    Public VACACIONES As Long
    Public AGUINALDO As Long
    Public AGUINALDOPROPORCIONAL As Long
    Public VACACIONESPROPORCIONALES As Long
    Public SUELDO As Long
    Public IPS As Long
    Public ANTICIPO As Long
    Public PRESTAMOS As Long
    Public INDEMNIZACION As Long
    Public PREAVISO As Long
    Public REPOSO As Long
    Public CTACTE As Long
    Public LLEGADASTARDIAS As Long
    Public VACACIONESCAUSADAS As Long
    Public VACACIONESVENCIDAS As Long
    Public FAENA As Long
    Public TIGO As Long
    Public UNIFORME As Long
    Public ALTERNATIVA As Long
    Public FACU As Long
    Public PAGARE As Long
    Public MEDICO As Long
    Public MUTUAL As Long
    Public MUESTRARIO As Long
    Public COMISIONVENTA As Long
    Public COMISIONADMINISTRACION As Long
    Public CONTABILIDAD As Long
    Public CLIENTES As Long
    Public SALARIOPROPORCIONAL As Long
    Public NEGRO50 As Long
    Public NEGRO100 As Long
    ' Variables Globales
    Public XZoom As String
    Public XMOvimientosDescuentos As String

    Sub Main()
        NumSistemas = sistemas.Stock
        Entrar = 0
        funcion = New Funcion.Funcion
        Verifica = False
        ' VerificaVersion sets Verifica to True only when the update date cannot be read. In that
        ' case Main returns before the login dialog is shown.
        VerificaVersion()
        If Verifica = True Then
            Exit Sub
        End If

        Acceso = New Acceso
        ' Shown modally and disposed right after, so the code below runs only once the dialog has
        ' closed.
        Acceso.ShowDialog()
        Acceso.Dispose()
        ' These loaders run even when the login was refused. Their results are discarded by the
        ' End below.
        Configuraciones()
        CargarConfiguraciones() 'ESTA FUNCION CARGA LOS VALORES DE CONFIGURACION
        CargarVentasConfig()
        CargarParametrosContables()
        ' End ends the whole process at once, without returning to the caller.
        If Entrar = 0 Then
            End
        End If
        funcion = New Funcion.Funcion
        informe = New SentInformes.Informes
        MDI = New MDIStock
        ' The report helper receives the company data that the loaders read. Membrete and EmpLogo
        ' stay Nothing when the configuration held nulls for them.
        informe.empCodigo = EmpCodigo
        informe.empDescripcion = EmpDescripcion
        informe.Membrete = Membrete
        informe.empLogo = EmpLogo
        ' Blocks until the main window closes. Main then returns, and the application ends.
        MDI.ShowDialog()
    End Sub
    ''' <summary>
    ''' Loads the general configuration of EmpCodigo into the string globals. The outer Try shows
    ''' failures of the query itself; the inner one shows failures raised while reading rows.
    ''' </summary>
    Public Sub CargarConfiguraciones()
        Try
            dr = sentConfiguracionDatos.BuscarConfiguracion(EmpCodigo)
            Try
                ' If several rows come back, the last row's values win. A null in any plain column
                ' above raises a cast error. The Catch shows it, and that column and every later
                ' one keep their earlier values.
                Do While dr.Read
                    MONEDA1 = dr("MONEDA1")
                    MONEDA2 = dr("MONEDA2")
                    CANDECIMALESIMPORTE = dr("CANDECIMALESIMPORTE")
                    CANDECIMALESCANTIDAD = dr("CANDECIMALESCANTIDAD")
                    FORMATOFECHA = dr("FORMATOFECHA")
                    PRODUCTO1 = dr("PRODUCTO1")
                    PRODUCTO2 = dr("PRODUCTO2")
                    PRODUCTO3 = dr("PRODUCTO3")
                    PRODUCTO4 = dr("PRODUCTO4")
                    PRODUCTO5 = dr("PRODUCTO5")
                    CALCIVA = dr("CALCIVA")
                    CALCDESC = dr("CALCDESC")
                    COSTOPP = dr("COSTOPP")
                    CONCOLOR1 = dr("COLOR1")
                    CONCOLOR2 = dr("COLOR2")
                    CONCOLOR3 = dr("COLOR3")
                    CONCOLOR4 = dr("COLOR4")
                    CONCOLOR5 = dr("COLOR5")
                    CONCOLOR6 = dr("COLOR6")
                    CONCOLOR7 = dr("COLOR7")
                    CONCOLOR8 = dr("COLOR8")
                    CONCOLOR9 = dr("COLOR9")
                    CONCOLOR10 = dr("COLOR10")
                    TAMANO1 = dr("TAMANO1")
                    TAMANO2 = dr("TAMANO2")
                    TAMANO3 = dr("TAMANO3")
                    TAMANO4 = dr("TAMANO4")
                    TAMANO5 = dr("TAMANO5")
                    TAMANO6 = dr("TAMANO6")
                    CONCOMPRAS = dr("CONCOMPRAS")
                    CONVENTAS = dr("CONVENTAS")
                    CONCAJA = dr("CONCAJA")
                    CONCOBROS = dr("CONCOBROS")
                    CONPAGOS = dr("CONPAGOS")
                    CONBANCOS = dr("CONBANCOS")
                    CONDEVO = dr("CONDEVO")
                    CONTRANSFER = dr("CONTRANSFER")
                    CONAJUSTE = dr("CONAJUSTE")
                    CONTARJE = dr("CONTARJE")
                    CONNDEBITO = dr("CONNDEBITO")
                    CONNCREDITO = dr("CONNCREDITO")
                    CONRETENPRO = dr("CONRETENPRO")
                    CONRETENCLI = dr("CONRETENCLI")
                    CUEDIFCAMPAGO = dr("CUEDIFCAMPAGO")
                    CUEDIFCAMCOBRO = dr("CUEDIFCAMCOBRO")
                    NUMCUEDIFCAMPAGO = dr("NUMDIFCAMPAGO")
                    NUMCUEDIFCAMCOBRO = dr("NUMDIFCAMCOBRO")
                    DESCUEDIFCAMPAGO = dr("DESDIFCAMPAGO")
                    DESCUEDIFCAMCOBRO = dr("DESDIFCAMCOBRO")
                    ' The letterhead, logo and closing-date columns may be null. A null leaves the
                    ' previous value in place (Nothing on the first load) instead of raising an
                    ' error.
                    If dr.Item("MEMBRETE") Is Nothing = False Then
                        If IsDBNull(dr.Item("MEMBRETE")) = False Then
                            Membrete = dr.Item("MEMBRETE")
                        End If
                    End If
                    If dr.Item("IMAGEN") Is Nothing = False Then
                        If IsDBNull(dr.Item("IMAGEN")) = False Then
                            EmpLogo = dr.Item("IMAGEN")
                        End If
                    End If
                    If dr.Item("FECHACIERRE") Is Nothing = False Then
                        If IsDBNull(dr.Item("FECHACIERRE")) = False Then
                            FECHACIERRE = dr.Item("FECHACIERRE")
                        End If
                    End If
                Loop
            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                ' Closes the reader even after a read error, so the next loader can reuse dr.
                dr.Close()
            End Try
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Restyles only the direct children of elControl, matching each control's runtime type by its
    ''' simple name. Controls nested deeper need their own call; ActualizaFormulario makes that call
    ''' one level down.
    ''' </summary>
    Public Sub AsignarEventos(ByVal elControl As Control)
        Dim ctrl As Control
        Dim VgFuncion As New Funcion.Funcion
        Dim tamañoDefault As Single
        Dim tamaño2Default As Single
        Dim tamaño3Default As Single
        Dim tamaño4Default As Single
        ' Every size gets a quarter point added. For example, a TAMANO1 of "8" gives 8.25-point
        ' text for text boxes, dates and combos. An empty or non-numeric setting makes CDbl throw.
        tamañoDefault = CDbl(TAMANO1) + 0.25
        tamaño2Default = CDbl(TAMANO2) + 0.25
        tamaño3Default = CDbl(TAMANO3) + 0.25
        tamaño4Default = CDbl(TAMANO4) + 0.25

        For Each ctrl In elControl.Controls
            ' Text-entry controls use the first size and CONCOLOR1. CByte throws if Funcion
            ' returns a colour component outside 0 to 255.
            If ctrl.GetType.Name = "TextBox" Or _
               ctrl.GetType.Name = "Fecha" Or _
               ctrl.GetType.Name = "TxtConta" Or _
               ctrl.GetType.Name = "TxtMoneda" Or _
               ctrl.GetType.Name = "ComboBox" Or _
               ctrl.GetType.Name = "FlatComboBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamañoDefault, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte((VgFuncion.ColorRed(CONCOLOR1))), CByte((VgFuncion.ColorGreen(CONCOLOR1))), CByte((VgFuncion.ColorBlue(CONCOLOR1))))
            End If
            ' Labels, containers and grids use the second size and CONCOLOR2.
            If ctrl.GetType.Name = "Label" Or _
               ctrl.GetType.Name = "GroupBox" Or _
               ctrl.GetType.Name = "RadioButton" Or _
               ctrl.GetType.Name = "Panel" Or _
               ctrl.GetType.Name = "DataGrid" Or _
               ctrl.GetType.Name = "FlatCheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamaño2Default, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte((VgFuncion.ColorRed(CONCOLOR2))), CByte((VgFuncion.ColorGreen(CONCOLOR2))), CByte((VgFuncion.ColorBlue(CONCOLOR2))))
            End If
            ' Check boxes share the first size with text inputs but take their colour from
            ' CONCOLOR4.
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamañoDefault, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte((VgFuncion.ColorRed(CONCOLOR4))), CByte((VgFuncion.ColorGreen(CONCOLOR4))), CByte((VgFuncion.ColorBlue(CONCOLOR4))))
            End If
            ' Buttons use the third size and CONCOLOR3.
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New Font("Microsoft Sans Serif", tamaño3Default, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(CByte((VgFuncion.ColorRed(CONCOLOR3))), CByte((VgFuncion.ColorGreen(CONCOLOR3))), CByte((VgFuncion.ColorBlue(CONCOLOR3))))
            End If
            ' A Fecha control also passes through the first block. Its separator is the third
            ' character of FORMATOFECHA: "dd/MM/yyyy" gives "/". A format shorter than three
            ' characters makes Substring throw.
            If ctrl.GetType.Name = "Fecha" Then
                CType(ctrl, Fecha.Fecha).Separador = FORMATOFECHA.Substring(2, 1)
                ctrl.Refresh()
            End If
        Next
        ' Runs on every call and turns off the cross-thread access check for every control in the
        ' process.
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub
    ''' <summary>
    ''' Reaches two levels of each open MDI child. For example, a text box inside a GroupBox on a
    ''' form is styled by the inner call made for that GroupBox.
    ''' </summary>
    Public Sub ActualizaFormulario()
        Dim i As Integer
        Dim j As Integer
        For i = 0 To MDI.MdiChildren.Length - 1
            AsignarEventos(MDI.MdiChildren(i))
            For j = 0 To MDI.MdiChildren(i).Controls.Count - 1
                AsignarEventos(MDI.MdiChildren(i).Controls.Item(j))
            Next
        Next
    End Sub
    ''' <summary>
    ''' The text "0" suppresses the popup. Without win, the main window's popup is used, so MDI must
    ''' already exist. win is never reassigned, even though it is passed ByRef.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String, Optional ByRef win As WinPopup.WinPopup = Nothing)
        If mensaje_desplegar <> "0" Then
            If win Is Nothing Then
                With MDI.WinPopup1
                    .WinPopupTitulo = "OndaNet"
                    .WinPopupMensaje = mensaje_desplegar
                    .WinPopupAutoHide = True
                    .WinPopupGosthSpeed = 25
                    .WinPopupAutoShow = True
                    .WinPopupGosth = True
                End With
            Else
                With win
                    .WinPopupTitulo = "OndaNet"
                    .WinPopupMensaje = mensaje_desplegar
                    .WinPopupAutoHide = True
                    .WinPopupGosthSpeed = 25
                    .WinPopupAutoShow = True
                    .WinPopupGosth = True
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' A colour that a screen saved as its Color.Name: a known colour's name, or the ARGB hex digits that
    ''' Name gives for any other colour.
    ''' </summary>
    Public Function ColorGuardado(ByVal nombre As String) As Color
        Dim argb As Integer
        Dim c As Color = Color.FromName(nombre)
        ' "Red" is a known name and is returned unchanged. "ff336699" is not a known name, so it
        ' parses as hex to -13408615, giving alpha 255, red 51, green 102 and blue 153. Any other
        ' text returns FromName's result unchanged.
        If Not c.IsKnownColor AndAlso Integer.TryParse(nombre, Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, argb) Then c = Color.FromArgb(argb)
        Return c
    End Function


    ''' <summary>
    ''' Reads the four machine settings from the "add" elements of the Usuario section, matching on
    ''' their key. Unknown keys are ignored, and a repeated key keeps its last value. A missing
    ''' file, section or value attribute throws, and nothing here catches it.
    ''' </summary>
    Public Sub Configuraciones()

        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim sPath As String = asm.Location
        Dim TheAppPath As String = sPath

        ' Builds the path from the executable's folder, so the file is found there whatever the
        ' working directory is.
        TheAppPath = System.IO.Path.GetDirectoryName(sPath)

        Dim f As New FileInfo(TheAppPath & "\OndaNet.XML")

        Dim theXMLDoc As New XmlDocument
        theXMLDoc.Load(f.FullName)

        Dim Nodo As XmlNode
        For Each Nodo In theXMLDoc("configuration").Item("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = "IpMaquina" Then
                    IpMaquina = Nodo.Attributes.GetNamedItem("value").Value
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "IpMaquina2" Then
                    IpMaquina2 = Nodo.Attributes.GetNamedItem("value").Value
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "SucursalTimbrado" Then
                    SucursalTimbrado = Nodo.Attributes.GetNamedItem("value").Value
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = "CajaTimbrado" Then
                    CajaTimbrado = Nodo.Attributes.GetNamedItem("value").Value
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Registers every "add" key of the Modulos section as a module for the current company and
    ''' user. The local sistema hides the module field of the same name, which stays unchanged.
    ''' </summary>
    Public Sub VerificarModulos()
        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim sPath As String = asm.Location
        Dim TheAppPath As String = sPath
        Dim sistema As String
        Dim codSistemaModulo As Long
        Dim sentUsuarios As New sentUsuarios.sentUsuarios

        TheAppPath = System.IO.Path.GetDirectoryName(sPath)

        Dim f As New FileInfo(TheAppPath & "\OndaNet.xml")

        Dim theXMLDoc As New XmlDocument
        theXMLDoc.Load(f.FullName)
        Dim Nodo As XmlNode
        For Each Nodo In theXMLDoc("configuration").Item("Modulos")
            If Nodo.Name = "add" Then
                sistema = Nodo.Attributes.GetNamedItem("key").Value.ToString
                ' Depends only on NumSistemas and EmpCodigo, so the same code is looked up again
                ' for every entry.
                codSistemaModulo = funcion.Validar_Tabla("CODSISTEMAS", "SISTEMAS", "NUMSISTEMAS", NumSistemas, EmpCodigo)
                ' Stops at the first failed insert. Entries inserted before it stay in place, and
                ' the success message is shown only when every insert succeeds.
                If sentUsuarios.InsertarModulos(EmpCodigo, UsuCodigo, codSistemaModulo, sistema) = False Then
                    Mensaje("Ha ocurrido un error en el proceso")
                    Exit Sub
                End If
            End If
        Next
        Mensaje("Módulos verificados correctamente")
    End Sub
    ''' <summary>
    ''' Loads the sales and stock options and the active period for EmpCodigo into the Long and date
    ''' globals. Both Catch blocks are empty, so errors are never shown.
    ''' </summary>
    Public Sub CargarVentasConfig()
        Try
            dr = sentConfiguracionDatos.BuscarConfiguracionStock(EmpCodigo)

            Try
                ' A null or non-convertible column throws at that assignment. That column and
                ' every later one keep their earlier values; a failed query leaves all of them
                ' unchanged.
                Do While dr.Read
                    VENCIMIENTOFACTURA = dr.Item("VencimientoFactura")
                    PORCIENTODESCUENTO = dr.Item("PorcientoDescuento")
                    CONTROLLIMITE = dr.Item("ControlLimite")
                    MODIFICAPRECIO = dr.Item("ModificaPrecio")
                    STOCKNEGATIVO = dr.Item("StockNegativo")
                    SIMCARD = dr.Item("SIMCARD")
                    TARJETAS = dr.Item("TARJETAS")
                    ESN = dr.Item("ESN")
                    CLIENTESGENERALES = dr.Item("CLIENTES")
                    CARGAEXPRES = dr.Item("CARGA")
                    MANOOBRA = dr.Item("MANOOBRA")
                    RANGOCOMPROBANTE = dr.Item("RANGOCOMPROBANTE")
                    RANGOTICKET = dr.Item("RANGOTICKET")
                    INDOOR = dr.Item("INDOOR")
                    OUTDOOR = dr.Item("OUTDOOR")
                    SWITCH = dr.Item("SWITCH")
                    ROUTER = dr.Item("ROUTER")
                    ' The period limits are kept as text in the current culture's format.
                    PERIODO1 = dr.Item("FECHADESDE")
                    PERIODO2 = dr.Item("FECHAHASTA")
                Loop
            Catch
            Finally
                dr.Close()
            End Try
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Maps the accounting columns onto the purchase, cost, sale, supplier and customer accounts of
    ''' EmpCodigo. As in CargarVentasConfig, errors are silently ignored and leave the earlier
    ''' values.
    ''' </summary>
    Public Sub CargarParametrosContables()
        Try
            dr = SentParametros.BuscarParametro(EmpCodigo)
            Try
                Do While dr.Read
                    CUENTAMERCADERIA = dr.Item("CUENTACOMPRA")
                    CUENTACOSTO = dr.Item("CUENTATEMPORAL1")
                    CUENTAVENTA = dr.Item("CUENTATEMPORAL4")
                    CUENTAPROVEEDOR = dr.Item("CUENTATEMPORAL2")
                    CUENTACLIENTE = dr.Item("CUENTATEMPORAL3")
                Loop
            Catch
            Finally
                dr.Close()
            End Try

        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Returns False for a date on or before FECHACIERRE (a date equal to it is rejected because of
    ''' the &lt;=), and also when either text cannot be converted to a date. It returns True when
    ''' either value is empty or the date is later than FECHACIERRE.
    ''' </summary>
    Public Function ControlFechaCierre(ByVal Fecha As String) As Boolean
        Try
            ' In Visual Basic, Nothing compares equal to "", so an unset closing date skips the
            ' check.
            If Fecha <> "" And FECHACIERRE <> "" Then
                If CDate(Fecha) <= CDate(FECHACIERRE) Then
                    Return False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return False
        Finally

        End Try
        Return True
    End Function
    ''' <summary>
    ''' Compares the update date stored for the system named STOCK with the last-write time of the
    ''' running executable. The check uses company 1, because it runs before the login sets
    ''' EmpCodigo.
    ''' </summary>
    Public Sub VerificaVersion()
        Try
            Dim sFecha As String
            Dim Fecha As String
            Try
                EmpCodigo = 1
                Verifica = False
                CodSistema = funcion.Validar_Tabla("CODSISTEMAS", "SISTEMAS", "DESSISTEMAS", "STOCK", EmpCodigo)
                dr = funcion.FechaSistema(CodSistema, EmpCodigo)
                Try
                    ' If several rows come back, the last one wins. If there are none, Fecha stays
                    ' Nothing, so the comparison below shows the update warning.
                    Do While dr.Read
                        Fecha = dr.Item("FECHAACTUALIZACION")
                    Loop
                Catch ex As Exception
                    MsgBox("FALTA FECHA DE ACTUALIZACION DE SISTEMA")
                    Verifica = True
                    ' Exit Sub still runs the Finally block, which closes the reader. Verifica set
                    ' to True makes Main stop.
                    Exit Sub
                Finally
                    dr.Close()
                End Try

                Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly
                Dim sPath As String = asm.Location
                Dim TheAppPath As String = sPath
                Dim f As New FileInfo(TheAppPath)
                ' The file time becomes text in the current culture's format, including seconds.
                ' The stored date must match that text exactly to count as the same version.
                sFecha = IO.File.GetLastWriteTime(sPath)
                Dim str As String = f.ToString
                If Fecha <> sFecha Then
                    ' The warning has only an OK button. Verifica is never set to True on this
                    ' path, so startup continues after the warning.
                    If MsgBox("DISCULPE... DEBE ACTUALIZAR EL SISTEMA, EXISTE UNA ULTIMA VERSION DISPONIBLE DISTINTA A LA QUE ESTA EJECUTANDO... GRACIAS...", MsgBoxStyle.Critical, "ADVERTENCIA") = MsgBoxResult.Ok Then
                    Else
                        Verifica = False
                    End If
                Else
                    Verifica = False
                End If

            Catch ex As SqlClient.SqlException
                ' Database errors are shown in a message box. Any other exception reaches the
                ' outer empty Catch and is ignored.
                MsgBox(ex.ToString)
            End Try
        Catch
        End Try


    End Sub


End Module
