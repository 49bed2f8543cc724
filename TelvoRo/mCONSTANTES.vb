' Holds application-wide constants and shared module values: number and date patterns, document
' and tax-condition codes, contact text for mail signatures, colors, default window sizes, date
' bounds and reusable SQL SELECT texts. Members marked Const are fixed at compile time. Members
' whose value needs a method call, a Color or run-time string building are Public fields instead,
' set once when the module is first touched and writable by any caller. The SELECT texts carry
' only SELECT and FROM/JOIN clauses, with no WHERE or ORDER BY.
Imports System.Drawing
Imports System.Windows.Forms

Public Module mCONSTANTES

    Public Const CONST_DEMO_CUIT As String = "30111111118"
    Public Const CONST_DEMO_SERIAL As String = "62CC062917721E84C07F"

    Public Const NOMBRE_PROYECTO_GT As String = "GESTION"
    Public Const CONST_NOMBRE_PROYECTO_BASCULA As String = "BASCULA"
    Public Const CONST_NOMBRE_PROYECTO_DM As String = "DISTRIBUIDORA"

    ''' <summary>
    ''' A non-ASCII check-mark character. It is declared as a String, not a Char, so it concatenates
    ''' directly with other text.
    ''' </summary>
    Public Const CONST_TILDE As String = "√"

    Public Const CONST_MELRILIA_NOMBRE_MARCA As String = "Melrilia Software"
    Public Const CONST_MELRILIA_TE As String = "0000-000000"
    Public Const CONST_MELRILIA_FAX As String = "0000-000000"
    Public Const CONST_MELRILIA_E_MAIL As String = "contacto@software.example"
    Public Const CONST_MELRILIA_WEB As String = "http://www.software.example"
    Public Const CONST_MELRILIA_FTP_URL As String = "ftp://ftp.software.example"
    Public Const CONST_MELRILIA_FTP_USER As String = "<FTP_USER>"
    Public Const CONST_MELRILIA_FTP_PASSWORD As String = "<FTP_PASSWORD>"

    ''' <summary>
    ''' Custom .NET patterns with the day first. HH is the 24-hour clock, so five past three in the
    ''' afternoon renders its time part as 15:05. The '/' becomes the current culture's date
    ''' separator unless the caller formats with an invariant culture.
    ''' </summary>
    Public Const CONST_FORMATO_FECHA As String = "dd/MM/yyyy"
    Public Const CONST_FORMATO_FECHA_HORA As String = "dd/MM/yyyy HH:mm"
    ''' <summary>
    ''' Group separators come from the current culture, and the trailing 0.00 forces a leading zero
    ''' and two decimals. Under an English culture, 1234.5 gives 1,234.50 and 0.3 gives 0.30.
    ''' </summary>
    Public Const CONST_FORMATO_DOS_DECIMALES As String = "###,###,##0.00"
    Public Const CONST_FORMATO_CUATRO_DECIMALES As String = "###,###,##0.0000"
    ''' <summary>
    ''' Three sections split by ';' cover positives, then negatives, then zero. So 0 renders as a
    ''' single space, while -12.5 renders as -12.50.
    ''' </summary>
    Public Const CONST_FORMATO_MONTO_SIN_CEROS As String = "###,###,##0.00;-###,###,##0.00; "
    Public Const CONST_FORMATO_BONIFICACION As String = "0.00"
    ''' <summary>
    ''' Two fixed decimals plus up to four optional ones. So 2 prints as 2.00, and 3.1234567 rounds
    ''' to 3.123457.
    ''' </summary>
    Public Const CONST_FORMATO_CANTIDAD_STOCK As String = "###,###,##0.00####"
    ''' <summary>
    ''' At least two and at most four decimals, the same shape as the cost-quantity pattern below.
    ''' For example, 1.23456 prints as 1.2346 and 5 prints as 5.00.
    ''' </summary>
    Public Const CONST_FORMATO_PRECIO_COSTO As String = "###,###,##0.00##"
    Public Const CONST_FORMATO_CANTIDAD_COSTO As String = "###,###,##0.00##"
    Public Const CONST_FORMATO_NUMERO_BASCULA As String = "00"
    ''' <summary>
    ''' Zero-padding patterns: 42 formatted with this one gives 00000042. A value with more digits
    ''' than the pattern has zeros is printed whole, not cut.
    ''' </summary>
    Public Const CONST_FORMATO_NUMERO_TIQUE_BASCULA As String = "00000000"
    Public Const CONST_FORMATO_NUMERO_REGISTRO As String = "0000000000"
    Public Const CONST_FORMATO_PRECIO_COMPRA As String = "#,###,###,##0.00####"
    Public Const CONST_FORMATO_NUMERO1 As String = "00000"
    Public Const CONST_FORMATO_NUMERO2 As String = "00000000"

    ''' <summary>
    ''' Comprobante type codes declared as Short. The value 1001 lies above the other codes here and
    ''' below the 10001-range extensions further down.
    ''' </summary>
    Public Const CONST_TIPOS_COMPROBANTE_FACTURA_A As Short = 5
    Public Const CONST_TIPOS_COMPROBANTE_FACTURA_B As Short = 6
    Public Const CONST_TIPOS_COMPROBNATE_FACTURA_C As Short = 1
    Public Const CONST_TIPOS_COMPROBANTE_LIQUIDACION_A As Short = 68
    Public Const CONST_TIPOS_COMPROBANTE_LIQUIDACION_B As Short = 69
    Public Const CONST_TIPOS_COMPROBANTE_LIQUIDACION_M As Short = 65
    Public Const CONST_TIPOS_COMPROBANTE_1001 As Short = 1001

    ''' <summary>
    ''' These two are Integer, unlike the Short comprobante codes, so code comparing against them
    ''' works with Integer values.
    ''' </summary>
    Public Const CONST_TIPOS_CONDICION_IVA_EMPRESA_RI As Integer = 1
    Public Const CONST_TIPOS_CONDICION_IVA_EMPRESA_MONOTRIBUTO As Integer = 2

    Public Const CONST_FE_SERVICIO_WSFE As String = "wsfe"

    Public Const CONST_CODIGO_JURISDICCION_MISIONES As Short = 914
    Public Const CONST_CODIGO_JURISDICCION_BUENOS_AIRES As Short = 902

    ''' <summary>
    ''' This is a field, not a Const, because GetFolderPath runs at run time. It resolves to the
    ''' current user's roaming application-data folder once, when the module is first used.
    ''' </summary>
    Public CONST_CARPETA_APPLICATION_DATA As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

    ''' <summary>
    ''' Built once at module initialization. Application.ProductName is read at that moment, and the
    ''' Const contact values are inlined, so editing those constants changes this text. Every part
    ''' except the last ends with vbNewLine, so no line break follows the web line.
    ''' </summary>
    Public CONST_FIRMA_MAILS As String = "-------------------------------------" & vbNewLine & _
    "PD: ENVIADO DESDE " & Application.ProductName & vbNewLine & _
    " DE Melrilia Software" & vbNewLine & _
    "TE: " & CONST_MELRILIA_TE & vbNewLine & _
    "FAX: " & CONST_MELRILIA_FAX & vbNewLine & _
    "E-MAIL: " & CONST_MELRILIA_E_MAIL & vbNewLine & _
    "WEB: " & CONST_MELRILIA_WEB

    ''' <summary>
    ''' Color is a structure that cannot be a Const, so these are fields. Any code can reassign
    ''' them, and every later reader sees the new color.
    ''' </summary>
    Public CONST_COLOR_BACKCOLOR_TOTAL As Color = Color.LightGray
    Public CONST_COLOR_FORECOLOR_TOTAL As Color = Color.Black

    Public CONST_DESCRIPCION_PERC_NO_CATEGORIZADOS As String = "PERC NO CATEG.RG212"
    Public CONST_DESCRIPCION_IMPUESTOS_INTERNOS As String = "IMPUESTOS INTERNOS"

    ''' <summary>
    ''' The LEFT JOINs keep every item even without a matching VAT type, unit or family, leaving
    ''' those description columns NULL. The family join matches on both REGISTRO_CUIT and CODIGO, so
    ''' a family code only resolves within the same CUIT record. TABLA_ITEMS_VENTA.CODIGO is listed
    ''' again after the star, so the result carries that column twice.
    ''' </summary>
    Public CONST_SELECT_TABLA_ITEMS_VENTA_SIN_PRECIO As String = "SELECT TABLA_ITEMS_VENTA.*, TABLA_ITEMS_VENTA.CODIGO, " _
            & "TABLA_FAMILIAS_ITEMS.DESCRIPCION AS DESCRIPCION_RUBRO, " _
            & "TIPOS_UNIDAD_MEDIDA.DESCRIPCION AS UNIDAD_MEDIDA, " _
            & "TIPOS_PORCENTAJE_IVA.DESCRIPCION AS DESCRIPCION_TIPO_PORCENTAJE_IVA " _
            & "FROM TABLA_ITEMS_VENTA " _
            & "LEFT JOIN TIPOS_PORCENTAJE_IVA " _
            & "ON TIPOS_PORCENTAJE_IVA.TIPO = TABLA_ITEMS_VENTA.TIPO_PORCENTAJE_IVA " _
            & "LEFT JOIN TIPOS_UNIDAD_MEDIDA " _
            & "ON TIPOS_UNIDAD_MEDIDA.TIPO = TABLA_ITEMS_VENTA.TIPO_UNIDAD_MEDIDA " _
            & "LEFT JOIN TABLA_FAMILIAS_ITEMS " _
            & "ON TABLA_FAMILIAS_ITEMS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT " _
            & "AND TABLA_FAMILIAS_ITEMS.CODIGO = TABLA_ITEMS_VENTA.CODIGO_FAMILIA"

    ''' <summary>
    ''' Rows whose TIPO_DOCUMENTO has no match in TIPOS_DOCUMENTO still appear, with
    ''' DESCRIPCION_TIPO_DOCUMENTO NULL.
    ''' </summary>
    Public CONST_SELECT_TRANSACCIONES_STOCK As String = "SELECT *, TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO FROM TRANSACCIONES_STOCK " _
                                             & "LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = TRANSACCIONES_STOCK.TIPO_DOCUMENTO"

    Public CONST_SELECT_TABLA_TRANSPORTISTAS As String = "SELECT *, TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA FROM TABLA_TRANSPORTISTAS " _
            & "LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = TABLA_TRANSPORTISTAS.CODIGO_PROVINCIA"

    ''' <summary>
    ''' Six parenthesized LEFT JOINs attach descriptions for comprobante type, document type, VAT
    ''' condition, sale condition, electronic-invoice concept and province. Every draft row stays
    ''' even when a code has no match. The IMPORTE_ columns are unqualified, so they resolve only
    ''' while no joined lookup table has a column with the same name.
    ''' </summary>
    Public CONST_SELECT_BORRADOR_VENTAS_FACTURAS As String =
        "SELECT *, " _
        & "BORRADOR_VENTAS_FACTURAS.DESCRIPCION AS DESCRIPCION, " _
        & "TIPOS_COMPROBANTE.DESCRIPCION AS DESCRIPCION_TIPO_COMPROBANTE, TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, TIPOS_CONDICION_IVA_CLIENTES.DESCRIPCION AS DESCRIPCION_CONDICION_IVA, " _
        & "TIPOS_CONCEPTO_FE.DESCRIPCION AS DESCRIPCION_CONCEPTO_FE, " _
        & "TIPOS_CONDICION_VENTA.DESCRIPCION AS DESCRIPCION_CONDICION_VENTA, " _
        & "TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA, " _
        & "IMPORTE_GRAVADO, " _
        & "IMPORTE_EXENTO, " _
        & "IMPORTE_IVA, " _
        & "IMPORTE_NO_GRAVADO, " _
        & "IMPORTE_PERCEPCION_IVA, " _
        & "IMPORTE_PERCEPCION_IIBB, " _
        & "IMPORTE_TOTAL " _
        & "FROM ((((((BORRADOR_VENTAS_FACTURAS " _
        & "LEFT JOIN TIPOS_COMPROBANTE ON TIPOS_COMPROBANTE.TIPO = BORRADOR_VENTAS_FACTURAS.TIPO_COMPROBANTE) " _
        & "LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = BORRADOR_VENTAS_FACTURAS.TIPO_DOCUMENTO) " _
        & "LEFT JOIN TIPOS_CONDICION_IVA_CLIENTES ON TIPOS_CONDICION_IVA_CLIENTES.TIPO = BORRADOR_VENTAS_FACTURAS.CONDICION_IVA) " _
        & "LEFT JOIN TIPOS_CONDICION_VENTA ON TIPOS_CONDICION_VENTA.TIPO = BORRADOR_VENTAS_FACTURAS.CONDICION_VENTA) " _
        & "LEFT JOIN TIPOS_CONCEPTO_FE ON TIPOS_CONCEPTO_FE.TIPO = BORRADOR_VENTAS_FACTURAS.TIPO_CONCEPTO_FE) " _
        & "LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = BORRADOR_VENTAS_FACTURAS.CODIGO_PROVINCIA)"

    ' EXTENSIONES A LOS TIPOS DE COMPROBANTES
    Public Const CONST_TIPO_COMPROBANTE_RECIBOX As Int16 = 10001
    ''' <summary>
    ''' Internal comprobante types numbered from 10001 upward. Int16 holds values up to 32767, so
    ''' further extensions still fit the type.
    ''' </summary>
    Public Const CONST_TIPO_COMPROBANTE_ORDEN_PAGO As Int16 = 10002
    Public Const CONST_TIPO_COMPROBANTE_REMITO_R As Int16 = 10003
    Public Const CONST_TIPO_COMPROBANTE_REMITO_X As Int16 = 10004
    Public Const CONST_TIPO_COMPROBANTE_PRESUPUESTO As Int16 = 10005
    Public Const CONST_TIPO_COMPROBANTE_PEDIDO As Int16 = 10006
    Public Const CONST_TIPO_COMPROBANTE_ORDEN_COMPRA As Int16 = 10007
    Public Const CONST_TIPO_COMPROBANTE_ORDEN_REPARTO As Int16 = 10008

    Public Const CONST_TIPO_FACTURACION_FACTURA_ELECTRONICA As String = "FE"
    Public Const CONST_TIPO_FACTURACION_IMPRESORA_FISCAL As String = "IP"

    Public Const CONST_MAX_LONGITUD_DESCRIPCION_ITEM As Short = 255

    ' FORMULARIO GENERAL

    Public _WIDTH_MENU As Integer = 1280
    ''' <summary>
    ''' These and the window pair below are plain fields, not Const, so any code can change the
    ''' default sizes and later readers see the change.
    ''' </summary>
    Public _HEIGHT_MENU As Integer = 670

    Public _WIDTH_VENTANA As Integer = 1024
    Public _HEIGHT_VENTANA As Integer = 500

    ''' <summary>
    ''' VB date literals are month/day/year, so these are the first day of 1753 and the last day of
    ''' 9999, the range of SQL Server's datetime type. Values outside that range fail when sent to a
    ''' datetime column.
    ''' </summary>
    Public Const FECHA_MINIMA As Date = #1/1/1753#
    Public Const FECHA_MAXIMA As Date = #12/31/9999#

    ''' <summary>
    ''' An always-true SQL condition. Used as a WHERE clause it matches every row, and any condition
    ''' joined to it with AND keeps its own meaning.
    ''' </summary>
    Public CONST_FILTRO_NULO As String = "1 = 1"

End Module
