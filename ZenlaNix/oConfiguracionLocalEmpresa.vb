Imports TelvoRo
Imports TelvoRo.mTiposGeneral

''' <summary>
''' This holds one company's local settings in a Shared XmlDocument. Init must run before any
''' property, because every accessor reads XmlConfiguracion. Setters change only the document in
''' memory, and Grabar writes it to disk.
''' </summary>
Public Class oConfiguracionLocalEmpresa
    ''' <summary>
    ''' Creating an instance only fills plantilla_encriptada. The settings themselves are Shared
    ''' members, so they are read and written without any instance.
    ''' </summary>
    Sub New()
        Me.plantilla_encriptada = "<OPCIONES_PROTEGIDAS><ADMITIR_</OPCIONES_PROTEGIDAS>"
    End Sub
    Private plantilla_encriptada As String


#Region "ARCHIVO_XML"
    ''' <summary>
    ''' This is set only by Init, and Grabar saves to whatever it holds. Assigning it from outside
    ''' redirects the next save without reloading the document.
    ''' </summary>
    Public Shared PATH_CONFIGURACION_EMPRESA_XML As String
    ''' <summary>
    ''' This stays Nothing until Init runs. Every accessor and Grabar dereference it, so any call
    ''' before Init throws NullReferenceException.
    ''' </summary>
    Private Shared XmlConfiguracion As Xml.XmlDocument
    ''' <summary>
    ''' A new or versionless file starts from this text. The VERSION value in it decides which
    ''' upgrade steps in Init still run on the file.
    ''' </summary>
    Private Shared plantilla As String = "<CONFIGURACION>" & vbCrLf &
        "<VERSION>41</VERSION>" & vbCrLf &
        "<TIPOS_COMPROBANTES_VENTA></TIPOS_COMPROBANTES_VENTA>" & vbCrLf &
        "<TIPO_FORMA_EMISION_REMITOS_R></TIPO_FORMA_EMISION_REMITOS_R>" & vbCrLf &
        "<PUNTO_VENTA_REMITOS_R></PUNTO_VENTA_REMITOS_R>" & vbCrLf &
        "<TIPO_FORMA_EMISION_REMITOS_X></TIPO_FORMA_EMISION_REMITOS_X>" & vbCrLf &
        "<PUNTO_VENTA_REMITOS_X></PUNTO_VENTA_REMITOS_X>" & vbCrLf &
        "<TIPO_FORMA_EMISION_RECIBOS_X></TIPO_FORMA_EMISION_RECIBOS_X>" & vbCrLf &
        "<TIPO_TAMANO_REMITO_X_HOJA_LISA>1</TIPO_TAMANO_REMITO_X_HOJA_LISA>" & vbCrLf &
        "<PUNTO_VENTA_FACTURA_LISTAS></PUNTO_VENTA_FACTURA_LISTAS>" & vbCrLf &
        "<PUNTO_VENTA_RECIBOS_X></PUNTO_VENTA_RECIBOS_X>" & vbCrLf &
        "<PUNTO_VENTA_ORDENES_PAGO></PUNTO_VENTA_ORDENES_PAGO>" & vbCrLf &
        "<PUNTO_VENTA_PRESUPUESTOS></PUNTO_VENTA_PRESUPUESTOS>" & vbCrLf &
        "<PUNTO_VENTA_PEDIDOS></PUNTO_VENTA_PEDIDOS>" & vbCrLf &
        "<PUNTO_VENTA_LIQUIDACION_COMPRA></PUNTO_VENTA_LIQUIDACION_COMPRA>" & vbCrLf &
        "<PUNTO_VENTA_ORDEN_COMPRA></PUNTO_VENTA_ORDEN_COMPRA>" & vbCrLf &
        "<PUNTO_VENTA_OTROS></PUNTO_VENTA_OTROS>" & vbCrLf &
        "<PUNTO_VENTA_CAJA_TIQUE></PUNTO_VENTA_CAJA_TIQUE>" & vbCrLf &
        "<PUNTO_VENTA_CAJA_FACTURA_ELECTRONICA></PUNTO_VENTA_CAJA_FACTURA_ELECTRONICA>" & vbCrLf &
        "<TIPO_COMPROBANTE_INICIAL_PUNTO_VENTA></TIPO_COMPROBANTE_INICIAL_PUNTO_VENTA>" & vbCrLf &
        "<TIPO_PRECIO_VENTA_MANUAL_FACTURA_A>2</TIPO_PRECIO_VENTA_MANUAL_FACTURA_A>" & vbCrLf &
        "<TIPO_PRECIO_VENTA_MANUAL_FACTURA_B>2</TIPO_PRECIO_VENTA_MANUAL_FACTURA_B>" & vbCrLf &
        "<TIPO_VALIDACION_DOCUMENTOS_AFIP>2</TIPO_VALIDACION_DOCUMENTOS_AFIP>" & vbCrLf &
        "<IMPRESORA_FISCAL>" & vbCrLf &
        "<TIPO_IMPRESORA_FISCAL></TIPO_IMPRESORA_FISCAL>" & vbCrLf &
        "<PUERTO_IMPRESORA_FISCAL></PUERTO_IMPRESORA_FISCAL>" & vbCrLf &
        "<VELOCIDAD_IMPRESORA_FISCAL></VELOCIDAD_IMPRESORA_FISCAL>" & vbCrLf &
        "<LONGITUD_MEDIO_PAGO_IMPRESORA_FISCAL></LONGITUD_MEDIO_PAGO_IMPRESORA_FISCAL>" & vbCrLf &
        "<LONGITUD_DOMICILIO></LONGITUD_DOMICILIO>" & vbCrLf &
        "<LONGITUD_ENCABEZADO></LONGITUD_ENCABEZADO>" & vbCrLf &
        "<LONGITUD_PIE></LONGITUD_PIE>" & vbCrLf &
        "<IMPRIMIR_DESCRIPCION_CORTA>False</IMPRIMIR_DESCRIPCION_CORTA>" & vbCrLf &
        "<IMPRESORA_FISCALIZADA>True</IMPRESORA_FISCALIZADA>" & vbCrLf &
        "<TECNOLOGIA_IMPRESORA_FISCAL></TECNOLOGIA_IMPRESORA_FISCAL>" & vbCrLf &
        "<IP_IMPRESORA_FISCAL></IP_IMPRESORA_FISCAL>" & vbCrLf &
        "<PUERTO_TCP_IMPRESORA_FISCAL></PUERTO_TCP_IMPRESORA_FISCAL>" & vbCrLf &
        "<TIPO_AJUSTE_DIFERENCIA_IMPRESORA_FISCAL>1</TIPO_AJUSTE_DIFERENCIA_IMPRESORA_FISCAL>" & vbCrLf &
        "</IMPRESORA_FISCAL>" & vbCrLf &
        "<NUMERO_CAJA>1</NUMERO_CAJA>" & vbCrLf &
        "<REMITO_REQUIERE_NUMERO_CAJA>False</REMITO_REQUIERE_NUMERO_CAJA>" & vbCrLf &
        "<NUMERO_ALMACEN>1</NUMERO_ALMACEN>" & vbCrLf &
        "<PLANTILLA_ECRIPTADA></PLANTILLA_ECRIPTADA>" & vbCrLf &
        "<ADVERTENCIAS_STOCK>False</ADVERTENCIAS_STOCK>" & vbCrLf &
        "<PEDIR_OBSERVACIONES_REMITOS_R>False</PEDIR_OBSERVACIONES_REMITOS_R>" & vbCrLf &
        "<ALERTA_POR_PRECIO_VENCIDO>False</ALERTA_POR_PRECIO_VENCIDO>" & vbCrLf &
        "<VENDER_CON_ESCANER>False</VENDER_CON_ESCANER>" & vbCrLf &
        "<TIPO_REPLICA>SUCURSAL</TIPO_REPLICA>" & vbCrLf &
        "<CODIGO_MEDIO_PAGO_ABREVIADO></CODIGO_MEDIO_PAGO_ABREVIADO>" & vbCrLf &
        "<TIPO_ACTIVIDAD>1</TIPO_ACTIVIDAD>" & vbCrLf &
        "<LEER_SALDO_CUENTA_CORRIENTE_EN_CADA_VENTA>True</LEER_SALDO_CUENTA_CORRIENTE_EN_CADA_VENTA>" & vbCrLf &
        "<NUMERO_UNIDAD_NEGOCIO></NUMERO_UNIDAD_NEGOCIO>" & vbCrLf &
        "<IMPRIMIR_TIQUES_OTROS_CONTADO>False</IMPRIMIR_TIQUES_OTROS_CONTADO>" & vbCrLf &
        "<IMPRIMIR_TIQUES_OTROS_CUENTA_CORRIENTE>True</IMPRIMIR_TIQUES_OTROS_CUENTA_CORRIENTE>" & vbCrLf &
        "<LISTADOS_LISTAS_PRECIO1></LISTADOS_LISTAS_PRECIO1>" & vbCrLf &
        "<LISTADOS_LISTAS_PRECIO2></LISTADOS_LISTAS_PRECIO2>" & vbCrLf &
        "<LISTADOS_LISTAS_PRECIO3></LISTADOS_LISTAS_PRECIO3>" & vbCrLf &
        "<LISTADOS_LISTAS_PRECIO4></LISTADOS_LISTAS_PRECIO4>" & vbCrLf &
        "<FORMATO_IMPRESION_FACTURA_X></FORMATO_IMPRESION_FACTURA_X>" & vbCrLf &
        "<FORMATO_IMPRESION_FACTURA_ELECTRONICA></FORMATO_IMPRESION_FACTURA_ELECTRONICA>" & vbCrLf &
        "<FORMATO_IMPRESION_FACTURA_ELECTRONICA_CONSUMIDOR_FINAL></FORMATO_IMPRESION_FACTURA_ELECTRONICA_CONSUMIDOR_FINAL>" & vbCrLf &
        "<FORMATO_IMPRESION_FACTURA_X_CONSUMIDOR_FINAL></FORMATO_IMPRESION_FACTURA_X_CONSUMIDOR_FINAL>" & vbCrLf &
        "<PATH_MI_ESTUDIO></PATH_MI_ESTUDIO>" & vbCrLf &
        "<BOTON_PUNTO_VENTA>False</BOTON_PUNTO_VENTA>" & vbCrLf &
        "<TIPO_CONCEPTO_FACTURA_VENTA>0</TIPO_CONCEPTO_FACTURA_VENTA><IMPRIMIR_AUTOMATICAMENTE_FACTURA_ELECTRONICA_CAJA_CONSUMIDOR_FINAL></IMPRIMIR_AUTOMATICAMENTE_FACTURA_ELECTRONICA_CAJA_CONSUMIDOR_FINAL><IMPRESORA_CAJA_CONSUMIDOR_FINAL></IMPRESORA_CAJA_CONSUMIDOR_FINAL><PUBLIC_FLAG_COMPROBANTES_1001>False</PUBLIC_FLAG_COMPROBANTES_1001><PUBLIC_FLAG_TIPO_INTERNO_2>False</PUBLIC_FLAG_TIPO_INTERNO_2><IMPRESION_COMPROBANTE_FISCAL_INSTANTANEA>True</IMPRESION_COMPROBANTE_FISCAL_INSTANTANEA><PEDIDOS_INDICAR_LOCAL_REPARTO>True</PEDIDOS_INDICAR_LOCAL_REPARTO><IMPRIMIR_LOGO_SOBRE_FACTURA_ELECTRONICA_ROLLO_TERMICO>True</IMPRIMIR_LOGO_SOBRE_FACTURA_ELECTRONICA_ROLLO_TERMICO><FORMATO_IMPRESION_RECIBO_X>1</FORMATO_IMPRESION_RECIBO_X>" & vbCrLf &
        "</CONFIGURACION>"
    ''' <summary>
    ''' The upgrade is a chain of guarded steps in ascending order. Each step checks VERSION &lt; n,
    ''' appends the elements that version introduced, sets VERSION to n and usually saves. For
    ''' example, a file stored at VERSION 33 skips the steps up to 33. It then runs the 34, 35, 36,
    ''' 37, 38, 39, 41 and 42 steps in turn and ends at 42. A new step must come after the last one,
    ''' with a number above 42, or files already at 42 will never receive it.
    ''' </summary>
    Public Shared Sub Init(ByVal Numero As Integer)
        ' This gives one file per company number. For example, Numero 3 gives PATH_ACTUAL &
        ' "\CONFIGURACION_3.XML".
        PATH_CONFIGURACION_EMPRESA_XML = oConfiguracionPATHs.PATH_ACTUAL & "\CONFIGURACION_" & Numero & ".XML"


        ' The document and path are Shared, so one company is active at a time. A later Init with
        ' another number replaces both.
        XmlConfiguracion = New Xml.XmlDocument
        ' A new file is saved at once so the path exists before the upgrade steps run.
        If IO.File.Exists(PATH_CONFIGURACION_EMPRESA_XML) = True Then
            ' Load reads the existing file as it is. If the file is not well-formed XML, Load
            ' throws and Init ends there, so no upgrade step and no save runs.
            XmlConfiguracion.Load(PATH_CONFIGURACION_EMPRESA_XML)
        Else
            'creo nuevo
            XmlConfiguracion.LoadXml(plantilla)

            ' Saving right away creates CONFIGURACION_n.XML. A failure in a later step then still
            ' leaves a readable file that starts at the template's VERSION.
            Grabar()
        End If
        ' This replaces the whole document with the template, so every setting in the file is
        ' lost, not only the missing version.
        If VERSION = 0 Then
            '---ARCHIVOS MAL GENERADOS: sin version
            XmlConfiguracion.LoadXml(plantilla)
            ' After the reset, VERSION reads the template's value, so only steps numbered above it
            ' still run on this document.
            Grabar()
        End If
        ' Upgrade steps append at the end of CONFIGURACION, so an upgraded file lists its elements
        ' in a different order from the template. The accessors find elements with //NAME XPath
        ' searches over the whole document, so element order does not matter to them.
        If VERSION < 21 Then
            'leer_saldo_cc_en_cada_venta
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("LEER_SALDO_CUENTA_CORRIENTE_EN_CADA_VENTA")).AppendChild(XmlConfiguracion.CreateTextNode("True"))
            ' Setting VERSION only changes the text of the VERSION element in memory. The Grabar
            ' call after it is what keeps the new number on disk.
            VERSION = 21
            ' Saving after every step means a file stops at the last completed version if a later
            ' step throws. The next Init resumes from there.
            Grabar()
        End If
        If VERSION < 22 Then
            'numero_unidad_negocio
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("NUMERO_UNIDAD_NEGOCIO")).AppendChild(XmlConfiguracion.CreateTextNode("1"))
            VERSION = 22
            Grabar()
        End If
        If VERSION < 23 Then
            'imprimir_tiques_otros
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("IMPRIMIR_TIQUES_OTROS_CONTADO")).AppendChild(XmlConfiguracion.CreateTextNode("False"))
            ' Both elements are appended before the single save, so the file on disk receives them
            ' together with version 23.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("IMPRIMIR_TIQUES_OTROS_CUENTA_CORRIENTE")).AppendChild(XmlConfiguracion.CreateTextNode("True"))
            VERSION = 23
            Grabar()
        End If
        ' In SelectSingleNode("//IMPRESORA_FISCAL"), the leading // searches from the document
        ' root and not from the CONFIGURACION node it is called on. The two new elements therefore
        ' go under the first IMPRESORA_FISCAL anywhere in the file. If the file has no
        ' IMPRESORA_FISCAL, SelectSingleNode returns Nothing and the AppendChild call throws.
        If VERSION < 24 Then
            'tecnologia impresora fiscal
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").SelectSingleNode("//IMPRESORA_FISCAL").AppendChild(XmlConfiguracion.CreateElement("TECNOLOGIA_IMPRESORA_FISCAL")).AppendChild(XmlConfiguracion.CreateTextNode("1"))
            ' The loopback address written here is the same one the IP_IMPRESORA_FISCAL getter
            ' returns for empty text. Files upgraded here and new files therefore read the same
            ' address.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").SelectSingleNode("//IMPRESORA_FISCAL").AppendChild(XmlConfiguracion.CreateElement("IP_IMPRESORA_FISCAL")).AppendChild(XmlConfiguracion.CreateTextNode("127.0.0.1"))
            VERSION = 24
            Grabar()
        End If
        ' The four price-list elements start with empty text nodes. Their getters return that text
        ' unparsed, so callers see "" until a value is set.
        If VERSION < 25 Then
            'listados de listas de precios-----------
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("LISTADOS_LISTAS_PRECIO1")).AppendChild(XmlConfiguracion.CreateTextNode(""))
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("LISTADOS_LISTAS_PRECIO2")).AppendChild(XmlConfiguracion.CreateTextNode(""))
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("LISTADOS_LISTAS_PRECIO3")).AppendChild(XmlConfiguracion.CreateTextNode(""))
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("LISTADOS_LISTAS_PRECIO4")).AppendChild(XmlConfiguracion.CreateTextNode(""))
            VERSION = 25
            Grabar()
        End If
        ' The new PUNTO_VENTA_CAJA_TIQUE takes over the old element's text, and the other two new
        ' elements start empty. Example: a file with <PUNTO_VENTA_TIQUE>4</PUNTO_VENTA_TIQUE> ends
        ' with PUNTO_VENTA_CAJA_TIQUE "4", which its getter reads as 4.
        If VERSION < 26 Then
            'nuevos puntos de venta segun el comprobante de venta
            If XmlConfiguracion.SelectSingleNode("//CONFIGURACION").SelectSingleNode("//PUNTO_VENTA_TIQUE") IsNot Nothing Then
                ' The value of the old PUNTO_VENTA_TIQUE element is carried into the new
                ' PUNTO_VENTA_CAJA_TIQUE before the old element is removed below.
                XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("PUNTO_VENTA_CAJA_TIQUE")).AppendChild(XmlConfiguracion.CreateTextNode(XmlConfiguracion.SelectSingleNode("//CONFIGURACION").SelectSingleNode("//PUNTO_VENTA_TIQUE").InnerText))
            Else
                ' Without an old element, the new one is empty. The PUNTO_VENTA_CAJA_TIQUE getter
                ' reads empty text as Integer.MinValue, the "not set" value.
                XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("PUNTO_VENTA_CAJA_TIQUE")).AppendChild(XmlConfiguracion.CreateTextNode(""))
            End If
            ' PUNTO_VENTA_CAJA_FACTURA_ELECTRONICA starts empty, so it reads as Integer.MinValue
            ' until a caller sets it.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("PUNTO_VENTA_CAJA_FACTURA_ELECTRONICA")).AppendChild(XmlConfiguracion.CreateTextNode(""))
            ' The initial type is stored as the number of TiposComprobanteENUM.Tique through
            ' CShort. This is the same numeric form that the TIPO_COMPROBANTE_INICIAL_PUNTO_VENTA
            ' setter writes and its getter converts back.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("TIPO_COMPROBANTE_INICIAL_PUNTO_VENTA")).AppendChild(XmlConfiguracion.CreateTextNode(CShort(TiposComprobanteENUM.Tique).ToString))
            Try
                ' When PUNTO_VENTA_TIQUE is absent, or is not a direct child of CONFIGURACION,
                ' RemoveChild throws. The empty Catch lets the upgrade go on to version 26 either
                ' way.
                XmlConfiguracion.SelectSingleNode("//CONFIGURACION").RemoveChild(XmlConfiguracion.SelectSingleNode("//CONFIGURACION").SelectSingleNode("//PUNTO_VENTA_TIQUE"))
            Catch ex As Exception
            End Try
            VERSION = 26
            Grabar()
        End If
        ' There is no Grabar in this step. The new element and version 27 reach the file through
        ' the version 28 step, which always runs next because 27 < 28.
        If VERSION < 27 Then
            ' The "1" written here matches the value the FORMATO_IMPRESION_FACTURA_X getter falls
            ' back to when the text cannot be read as a Byte.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("FORMATO_IMPRESION_FACTURA_X")).AppendChild(XmlConfiguracion.CreateTextNode("1"))
            VERSION = 27
        End If
        If VERSION < 28 Then
            ' As in the version 24 step, this uses a root-level //IMPRESORA_FISCAL search, so the
            ' port goes under the first IMPRESORA_FISCAL element. The "80" matches the
            ' PUERTO_TCP_IMPRESORA_FISCAL getter's fallback.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").SelectSingleNode("//IMPRESORA_FISCAL").AppendChild(XmlConfiguracion.CreateElement("PUERTO_TCP_IMPRESORA_FISCAL")).AppendChild(XmlConfiguracion.CreateTextNode("80"))
            VERSION = 28
            Grabar()
        End If
        If VERSION < 29 Then
            ' Files upgraded here start with electronic invoice format 1, the same value the
            ' getter falls back to for empty or unreadable text.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("FORMATO_IMPRESION_FACTURA_ELECTRONICA")).AppendChild(XmlConfiguracion.CreateTextNode("1"))
            VERSION = 29
            Grabar()
        End If
        If VERSION < 30 Then

            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").SelectSingleNode("//IMPRESORA_FISCAL").AppendChild(XmlConfiguracion.CreateElement("TIPO_AJUSTE_DIFERENCIA_IMPRESORA_FISCAL")).AppendChild(XmlConfiguracion.CreateTextNode("1"))
            VERSION = 30
            Grabar()
        End If
        ' For example, a file whose FORMATO_IMPRESION_FACTURA_ELECTRONICA holds "2" gets "2" for
        ' the consumidor final format. Empty or bad text reads as 1 through the getter, so "1" is
        ' written instead.
        If VERSION < 31 Then

            ' This copies the current FORMATO_IMPRESION_FACTURA_ELECTRONICA value, which the
            ' version 29 step guarantees exists. The step must stay after that one.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("FORMATO_IMPRESION_FACTURA_ELECTRONICA_CONSUMIDOR_FINAL")).AppendChild(XmlConfiguracion.CreateTextNode(FORMATO_IMPRESION_FACTURA_ELECTRONICA.ToString))
            VERSION = 31
            Grabar()
        End If
        If VERSION < 32 Then

            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("PATH_MI_ESTUDIO")).AppendChild(XmlConfiguracion.CreateTextNode(""))
            VERSION = 32
            Grabar()
        End If
        If VERSION < 33 Then
            ' A file upgraded past 33 has BOTON_PUNTO_VENTA False, the same as the template and
            ' the getter's fallback.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("BOTON_PUNTO_VENTA")).AppendChild(XmlConfiguracion.CreateTextNode("False"))
            VERSION = 33
            Grabar()
        End If
        If VERSION < 34 Then
            ' Concept 0 is written as text. The TIPO_CONCEPTO_FACTURA_VENTA getter parses it as a
            ' Byte and converts it to TiposConceptoFacturaVentaENUM.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("TIPO_CONCEPTO_FACTURA_VENTA")).AppendChild(XmlConfiguracion.CreateTextNode("0"))
            VERSION = 34
            Grabar()
        End If
        If VERSION < 35 Then
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("IMPRIMIR_AUTOMATICAMENTE_FACTURA_ELECTRONICA_CAJA_CONSUMIDOR_FINAL")).AppendChild(XmlConfiguracion.CreateTextNode("True"))
            VERSION = 35
            Grabar()
        End If
        If VERSION < 36 Then
            ' The consumidor final printer name starts empty. Its getter returns the raw text, so
            ' callers receive "" until a printer is set.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("IMPRESORA_CAJA_CONSUMIDOR_FINAL")).AppendChild(XmlConfiguracion.CreateTextNode(""))
            VERSION = 36
            Grabar()
        End If
        If VERSION < 37 Then
            ' Both flags are added in one step and saved once, so the file on disk gets the pair
            ' together with version 37.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("PUBLIC_FLAG_COMPROBANTES_1001")).AppendChild(XmlConfiguracion.CreateTextNode("False"))
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("PUBLIC_FLAG_TIPO_INTERNO_2")).AppendChild(XmlConfiguracion.CreateTextNode("False"))
            VERSION = 37
            Grabar()
        End If
        If VERSION < 38 Then
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("IMPRESION_COMPROBANTE_FISCAL_INSTANTANEA")).AppendChild(XmlConfiguracion.CreateTextNode("True"))
            VERSION = 38
            Grabar()
        End If
        If VERSION < 39 Then
            ' This copies the current FORMATO_IMPRESION_FACTURA_X value, added by the version 27
            ' step, so the new element starts with the same print format.
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("FORMATO_IMPRESION_FACTURA_X_CONSUMIDOR_FINAL")).AppendChild(XmlConfiguracion.CreateTextNode(FORMATO_IMPRESION_FACTURA_X.ToString))
            VERSION = 39
            Grabar()
        End If
        ' No step checks for version 40, so a file at 39 goes straight to 41 here.
        If VERSION < 41 Then
            'nueva key: imprimir logo sobre factura electronica rollo termico
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("IMPRIMIR_LOGO_SOBRE_FACTURA_ELECTRONICA_ROLLO_TERMICO")).AppendChild(XmlConfiguracion.CreateTextNode("True"))
            VERSION = 41
            Grabar()
        End If
        ' As in the version 39 step, this seeds the new element from FORMATO_IMPRESION_FACTURA_X,
        ' read through its getter. For example, a stored "3" gives FORMATO_IMPRESION_RECIBO_X "3".
        ' Empty or unreadable text makes the getter return 1, so "1" is written.
        If VERSION < 42 Then
            'nueva key: formato impresion recibo x
            XmlConfiguracion.SelectSingleNode("//CONFIGURACION").AppendChild(XmlConfiguracion.CreateElement("FORMATO_IMPRESION_RECIBO_X")).AppendChild(XmlConfiguracion.CreateTextNode(FORMATO_IMPRESION_FACTURA_X.ToString))
            VERSION = 42
            Grabar()
        End If
    End Sub

#End Region


#Region "PUBLIC"


    ''' <summary>
    ''' VERSION reads the first VERSION element anywhere in the document. Init compares it with each
    ''' step number, so changing this text changes which upgrade steps run on the next Init.
    ''' </summary>
    Public Shared Property VERSION As Integer
        Get
            ' Integer.Parse throws on a missing, empty or non-numeric VERSION, and Init then stops
            ' before any upgrade step. Only a stored "0" takes the template-reset branch.
            Return Integer.Parse(XmlConfiguracion.SelectSingleNode("//VERSION").InnerText)
        End Get
        Set(ByVal value As Integer)
            ' The setter needs the VERSION element to exist. Without it, SelectSingleNode returns
            ' Nothing and the assignment throws NullReferenceException.
            XmlConfiguracion.SelectSingleNode("//VERSION").InnerText = value.ToString
        End Set
    End Property


    ''' <summary>
    ''' The manual sale price type for B invoices is stored as its number. The getter uses
    ''' Integer.Parse with no fallback, so empty or non-numeric text throws instead of returning a
    ''' default. The template stores 2.
    ''' </summary>
    Public Shared Property TIPO_PRECIO_VENTA_MANUAL_FACTURA_B As TiposPrecioManualVentaENUM
        Get
            Return CType(Integer.Parse(XmlConfiguracion.SelectSingleNode("//TIPO_PRECIO_VENTA_MANUAL_FACTURA_B").InnerText), TiposPrecioManualVentaENUM)
        End Get
        Set(ByVal value As TiposPrecioManualVentaENUM)
            ' CByte turns the enum into a number from 0 to 255 and throws OverflowException
            ' outside that range. The Byte is then converted to decimal text for InnerText, so a
            ' value of 2 is stored as "2".
            XmlConfiguracion.SelectSingleNode("//TIPO_PRECIO_VENTA_MANUAL_FACTURA_B").InnerText = CByte(value)
        End Set
    End Property
    ''' <summary>
    ''' This follows the same storage rules as TIPO_PRECIO_VENTA_MANUAL_FACTURA_B, on its own
    ''' element. The template also stores 2 here, and Integer.Parse throws on empty text.
    ''' </summary>
    Public Shared Property TIPO_PRECIO_VENTA_MANUAL_FACTURA_A As TiposPrecioManualVentaENUM
        Get
            Return CType(Integer.Parse(XmlConfiguracion.SelectSingleNode("//TIPO_PRECIO_VENTA_MANUAL_FACTURA_A").InnerText), TiposPrecioManualVentaENUM)
        End Get
        Set(ByVal value As TiposPrecioManualVentaENUM)
            XmlConfiguracion.SelectSingleNode("//TIPO_PRECIO_VENTA_MANUAL_FACTURA_A").InnerText = CByte(value)
        End Set
    End Property

    ''' <summary>
    ''' The fiscal printer type sits inside IMPRESORA_FISCAL, but the //TIPO_IMPRESORA_FISCAL search
    ''' finds it wherever it is in the document.
    ''' </summary>
    Public Shared Property TIPO_IMPRESORA_FISCAL As Short
        Get
            Dim tipo As Short
            ' Empty text, as in the template, reads as Short.MinValue, meaning no printer type is
            ' set.
            If Short.TryParse(XmlConfiguracion.SelectSingleNode("//TIPO_IMPRESORA_FISCAL").InnerText, tipo) = False Then
                tipo = Short.MinValue
            End If
            Return tipo
        End Get
        Set(ByVal value As Short)
            ' The setter writes any Short, including Short.MinValue as "-32768". The getter reads
            ' that back as Short.MinValue, so "not set" round-trips here even though it is not
            ' stored as empty text.
            XmlConfiguracion.SelectSingleNode("//TIPO_IMPRESORA_FISCAL").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property PUERTO_IMPRESORA_FISCAL As Short
        Get
            Dim Puerto As Short
            ' Empty or non-numeric text reads as Short.MinValue. Values above 32767 also fail to
            ' parse.
            If Short.TryParse(XmlConfiguracion.SelectSingleNode("//PUERTO_IMPRESORA_FISCAL").InnerText, Puerto) = False Then
                Puerto = Short.MinValue
            End If
            Return Puerto
        End Get
        Set(ByVal value As Short)
            ' Short.MinValue is written as "-32768" and reads back unchanged, the same value an
            ' empty element gives.
            XmlConfiguracion.SelectSingleNode("//PUERTO_IMPRESORA_FISCAL").InnerText = value.ToString
        End Set
    End Property

#Region "DEFINIR LA VELOCIDAD DE COMUNICACION PARA CADA IMPRESORA FISCAL"
    Public Shared Property VELOCIDAD_IMPRESORA_FISCAL As Integer
        Get
            Dim velocidad As Integer
            ' This is the only getter that checks for the element. A file without it reads as
            ' Integer.MinValue, but the setter throws on such a file.
            If XmlConfiguracion.SelectSingleNode("//VELOCIDAD_IMPRESORA_FISCAL") IsNot Nothing Then
                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//VELOCIDAD_IMPRESORA_FISCAL").InnerText, velocidad) = False Then
                    velocidad = Integer.MinValue
                End If
            Else
                velocidad = Integer.MinValue
            End If

            Return velocidad
        End Get
        Set(ByVal value As Integer)
            ' The number is stored as decimal text, so a speed of 9600 is stored as "9600" and
            ' read back as 9600.
            XmlConfiguracion.SelectSingleNode("//VELOCIDAD_IMPRESORA_FISCAL").InnerText = value.ToString
        End Set
    End Property
#End Region
    Public Shared Property LONGITUD_MEDIO_PAGO_IMPRESORA_FISCAL As Short
        Get
            Dim longitud As Short
            ' Short.MinValue means no length is configured. The template leaves all length
            ' elements empty.
            If Short.TryParse(XmlConfiguracion.SelectSingleNode("//LONGITUD_MEDIO_PAGO_IMPRESORA_FISCAL").InnerText, longitud) = False Then
                longitud = Short.MinValue
            End If
            Return longitud
        End Get
        Set(ByVal value As Short)
            XmlConfiguracion.SelectSingleNode("//LONGITUD_MEDIO_PAGO_IMPRESORA_FISCAL").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' The rules match LONGITUD_MEDIO_PAGO_IMPRESORA_FISCAL: empty or unparseable text gives
    ''' Short.MinValue, and any Short is written as its decimal text.
    ''' </summary>
    Public Shared Property LONGITUD_DOMICILIO As Short
        Get
            Dim longitud As Short
            If Short.TryParse(XmlConfiguracion.SelectSingleNode("//LONGITUD_DOMICILIO").InnerText, longitud) = False Then
                longitud = Short.MinValue
            End If
            Return longitud
        End Get
        Set(ByVal value As Short)
            XmlConfiguracion.SelectSingleNode("//LONGITUD_DOMICILIO").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property IMPRIMIR_DESCRIPCION_CORTA As Boolean
        Get
            ' Unparseable text reads as True, but a missing element reads as False through the
            ' Catch.
            Dim boolea As Boolean
            Try

                ' Boolean.TryParse accepts "True" or "False" in any letter case, with surrounding
                ' white space, so "false" reads as False. Anything else, including empty text,
                ' takes the True fallback.
                If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//IMPRIMIR_DESCRIPCION_CORTA").InnerText, boolea) = False Then
                    boolea = True
                End If
            Catch ex As Exception
                boolea = False
            End Try
            Return boolea
        End Get
        Set(ByVal value As Boolean)
            ' value.ToString gives "True" or "False", which the getter always parses back to the
            ' same value.
            XmlConfiguracion.SelectSingleNode("//IMPRIMIR_DESCRIPCION_CORTA").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property IMPRESORA_FISCALIZADA As Boolean
        Get
            Dim boolea As Boolean
            ' Boolean.TryParse leaves False on failure, so the default True has to be set here.
            ' Values written by the setter ("True"/"False") always parse.
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//IMPRESORA_FISCALIZADA").InnerText, boolea) = False Then
                boolea = True
            End If
            Return boolea
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//IMPRESORA_FISCALIZADA").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property LONGITUD_ENCABEZADO As Short
        Get
            Dim longitud As Short
            If Short.TryParse(XmlConfiguracion.SelectSingleNode("//LONGITUD_ENCABEZADO").InnerText, longitud) = False Then
                longitud = Short.MinValue
            End If
            Return longitud
        End Get
        Set(ByVal value As Short)
            XmlConfiguracion.SelectSingleNode("//LONGITUD_ENCABEZADO").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property LONGITUD_PIE As Short
        Get
            Dim longitud As Short
            If Short.TryParse(XmlConfiguracion.SelectSingleNode("//LONGITUD_PIE").InnerText, longitud) = False Then
                longitud = Short.MinValue
            End If
            Return longitud
        End Get
        Set(ByVal value As Short)
            XmlConfiguracion.SelectSingleNode("//LONGITUD_PIE").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' The Try catches a missing element. SelectSingleNode returns Nothing, InnerText throws
    ''' NullReferenceException, and the getter returns Short.MinValue, the same as for empty text.
    ''' </summary>
    Public Shared Property TIPO_FORMA_EMISION_REMITOS_R As Short
        Get
            Dim tipo_forma_emision As Short
            Try

                If Short.TryParse(XmlConfiguracion.SelectSingleNode("//TIPO_FORMA_EMISION_REMITOS_R").InnerText, tipo_forma_emision) = False Then
                    tipo_forma_emision = Short.MinValue
                End If
            Catch ex As Exception
                tipo_forma_emision = Short.MinValue
            End Try

            Return tipo_forma_emision
        End Get
        Set(ByVal value As Short)
            ' Short.MinValue is the "not set" value. It is stored as empty text, and the getter
            ' turns empty text back into Short.MinValue, so the two round-trip.
            If value <> Short.MinValue Then
                XmlConfiguracion.SelectSingleNode("//TIPO_FORMA_EMISION_REMITOS_R").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//TIPO_FORMA_EMISION_REMITOS_R").InnerText = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' This uses the same "not set" mapping as TIPO_FORMA_EMISION_REMITOS_R, on its own element.
    ''' Short.MinValue is stored as empty text and read back as Short.MinValue.
    ''' </summary>
    Public Shared Property TIPO_FORMA_EMISION_REMITOS_X As Short
        Get
            Dim tipo_forma_emision As Short
            Try
                If Short.TryParse(XmlConfiguracion.SelectSingleNode("//TIPO_FORMA_EMISION_REMITOS_X").InnerText, tipo_forma_emision) = False Then
                    tipo_forma_emision = Short.MinValue
                End If

            Catch ex As Exception
                tipo_forma_emision = Short.MinValue
            End Try

            Return tipo_forma_emision
        End Get
        Set(ByVal value As Short)
            If value <> Short.MinValue Then
                XmlConfiguracion.SelectSingleNode("//TIPO_FORMA_EMISION_REMITOS_X").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//TIPO_FORMA_EMISION_REMITOS_X").InnerText = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unparseable or out-of-range text reads as 1, the template's default.
    ''' </summary>
    Public Shared Property TIPO_TAMANO_REMITO_X_HOJA_LISA As TiposTamanoRemitosHojaLisaENUM
        Get

            ' Byte.TryParse accepts only 0 to 255, so text such as "-1" or "300" takes the
            ' fallback of 1.
            Dim tam As Byte
            If Byte.TryParse(XmlConfiguracion.SelectSingleNode("//TIPO_TAMANO_REMITO_X_HOJA_LISA").InnerText, tam) = False Then
                tam = 1
            End If
            ' The Byte is converted to TiposTamanoRemitosHojaLisaENUM on return with no check that
            ' the number names one of its members. A stored "7" returns the enum value 7.
            Return tam

        End Get
        Set(ByVal value As TiposTamanoRemitosHojaLisaENUM)
            ' Str puts a leading space before non-negative numbers, so 2 is stored as " 2".
            ' Byte.TryParse in the getter allows leading white space and reads it back as 2.
            XmlConfiguracion.SelectSingleNode("//TIPO_TAMANO_REMITO_X_HOJA_LISA").InnerText = Str(value)

        End Set
    End Property
    ''' <summary>
    ''' Parsing and the "not set" mapping match the two remito forms: empty, unparseable or missing
    ''' text gives Short.MinValue.
    ''' </summary>
    Public Shared Property TIPO_FORMA_EMISION_RECIBOS_X As Short
        Get
            Dim tipo_forma_emision As Short
            Try


                If Short.TryParse(XmlConfiguracion.SelectSingleNode("//TIPO_FORMA_EMISION_RECIBOS_X").InnerText, tipo_forma_emision) = False Then
                    tipo_forma_emision = Short.MinValue
                End If
            Catch ex As Exception
                tipo_forma_emision = Short.MinValue
            End Try

            Return tipo_forma_emision
        End Get
        Set(ByVal value As Short)
            If value <> Short.MinValue Then
                XmlConfiguracion.SelectSingleNode("//TIPO_FORMA_EMISION_RECIBOS_X").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//TIPO_FORMA_EMISION_RECIBOS_X").InnerText = ""
            End If
        End Set
    End Property
    Public Shared Property PUNTO_VENTA_FACTURA_LISTAS As Integer
        Get
            Dim punto_venta As Integer
            ' The Try also covers a missing element. SelectSingleNode then returns Nothing,
            ' InnerText throws, and the getter returns Integer.MinValue instead.
            Try
                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_FACTURA_LISTAS").InnerText, punto_venta) = False Then
                    punto_venta = Integer.MinValue
                End If
            Catch ex As Exception
                punto_venta = Integer.MinValue
            End Try
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            ' Integer.MinValue is the "not set" value and is stored as empty text. For example,
            ' setting Integer.MinValue writes "" and reading "" returns Integer.MinValue.
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_FACTURA_LISTAS").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_FACTURA_LISTAS").InnerText = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' This uses the same Integer.MinValue "not set" mapping as PUNTO_VENTA_FACTURA_LISTAS. For
    ''' example, a stored "5" reads as 5, and setting Integer.MinValue stores "" again.
    ''' </summary>
    Public Shared Property PUNTO_VENTA_REMITOS_R As Integer
        Get
            Dim punto_venta As Integer
            Try


                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_REMITOS_R").InnerText, punto_venta) = False Then
                    punto_venta = Integer.MinValue
                End If
            Catch ex As Exception
                punto_venta = Integer.MinValue
            End Try
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_REMITOS_R").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_REMITOS_R").InnerText = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Integer.MinValue mapping and missing-element handling are the same as for
    ''' PUNTO_VENTA_REMITOS_R, on the PUNTO_VENTA_REMITOS_X element.
    ''' </summary>
    Public Shared Property PUNTO_VENTA_REMITOS_X As Integer
        Get
            Dim punto_venta As Integer
            Try


                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_REMITOS_X").InnerText, punto_venta) = False Then
                    punto_venta = Integer.MinValue
                End If
            Catch ex As Exception
                punto_venta = Integer.MinValue
            End Try
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_REMITOS_X").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_REMITOS_X").InnerText = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' Empty, unparseable or missing text reads as Integer.MinValue, and the setter writes
    ''' Integer.MinValue back as empty text.
    ''' </summary>
    Public Shared Property PUNTO_VENTA_RECIBOS_X As Integer
        Get
            Dim punto_venta As Integer
            Try


                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_RECIBOS_X").InnerText, punto_venta) = False Then
                    punto_venta = Integer.MinValue
                End If
            Catch ex As Exception
                punto_venta = Integer.MinValue
            End Try
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_RECIBOS_X").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_RECIBOS_X").InnerText = ""
            End If
        End Set
    End Property
    Public Shared Property PUNTO_VENTA_ORDENES_PAGO As Integer
        Get
            Dim punto_venta As Integer
            ' Unlike the neighbouring punto de venta getters, this one has no Try, so a missing
            ' element throws NullReferenceException.
            If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_ORDENES_PAGO").InnerText, punto_venta) = False Then
                punto_venta = Integer.MinValue
            End If
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            ' The setter still maps Integer.MinValue to empty text, which the getter turns back
            ' into Integer.MinValue.
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_ORDENES_PAGO").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_ORDENES_PAGO").InnerText = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' This uses the same Try and Integer.MinValue "not set" mapping as the other punto de venta
    ''' properties. The template leaves it empty.
    ''' </summary>
    Public Shared Property PUNTO_VENTA_PRESUPUESTOS As Integer
        Get
            Dim punto_venta As Integer
            Try


                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_PRESUPUESTOS").InnerText, punto_venta) = False Then
                    punto_venta = Integer.MinValue
                End If
            Catch ex As Exception
                punto_venta = Integer.MinValue
            End Try
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_PRESUPUESTOS").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_PRESUPUESTOS").InnerText = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' Empty, unparseable or missing text reads as Integer.MinValue, and setting Integer.MinValue
    ''' stores empty text.
    ''' </summary>
    Public Shared Property PUNTO_VENTA_PEDIDOS As Integer
        Get
            Dim punto_venta As Integer
            Try


                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_PEDIDOS").InnerText, punto_venta) = False Then
                    punto_venta = Integer.MinValue
                End If
            Catch ex As Exception
                punto_venta = Integer.MinValue
            End Try
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_PEDIDOS").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_PEDIDOS").InnerText = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' This returns the punto de venta of the first entry whose tipo matches, in document order. It
    ''' returns Integer.MinValue when the list has no entry for that type. The whole list is parsed
    ''' again on each call.
    ''' </summary>
    Public Shared ReadOnly Property PUNTO_VENTA_TIPO_COMPROBANTE(ByVal tipo_comprobante As TiposComprobanteENUM) As Integer
        Get
            ' Integer.MinValue is the result when no entry matches. This is the same "not set"
            ' value the individual punto de venta properties use.
            Dim punto_venta As Integer = Integer.MinValue

            ' Each call reads TIPOS_COMPROBANTES_VENTA, which builds a new list from the XML. The
            ' lookup therefore reflects the document in memory, including changes not yet saved.
            Dim clases_comprobante_venta As List(Of ClassComprobante) = TIPOS_COMPROBANTES_VENTA
            For Each c As ClassComprobante In clases_comprobante_venta
                If c.tipo = tipo_comprobante Then
                    ' Exit For stops at the first match, so a later entry with the same tipo is
                    ' never returned.
                    punto_venta = c.punto_venta
                    Exit For
                End If
            Next

            Return punto_venta
        End Get
    End Property
    ''' <summary>
    ''' This uses the same Try and Integer.MinValue mapping as the other punto de venta properties,
    ''' on the PUNTO_VENTA_LIQUIDACION_COMPRA element.
    ''' </summary>
    Public Shared Property PUNTO_VENTA_LIQUIDACION_COMPRA As Integer
        Get
            Dim punto_venta As Integer
            Try

                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_LIQUIDACION_COMPRA").InnerText, punto_venta) = False Then
                    punto_venta = Integer.MinValue
                End If
            Catch ex As Exception
                punto_venta = Integer.MinValue
            End Try
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_LIQUIDACION_COMPRA").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_LIQUIDACION_COMPRA").InnerText = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' Empty, unparseable or missing text reads as Integer.MinValue, and the setter stores
    ''' Integer.MinValue as empty text.
    ''' </summary>
    Public Shared Property PUNTO_VENTA_ORDEN_COMPRA As Integer
        Get
            Dim punto_venta As Integer
            Try

                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_ORDEN_COMPRA").InnerText, punto_venta) = False Then
                    punto_venta = Integer.MinValue
                End If
            Catch ex As Exception
                punto_venta = Integer.MinValue
            End Try
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_ORDEN_COMPRA").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_ORDEN_COMPRA").InnerText = ""
            End If
        End Set
    End Property


#End Region

#Region "LISTA TIPOS COMPROBANTES"
    ''' <summary>
    ''' The list is stored as COMPROBANTE children of TIPOS_COMPROBANTES_VENTA, each with a TIPO and
    ''' a PUNTO_VENTA child. The getter builds a new list each time. Changing that list does not
    ''' change the document until it is assigned back through the setter.
    ''' </summary>
    Public Shared Property TIPOS_COMPROBANTES_VENTA As List(Of ClassComprobante)
        Get
            Dim clases As New List(Of ClassComprobante)
            ' A file without TIPOS_COMPROBANTES_VENTA makes nodo_comprobantes Nothing, and reading
            ' ChildNodes then throws.
            Dim nodo_comprobantes As Xml.XmlNode = XmlConfiguracion.SelectSingleNode("//TIPOS_COMPROBANTES_VENTA")
            ' With no COMPROBANTE children, as in the template, Count is 0 and an empty list is
            ' returned.
            For i As Integer = 0 To nodo_comprobantes.ChildNodes.Count - 1
                ' Every child is read as a COMPROBANTE, and the element name is not checked.
                Dim nodo_comprobante As Xml.XmlNode = nodo_comprobantes.ChildNodes(i)
                Dim clase_comprobante As New ClassComprobante
                ' The position of each child matters: TIPO must be the first child of each
                ' COMPROBANTE and PUNTO_VENTA the second. The setter below writes them in that
                ' order.
                clase_comprobante.tipo = Short.Parse(nodo_comprobante.ChildNodes(0).InnerText)
                ' Short.Parse is not caught. One empty, non-numeric or over-32767 entry makes the
                ' whole list throw, and PUNTO_VENTA_TIPO_COMPROBANTE throws with it.
                clase_comprobante.punto_venta = Short.Parse(nodo_comprobante.ChildNodes(1).InnerText)
                clases.Add(clase_comprobante)
            Next
            Return clases
        End Get
        Set(ByVal value As List(Of ClassComprobante))
            ' If TIPOS_COMPROBANTES_VENTA is missing, nodo_comprobantes is Nothing and RemoveAll
            ' throws before anything changes. If value is Nothing, the old entries are already
            ' removed when the For Each throws, so the document is left with an empty list.
            Dim nodo_comprobantes As Xml.XmlNode = XmlConfiguracion.SelectSingleNode("//TIPOS_COMPROBANTES_VENTA")
            ' RemoveAll drops every existing COMPROBANTE before the list is rebuilt, so the stored
            ' list always equals the value given.
            nodo_comprobantes.RemoveAll()
            ' Entries are written in list order. With duplicate tipos,
            ' PUNTO_VENTA_TIPO_COMPROBANTE uses the first one.
            For Each clase As ClassComprobante In value
                Dim nodo_comprobante As Xml.XmlElement = XmlConfiguracion.CreateElement("COMPROBANTE")
                nodo_comprobante.AppendChild(XmlConfiguracion.CreateElement("TIPO")).AppendChild(XmlConfiguracion.CreateTextNode(clase.tipo.ToString))
                nodo_comprobante.AppendChild(XmlConfiguracion.CreateElement("PUNTO_VENTA")).AppendChild(XmlConfiguracion.CreateTextNode(clase.punto_venta.ToString))
                nodo_comprobantes.AppendChild(nodo_comprobante)
            Next
        End Set
    End Property
#End Region


#Region "CONFIGURACION EMPRESA"


    ''' <summary>
    ''' This looks up the CUIT that oTABLA_CUITS.SELECT_CUIT returns for mDB.REGISTRO_CUIT among the
    ''' children of the CUITS element. It returns the first matching node, or Nothing when none
    ''' matches. Unlike the other members, it is a Private instance property, so only code inside
    ''' this class can read it.
    ''' </summary>
    Private ReadOnly Property NODOXML_CUITS As Xml.XmlNode
        Get
            Dim NODO_CUIT_SELCIONADO As Xml.XmlNode = Nothing
            ' The selected CUIT is compared as plain text with InnerText, so the two must match
            ' character for character.
            Dim cuit_legal_sel As String = oTABLA_CUITS.SELECT_CUIT(mDB.REGISTRO_CUIT)
            For Each nodo_cuit As Xml.XmlNode In XmlConfiguracion.SelectSingleNode("//CUITS")
                If nodo_cuit.SelectSingleNode("//CUIT").InnerText = cuit_legal_sel Then
                    NODO_CUIT_SELCIONADO = nodo_cuit
                    Exit For
                End If
            Next
            Return NODO_CUIT_SELCIONADO
        End Get
    End Property


    ''' <summary>
    ''' This overwrites the file at PATH_CONFIGURACION_EMPRESA_XML with the whole document in
    ''' memory. No setter calls it, so unsaved changes are lost unless a caller runs it.
    ''' </summary>
    Public Shared Sub Grabar()
        ' Save creates the file or replaces it, using PATH_CONFIGURACION_EMPRESA_XML as set by the
        ' latest Init. Before any Init, both the path and the document are Nothing, so a call then
        ' throws.
        XmlConfiguracion.Save(PATH_CONFIGURACION_EMPRESA_XML)
    End Sub
    ''' <summary>
    ''' The AFIP validation type is stored as a Byte number, and the template stores 2.
    ''' </summary>
    Public Shared Property TIPO_VALIDACION_DOCUMENTOS_AFIP As TelvoRo.mTiposGeneral.TiposValidacionDOCUMENTOS_AFIP
        Get
            Dim tipo As Byte

            Try
                ' Unparseable, empty or out-of-range text reads as 0. A missing element also reads
                ' as 0 through the Catch.
                If Byte.TryParse(XmlConfiguracion.SelectSingleNode("//TIPO_VALIDACION_DOCUMENTOS_AFIP").InnerText, tipo) = False Then
                    tipo = 0
                End If

            Catch ex As Exception
                tipo = 0
            End Try
            ' The Byte is converted to the enum on return with no check that the number names a
            ' member.
            Return tipo
        End Get
        Set(ByVal value As TelvoRo.mTiposGeneral.TiposValidacionDOCUMENTOS_AFIP)
            ' CByte throws OverflowException for an enum value outside 0 to 255. Otherwise the
            ' number is stored as decimal text.
            XmlConfiguracion.SelectSingleNode("//TIPO_VALIDACION_DOCUMENTOS_AFIP").InnerText = CByte(value)
        End Set
    End Property
    ''' <summary>
    ''' The template and new files store 1 here. Empty or unparseable text reads as Short.MinValue.
    ''' </summary>
    Public Shared Property NUMERO_CAJA As Short
        Get
            ' The Short.MinValue start value is replaced either way. TryParse writes 0 on failure,
            ' and the If then sets Short.MinValue again.
            Dim numero As Short = Short.MinValue
            If Short.TryParse(XmlConfiguracion.SelectSingleNode("//NUMERO_CAJA").InnerText, numero) = False Then
                numero = Short.MinValue
            End If
            Return numero
        End Get
        Set(ByVal value As Short)
            ' There is no "not set" mapping here. Short.MinValue is written as "-32768" and read
            ' back as -32768, not as empty text.
            XmlConfiguracion.SelectSingleNode("//NUMERO_CAJA").InnerText = value
        End Set
    End Property
    ''' <summary>
    ''' The abbreviated payment code starts empty in the template, so it reads as Short.MinValue
    ''' until set.
    ''' </summary>
    Public Shared Property CODIGO_MEDIO_PAGO_ABREVIADO As Short
        Get
            Dim codigo As Short = Short.MinValue
            If Short.TryParse(XmlConfiguracion.SelectSingleNode("//CODIGO_MEDIO_PAGO_ABREVIADO").InnerText, codigo) = False Then
                codigo = Short.MinValue
            End If
            Return codigo
        End Get
        Set(ByVal value As Short)
            ' The Short is converted to its decimal text implicitly, so Short.MinValue is stored
            ' as "-32768", which the getter returns unchanged.
            XmlConfiguracion.SelectSingleNode("//CODIGO_MEDIO_PAGO_ABREVIADO").InnerText = value
        End Set
    End Property

    ''' <summary>
    ''' The template and new files store warehouse number 1. Empty or unparseable text reads as
    ''' Short.MinValue.
    ''' </summary>
    Public Shared Property NUMERO_ALMACEN As Short
        Get
            Dim numero_caja As Short = Short.MinValue
            If Short.TryParse(XmlConfiguracion.SelectSingleNode("//NUMERO_ALMACEN").InnerText, numero_caja) = False Then
                numero_caja = Short.MinValue
            End If
            Return numero_caja
        End Get
        Set(ByVal value As Short)
            XmlConfiguracion.SelectSingleNode("//NUMERO_ALMACEN").InnerText = value
        End Set
    End Property

    Public Shared Property ADVERTENCIAS_STOCK As Boolean
        Get
            Dim valor As Boolean
            ' Unparseable text reads as True, while the template stores False.
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//ADVERTENCIAS_STOCK").InnerText, valor) = False Then
                valor = True
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//ADVERTENCIAS_STOCK").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' As with ADVERTENCIAS_STOCK, unparseable or empty text reads as True although the template
    ''' stores False.
    ''' </summary>
    Public Shared Property PEDIR_OBSERVACIONES_REMITOS_R As Boolean
        Get
            Dim valor As Boolean
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//PEDIR_OBSERVACIONES_REMITOS_R").InnerText, valor) = False Then
                valor = True
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//PEDIR_OBSERVACIONES_REMITOS_R").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property ALERTA_POR_PRECIO_VENCIDO As Boolean
        Get
            Dim valor As Boolean = False
            ' TryParse already leaves False on failure, so unparseable text reads as False.
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//ALERTA_POR_PRECIO_VENCIDO").InnerText, valor) = False Then
                valor = False
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//ALERTA_POR_PRECIO_VENCIDO").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' Empty or unparseable text reads as False, matching the template default.
    ''' </summary>
    Public Shared Property VENDER_CON_ESCANER As Boolean
        Get
            Dim valor As Boolean = False
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//VENDER_CON_ESCANER").InnerText, valor) = False Then
                valor = False
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//VENDER_CON_ESCANER").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' Empty or unparseable text reads as False, although the template and the version 21 step both
    ''' store True.
    ''' </summary>
    Public Shared Property LEER_SALDO_CUENTA_CORRIENTE_EN_CADA_VENTA As Boolean
        Get
            Dim valor As Boolean = False
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//LEER_SALDO_CUENTA_CORRIENTE_EN_CADA_VENTA").InnerText, valor) = False Then
                valor = False
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//LEER_SALDO_CUENTA_CORRIENTE_EN_CADA_VENTA").InnerText = value.ToString
        End Set
    End Property

    Public Shared Property TIPO_REPLICA As String
        Get
            ' This returns the raw text with no default. The template stores SUCURSAL.
            Return XmlConfiguracion.SelectSingleNode("//TIPO_REPLICA").InnerText
        End Get
        Set(ByVal value As String)
            ' value.ToString throws NullReferenceException when value is Nothing, so Nothing
            ' cannot be stored. An empty string is stored as it is.
            XmlConfiguracion.SelectSingleNode("//TIPO_REPLICA").InnerText = value.ToString
        End Set
    End Property


    ''' <summary>
    ''' The version 26 step creates this element and carries over any PUNTO_VENTA_TIQUE text. Empty,
    ''' unparseable or missing text reads as Integer.MinValue.
    ''' </summary>
    Public Shared Property PUNTO_VENTA_CAJA_TIQUE As Integer
        Get
            Dim punto_venta As Integer
            Try
                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_CAJA_TIQUE").InnerText, punto_venta) = False Then
                    punto_venta = Integer.MinValue
                End If
            Catch ex As Exception
                punto_venta = Integer.MinValue
            End Try
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            ' Setting Integer.MinValue writes empty text, which reads back as Integer.MinValue.
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_CAJA_TIQUE").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_CAJA_TIQUE").InnerText = ""
            End If
        End Set
    End Property
    Public Shared Property TIPO_COMPROBANTE_INICIAL_PUNTO_VENTA As TiposComprobanteENUM
        Get

            Dim tipo_comprobante As TiposComprobanteENUM
            Try
                ' Empty text reads as 0. Non-numeric text makes the conversion throw and reads as
                ' SinComprobante_0.
                If XmlConfiguracion.SelectSingleNode("//TIPO_COMPROBANTE_INICIAL_PUNTO_VENTA").InnerText <> "" Then
                    ' CType from String to the enum converts the text as a number, so "6" gives
                    ' the enum value 6 whether or not a member has that number. Text that is not a
                    ' number throws and goes to the Catch.
                    tipo_comprobante = CType(XmlConfiguracion.SelectSingleNode("//TIPO_COMPROBANTE_INICIAL_PUNTO_VENTA").InnerText, TiposComprobanteENUM)
                Else
                    tipo_comprobante = 0
                End If
            Catch ex As Exception
                ' Any exception in the Try, including a missing element, ends here and returns
                ' TiposComprobanteENUM.Otro.
                tipo_comprobante = TiposComprobanteENUM.Otro
            End Try
            Return tipo_comprobante
        End Get
        Set(ByVal value As TiposComprobanteENUM)
            ' The type is stored as its number so the CType in the getter can read it back.
            XmlConfiguracion.SelectSingleNode("//TIPO_COMPROBANTE_INICIAL_PUNTO_VENTA").InnerText = CShort(value).ToString
        End Set
    End Property
    ''' <summary>
    ''' The template and the version 26 step both create this element empty, so it reads as
    ''' Integer.MinValue until set.
    ''' </summary>
    Public Shared Property PUNTO_VENTA_CAJA_FACTURA_ELECTRONICA As Integer
        Get
            Dim punto_venta As Integer
            Try

                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_CAJA_FACTURA_ELECTRONICA").InnerText, punto_venta) = False Then
                    punto_venta = Integer.MinValue
                End If
            Catch ex As Exception
                punto_venta = Integer.MinValue
            End Try
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_CAJA_FACTURA_ELECTRONICA").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_CAJA_FACTURA_ELECTRONICA").InnerText = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' This uses the same Integer.MinValue mapping and Try as the other punto de venta properties.
    ''' The template leaves it empty.
    ''' </summary>
    Public Shared Property PUNTO_VENTA_OTROS As Integer
        Get
            Dim punto_venta As Integer
            Try


                If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_OTROS").InnerText, punto_venta) = False Then
                    punto_venta = Integer.MinValue
                End If
            Catch ex As Exception
                punto_venta = Integer.MinValue
            End Try
            Return punto_venta
        End Get
        Set(ByVal value As Integer)
            If value <> Integer.MinValue Then
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_OTROS").InnerText = value.ToString
            Else
                XmlConfiguracion.SelectSingleNode("//PUNTO_VENTA_OTROS").InnerText = ""
            End If
        End Set
    End Property
    Public Shared Property TIPO_ACTIVIDAD As TelvoRo.mTiposGeneral.TiposActividadENUM
        Get
            Dim TIPO As Byte

            Try
                ' This fallback also covers values above 255 and the empty text written for
                ' NO_DEFINIDO.
                If Byte.TryParse(XmlConfiguracion.SelectSingleNode("//TIPO_ACTIVIDAD").InnerText, TIPO) = False Then
                    TIPO = 0
                End If

            Catch ex As Exception
                TIPO = 0
            End Try
            ' The Byte becomes TiposActividadENUM on return with no range check. The template
            ' stores 1 here.
            Return TIPO
        End Get
        Set(ByVal value As TelvoRo.mTiposGeneral.TiposActividadENUM)
            ' NO_DEFINIDO is stored as empty text, which the getter reads back as 0, whatever
            ' value NO_DEFINIDO has.
            If value <> TiposActividadENUM.Nulo Then
                ' CByte throws OverflowException for an enum value outside 0 to 255.
                XmlConfiguracion.SelectSingleNode("//TIPO_ACTIVIDAD").InnerText = CByte(value).ToString
            Else
                ' This branch runs only for TiposActividadENUM.Nulo.
                XmlConfiguracion.SelectSingleNode("//TIPO_ACTIVIDAD").InnerText = ""
            End If
        End Set
    End Property
    Public Shared Property NUMERO_UNIDAD_NEGOCIO As Byte
        Get
            Dim valor As Byte = 0
            ' The template leaves this empty, so new files read 0 until set. The version 22
            ' upgrade writes 1 instead.
            If Byte.TryParse(XmlConfiguracion.SelectSingleNode("//NUMERO_UNIDAD_NEGOCIO").InnerText, valor) = False Then
                valor = 0
            End If
            Return valor
        End Get
        Set(ByVal value As Byte)
            ' Any Byte is stored as decimal text. A 0 written here reads back as 0, the same as
            ' empty text.
            XmlConfiguracion.SelectSingleNode("//NUMERO_UNIDAD_NEGOCIO").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' Unparseable or empty text reads as True, matching the template and the version 23 step,
    ''' which both store True.
    ''' </summary>
    Public Shared Property IMPRIMIR_TIQUES_OTROS_CUENTA_CORRIENTE As Boolean
        Get
            Dim valor As Boolean
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//IMPRIMIR_TIQUES_OTROS_CUENTA_CORRIENTE").InnerText, valor) = False Then
                valor = True
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//IMPRIMIR_TIQUES_OTROS_CUENTA_CORRIENTE").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' This property is backed by the IMPRIMIR_TIQUES_OTROS_CONTADO element. Renaming either the
    ''' property or the element breaks the link with files already written.
    ''' </summary>
    Public Shared Property IMPRIMIR_TIQUES_1001_CONTADO As Boolean
        Get
            Dim valor As Boolean
            ' Unparseable text reads as True, while the template and the version 23 step store
            ' False.
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//IMPRIMIR_TIQUES_OTROS_CONTADO").InnerText, valor) = False Then
                valor = True
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            ' The setter writes the same IMPRIMIR_TIQUES_OTROS_CONTADO element the getter reads.
            XmlConfiguracion.SelectSingleNode("//IMPRIMIR_TIQUES_OTROS_CONTADO").InnerText = value.ToString
        End Set
    End Property

#Region "CONFIGURACION IMPRESORA FISCAL"
    ''' <summary>
    ''' The template leaves the technology empty, which reads as 0. Files upgraded through the
    ''' version 24 step start at 1.
    ''' </summary>
    Public Shared Property TECNOLOGIA_IMPRESORA_FISCAL As Byte
        Get
            Dim tecnologia As Byte
            Try
                ' An implicit String-to-Byte conversion is used here. Empty, non-numeric or
                ' over-255 text throws and reads as 0.
                tecnologia = XmlConfiguracion.SelectSingleNode("//TECNOLOGIA_IMPRESORA_FISCAL").InnerText
            Catch ex As Exception
                tecnologia = 0
            End Try
            Return tecnologia
        End Get
        Set(ByVal value As Byte)
            XmlConfiguracion.SelectSingleNode("//TECNOLOGIA_IMPRESORA_FISCAL").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property IP_IMPRESORA_FISCAL As String
        Get
            ' Empty text falls back to the loopback address, the same value the version 24 upgrade
            ' writes.
            If XmlConfiguracion.SelectSingleNode("//IP_IMPRESORA_FISCAL").InnerText <> "" Then
                Return XmlConfiguracion.SelectSingleNode("//IP_IMPRESORA_FISCAL").InnerText
            Else
                Return "127.0.0.1"
            End If

        End Get
        Set(ByVal value As String)
            XmlConfiguracion.SelectSingleNode("//IP_IMPRESORA_FISCAL").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property PUERTO_TCP_IMPRESORA_FISCAL As Integer
        Get
            Dim puerto As Integer
            ' The template leaves this empty, so a new file reads port 80, the same value the
            ' version 28 upgrade writes.
            If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//PUERTO_TCP_IMPRESORA_FISCAL").InnerText, puerto) = False Then
                puerto = 80
            End If

            Return puerto
        End Get
        Set(ByVal value As Integer)
            ' Any Integer is stored, including numbers outside the TCP port range, and the getter
            ' returns them unchanged.
            XmlConfiguracion.SelectSingleNode("//PUERTO_TCP_IMPRESORA_FISCAL").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' The template, the version 30 step and this getter's fallback all use 1, so old and new files
    ''' read the same when the text is empty or bad.
    ''' </summary>
    Public Shared Property TIPO_AJUSTE_DIFERENCIA_IMPRESORA_FISCAL As Integer
        Get
            Dim valor As Integer
            If Integer.TryParse(XmlConfiguracion.SelectSingleNode("//TIPO_AJUSTE_DIFERENCIA_IMPRESORA_FISCAL").InnerText, valor) = False Then
                valor = 1
            End If

            Return valor
        End Get
        Set(ByVal value As Integer)
            XmlConfiguracion.SelectSingleNode("//TIPO_AJUSTE_DIFERENCIA_IMPRESORA_FISCAL").InnerText = value.ToString
        End Set
    End Property


#End Region

    ''' <summary>
    ''' The four LISTADOS_LISTAS_PRECIO properties store free text with no parsing and no default.
    ''' The getter returns exactly what the setter wrote, and the template and the version 25 step
    ''' leave all four empty.
    ''' </summary>
    Public Shared Property LISTADOS_LISTAS_PRECIO4 As String
        Get
            Return XmlConfiguracion.SelectSingleNode("//LISTADOS_LISTAS_PRECIO4").InnerText
        End Get
        Set(ByVal value As String)
            XmlConfiguracion.SelectSingleNode("//LISTADOS_LISTAS_PRECIO4").InnerText = value
        End Set
    End Property
    Public Shared Property LISTADOS_LISTAS_PRECIO3 As String
        Get
            Return XmlConfiguracion.SelectSingleNode("//LISTADOS_LISTAS_PRECIO3").InnerText
        End Get
        Set(ByVal value As String)
            XmlConfiguracion.SelectSingleNode("//LISTADOS_LISTAS_PRECIO3").InnerText = value
        End Set
    End Property
    Public Shared Property LISTADOS_LISTAS_PRECIO2 As String
        Get
            Return XmlConfiguracion.SelectSingleNode("//LISTADOS_LISTAS_PRECIO2").InnerText
        End Get
        Set(ByVal value As String)
            XmlConfiguracion.SelectSingleNode("//LISTADOS_LISTAS_PRECIO2").InnerText = value
        End Set
    End Property
    Public Shared Property LISTADOS_LISTAS_PRECIO1 As String
        Get
            Return XmlConfiguracion.SelectSingleNode("//LISTADOS_LISTAS_PRECIO1").InnerText
        End Get
        Set(ByVal value As String)
            XmlConfiguracion.SelectSingleNode("//LISTADOS_LISTAS_PRECIO1").InnerText = value
        End Set
    End Property

    Public Shared Property FORMATO_IMPRESION_FACTURA_X As Byte
        Get
            Dim valor As Byte
            Try
                ' The text is converted to Byte implicitly. Empty text such as the template's,
                ' non-numeric text, or a number above 255 throws, and the getter then returns 1.
                ' For example, "" reads as 1 and "300" reads as 1.
                valor = XmlConfiguracion.SelectSingleNode("//FORMATO_IMPRESION_FACTURA_X").InnerText

            Catch ex As Exception
                valor = 1
            End Try

            Return valor
        End Get
        Set(ByVal value As Byte)
            ' Any Byte is stored as decimal text, which the getter's implicit conversion reads
            ' back unchanged.
            XmlConfiguracion.SelectSingleNode("//FORMATO_IMPRESION_FACTURA_X").InnerText = value.ToString
        End Set


    End Property
    Public Shared Property FORMATO_IMPRESION_FACTURA_ELECTRONICA As Byte
        Get
            Dim valor As Byte
            Try
                ' The same implicit conversion is used as for FORMATO_IMPRESION_FACTURA_X. A bad
                ' or empty value reads as 1.
                valor = XmlConfiguracion.SelectSingleNode("//FORMATO_IMPRESION_FACTURA_ELECTRONICA").InnerText

            Catch ex As Exception
                valor = 1
            End Try

            Return valor
        End Get
        Set(ByVal value As Byte)
            XmlConfiguracion.SelectSingleNode("//FORMATO_IMPRESION_FACTURA_ELECTRONICA").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' The version 39 step seeds this from FORMATO_IMPRESION_FACTURA_X. Empty, non-numeric or
    ''' over-255 text throws in the conversion and reads as 1, and so does a missing element.
    ''' </summary>
    Public Shared Property FORMATO_IMPRESION_FACTURA_X_CONSUMIDOR_FINAL As Byte
        Get
            Dim valor As Byte
            Try
                valor = XmlConfiguracion.SelectSingleNode("//FORMATO_IMPRESION_FACTURA_X_CONSUMIDOR_FINAL").InnerText

            Catch ex As Exception
                valor = 1
            End Try

            Return valor
        End Get
        Set(ByVal value As Byte)
            XmlConfiguracion.SelectSingleNode("//FORMATO_IMPRESION_FACTURA_X_CONSUMIDOR_FINAL").InnerText = value.ToString
        End Set
    End Property

    ''' <summary>
    ''' The version 31 step seeds this from FORMATO_IMPRESION_FACTURA_ELECTRONICA. The same implicit
    ''' Byte conversion applies, with 1 on any failure, including a missing element.
    ''' </summary>
    Public Shared Property FORMATO_IMPRESION_FACTURA_ELECTRONICA_CONSUMIDOR_FINAL As Byte
        Get
            Dim valor As Byte
            Try
                valor = XmlConfiguracion.SelectSingleNode("//FORMATO_IMPRESION_FACTURA_ELECTRONICA_CONSUMIDOR_FINAL").InnerText

            Catch ex As Exception
                valor = 1
            End Try

            Return valor
        End Get
        Set(ByVal value As Byte)
            XmlConfiguracion.SelectSingleNode("//FORMATO_IMPRESION_FACTURA_ELECTRONICA_CONSUMIDOR_FINAL").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property PATH_MI_ESTUDIO As String
        Get
            ' This returns the raw text, which is empty until set. The template and the version 32
            ' step both store "".
            Dim PATH As String = XmlConfiguracion.SelectSingleNode("//PATH_MI_ESTUDIO").InnerText

            Return PATH
        End Get
        Set(ByVal value As String)
            XmlConfiguracion.SelectSingleNode("//PATH_MI_ESTUDIO").InnerText = value
        End Set
    End Property
    ''' <summary>
    ''' Empty or unparseable text reads as False, matching the template and the version 33 step.
    ''' </summary>
    Public Shared Property BOTON_PUNTO_VENTA As Boolean
        Get
            Dim valor As Boolean
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//BOTON_PUNTO_VENTA").InnerText, valor) = False Then
                valor = False
            End If
            Return valor

        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//BOTON_PUNTO_VENTA").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property TIPO_CONCEPTO_FACTURA_VENTA As TelvoRo.mTiposGeneral.TiposConceptoFacturaVentaENUM
        Get
            Dim concepto As Byte
            ' Unparseable or over-255 text falls back to Productos_0, matching the template's 0.
            If Byte.TryParse(XmlConfiguracion.SelectSingleNode("//TIPO_CONCEPTO_FACTURA_VENTA").InnerText, concepto) = False Then
                ' The fallback is the number of TiposConceptoFacturaVentaENUM.Nulo. It is held in
                ' the Byte concepto and converted back to the enum on return.
                concepto = TiposConceptoFacturaVentaENUM.Nulo
            End If

            Return concepto
        End Get
        Set(ByVal value As TelvoRo.mTiposGeneral.TiposConceptoFacturaVentaENUM)
            ' CByte throws OverflowException for an enum value outside 0 to 255. Otherwise the
            ' number is stored as decimal text.
            XmlConfiguracion.SelectSingleNode("//TIPO_CONCEPTO_FACTURA_VENTA").InnerText = CByte(value)
        End Set
    End Property

    Public Shared Property IMPRIMIR_AUTOMATICAMENTE_FACTURA_ELECTRONICA_CAJA_CONSUMIDOR_FINAL As Boolean
        Get
            Dim valor As Boolean

            ' The version 35 upgrade writes True, but empty text, as in the template, reads as
            ' False.
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//IMPRIMIR_AUTOMATICAMENTE_FACTURA_ELECTRONICA_CAJA_CONSUMIDOR_FINAL").InnerText, valor) = False Then
                valor = False
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//IMPRIMIR_AUTOMATICAMENTE_FACTURA_ELECTRONICA_CAJA_CONSUMIDOR_FINAL").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' This returns raw text, which the template and the version 36 step leave empty, so callers
    ''' get "" until a printer is set. The setter's value.ToString throws on Nothing.
    ''' </summary>
    Public Shared Property IMPRESORA_CAJA_CONSUMIDOR_FINAL As String
        Get
            Dim valor As String = XmlConfiguracion.SelectSingleNode("//IMPRESORA_CAJA_CONSUMIDOR_FINAL").InnerText

            Return valor
        End Get
        Set(ByVal value As String)
            XmlConfiguracion.SelectSingleNode("//IMPRESORA_CAJA_CONSUMIDOR_FINAL").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' Empty or unparseable text reads as False, matching the template and the version 37 step.
    ''' </summary>
    Public Shared Property PUBLIC_FLAG_COMPROBANTES_1001 As Boolean
        Get
            Dim valor As Boolean
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//PUBLIC_FLAG_COMPROBANTES_1001").InnerText, valor) = False Then
                valor = False
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//PUBLIC_FLAG_COMPROBANTES_1001").InnerText = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' This follows the same rule as PUBLIC_FLAG_COMPROBANTES_1001: empty or unparseable text reads
    ''' as False, which matches the template and the version 37 step.
    ''' </summary>
    Public Shared Property PUBLIC_FLAG_TIPO_INTERNO_2 As Boolean
        Get
            Dim valor As Boolean
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//PUBLIC_FLAG_TIPO_INTERNO_2").InnerText, valor) = False Then
                valor = False
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//PUBLIC_FLAG_TIPO_INTERNO_2").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property IMPRESION_COMPROBANTE_FISCAL_INSTANTANEA As Boolean
        Get
            Dim valor As Boolean
            ' Unparseable text reads as True, matching the template and the version 38 default.
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//IMPRESION_COMPROBANTE_FISCAL_INSTANTANEA").InnerText, valor) = False Then
                valor = True
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//IMPRESION_COMPROBANTE_FISCAL_INSTANTANEA").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property IMPRIMIR_LOGO_SOBRE_FACTURA_ELECTRONICA_ROLLO_TERMICO As Boolean
        Get
            Dim valor As Boolean
            ' Unparseable text reads as True, matching the template and the version 41 default.
            If Boolean.TryParse(XmlConfiguracion.SelectSingleNode("//IMPRIMIR_LOGO_SOBRE_FACTURA_ELECTRONICA_ROLLO_TERMICO").InnerText, valor) = False Then
                valor = True
            End If
            Return valor
        End Get
        Set(ByVal value As Boolean)
            XmlConfiguracion.SelectSingleNode("//IMPRIMIR_LOGO_SOBRE_FACTURA_ELECTRONICA_ROLLO_TERMICO").InnerText = value.ToString
        End Set
    End Property
    Public Shared Property FORMATO_IMPRESION_RECIBO_X As Byte
        Get
            Dim valor As Byte
            Try
                ' Empty, non-numeric or over-255 text throws on the implicit conversion and reads
                ' as 1.
                valor = XmlConfiguracion.SelectSingleNode("//FORMATO_IMPRESION_RECIBO_X").InnerText

            Catch ex As Exception
                valor = 1
            End Try

            Return valor
        End Get
        Set(ByVal value As Byte)
            ' Any Byte is written as decimal text. The getter reads it back unchanged, and it
            ' reads empty text as 1.
            XmlConfiguracion.SelectSingleNode("//FORMATO_IMPRESION_RECIBO_X").InnerText = value.ToString
        End Set
    End Property

#End Region
End Class
